Imports MicrocodeShared
Imports MicrocodeShared.MicrocodeStrIoClass
Imports ZipDbClass
Imports System.Transactions
Imports System.ServiceModel
Imports System.Text
Imports IniGale
Imports Dbhelpersqlserver
Imports System.Data.SqlClient

''' <summary>
''' Decides, for one store client request, which setup files, structure or index definitions, update
''' packages and table data the service should send back, and it also stores sales uploaded by a
''' client. A caller first sets the store code, type, mode, last-sync stamps and version strings,
''' then calls InitData, which builds the query and table lists from the setup INI and runs the
''' version checks. After that, ChangeMode may widen the request to a full resend, and the
''' Make*Table methods add INI-derived tables to the outgoing DataSet. GetClientData then runs the
''' queries and zips the result. The flags _CanGetData, _ForceGetData, _Mode and the *IsNewVer
''' fields are shared by these steps, so their results depend on this call order. AcceptXs unzips an
''' uploaded DataSet, turns each row into check, insert and delete SQL and runs it, while most of
''' the remaining public methods wrap a GetWcfDataSet.AccWcfData call with logging and disposal.
''' </summary>
Public Class GetDataParaInfo

    ''' <summary>
    ''' Root folder of every setup INI, ending in a backslash. Names are appended directly, as in
    ''' "Server_Pod", although some calls add "\Ts.Ini" with an extra separator.
    ''' </summary>
    Private _Path As String = System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase & "Setup\"
    ''' <summary>
    ''' Folder and file name of the Access database. AccGetDataSet and GetTableStru_Index_FromAccess
    ''' read from it when the service is not in LANEND mode.
    ''' </summary>
    Private _DataPath As String = System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase & "Data\" : Private _DataName As String = "AccData.Mdb"  '4096以下文件读写较快
    ''' <summary>
    ''' Folder holding per-store files that record, for each daily time slot, the date on which that
    ''' slot last forced a full sync. PartTimeSetup creates the folder on demand.
    ''' </summary>
    Private _PartTimePath As String = System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase & "PartTime\"
    ''' <summary>
    ''' AllSelects collects the semicolon-joined queries and AllTableNames the comma-joined result
    ''' table names. Neither is cleared before InitData appends to it, so calling InitData twice on
    ''' one instance doubles AllSelects.
    ''' </summary>
    Private AllSelects As String = "", AllTableNames As String = ""
    ''' <summary>
    ''' Starts True. The version checks can clear it (GETNODATA or a PART structure change), and
    ''' once it is False, ChangeMode and GetClientData skip the database query.
    ''' </summary>
    Private _CanGetData As Boolean = True


    ''' <summary>
    ''' Filled from the optional third comma part in MakeWcfInfo or through the DogId property.
    ''' </summary>
    Private _DOGiD As String = "" '得到DogId
    ''' <summary>
    ''' MD5 the client reports for its local package. Check_POD_IsNew compares it,
    ''' case-insensitively, with the MD5 of the server package.
    ''' </summary>
    Private _Local_POD_md5 As String = "" '得到本地用于计算的MD5
    ''' <summary>
    ''' Client's package configuration version. Check_POD_Config_IsNew compares it as a plain string
    ''' with [Ver] Ver in Server_Pod\config.ini.
    ''' </summary>
    Public Property local_POD_Config_Ver As String = ""
    Private _GateWay As String = ""  'KcDataService_V2 客户端填写的接口名

    ''' <summary>
    ''' "LANEND" by default. It selects the SC_DB or SC_ACC INI section, where CheckAllTime takes
    ''' "now" from, and whether structures come from SQL or Access. CheckAccCanUse acts only when it
    ''' is "LOCAL".
    ''' </summary>
    Private _WcfMode As String = "LANEND"

#Region "输入参数"
    ''' <summary>
    ''' Set to the current time when GetClientData starts. ReplPara's date windows and the returned
    ''' DataSetName or "N_" marker are all built from this one instant, so they agree with each
    ''' other.
    ''' </summary>
    Private _SelectDate As Date
    ''' <summary>
    ''' True when a structure check forced a full or partial resend. ChangeMode then leaves the mode
    ''' alone so that the forced choice is not overridden.
    ''' </summary>
    Private _ForceGetData As Boolean = False
    ''' <summary>
    ''' First comma part of the string passed to MakeWcfInfo. CheckTimePart uses it as the prefix of
    ''' its per-slot INI keys.
    ''' </summary>
    Private _WcfId As String = "" '传递过来的值 WCFInfo#=KCApp,kcowner WCFId(1,wcfName1 Wcfid(2
#End Region

#Region "私有变量区"
    Private _WcfName As String = ""
    Private _Bz As String = "SC"
    Private _Sc As String = ""
    Private _Skj As String = "" '得到机器号

    ''' <summary>
    ''' Sync mode as handled here: "ALL" resends everything, "AUTO" may be escalated by ChangeMode,
    ''' and "PART" is set when a structure change is not a full one.
    ''' </summary>
    Private _Mode As String
    Private _LastNy As String
    Private _LastTime As String
    ''' <summary>
    ''' Digits-only copies kept up to date by the LastNy and LastTime setters. For example, a time
    ''' of "09:30:00" becomes "093000", and a yyyy-MM-dd day loses its dashes, so the pair forms a
    ''' 14-digit stamp for string comparison in CheckDatabaseLastChangedTime.
    ''' </summary>
    Private _LastNyNoFormat As String = ""
    Private _lastTimeNoFormat As String = ""
    ''' <summary>
    ''' Besides a version string, the client may send GETNODATA or GETANDDATA, or leave it empty.
    ''' CheckParaIsNew treats each of these cases separately.
    ''' </summary>
    Private _ParaVer As String
    Private _StructureVer As String
    '核心输出属性

    Private _StruIsNewVer As Boolean = False
    ''' <summary>
    ''' These flags are the decision outputs. GetisNewVer resets them and recomputes them,
    ''' ChangeMode may set them all, and the Make*Table methods read them to decide which tables to
    ''' add.
    ''' </summary>
    Private _ParaIsNewVer As Boolean = False
    Private _Server_POD_isNewVer As Boolean = False
    Private _Server_POD_Config_isNewVer As Boolean = False
    ''' <summary>
    ''' Full path of the package that Make_Server_POD_Table will send. Check_POD_Config_IsNew or
    ''' Check_POD_IsNew fills it.
    ''' </summary>
    Public Property Server_Pod_Download_Rar As String = ""


#End Region
    ''' <summary>
    ''' Expects at least two comma-separated parts, because sInfo(1) is read without a length check.
    ''' For example, "A,B,C" sets WcfId to A, WcfName to B and the dog id to C, and "A,B" leaves the
    ''' dog id unchanged.
    ''' </summary>
    Public Sub MakeWcfInfo(ByVal sWcfInfo As String)
        Dim sInfo() = sWcfInfo.Split(",")
        _WcfId = sInfo(0)
        _WcfName = sInfo(1)
        If sInfo.Length > 2 Then        '2013-07-31号增加加密验证 ksowner,kcapp,dogid
            _DOGiD = sInfo(2)
        End If

    End Sub
    ''' <summary>
    ''' 判断DogId 是不是在允许列表中
    ''' </summary>
    ''' <param name="sList"></param>
    ''' <param name="sIn"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CheckScInList(ByVal sList As String, ByVal sIn As String) As Boolean
        ' "ALL" in any letter case matches every input and an empty list matches none. Otherwise
        ' the list is comma-separated single numbers or inclusive "lo-hi" ranges, compared through
        ' Val. For example, with the list "3,10-20", an input of "15" matches the range and "007"
        ' matches nothing. Because Val of non-numeric text is 0, such input matches an entry of
        ' "0".
        If UCase(sList) = "ALL" Then
            Return True
        ElseIf UCase(sList) = "" Then
            Return False
        End If
        Dim sAll() = sList.Split(",")
        Dim sOne() As String = Nothing
        Dim Start As Integer = 0
        Dim iEnd As Integer = 0
        For Each svalue In sAll
            sOne = svalue.Split("-")
            If sOne.Length > 1 Then
                Start = Val(sOne(0))
                iEnd = Val(sOne(1))

                If Val(sIn) >= Start And Val(sIn) <= iEnd Then
                    Return True
                End If
            Else
                If Val(sIn) = Val(svalue) Then
                    Return True
                End If
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' 判断服务器的卡是否可用,主要用于LocalMode
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CheckAccCanUse() As Boolean
        ' Only LOCAL mode checks the card state. Every other mode passes, and LOCAL passes only
        ' when Ts.Ini [Last] Mode reads "OK" in any letter case.
        If UCase(_WcfMode) <> "LOCAL" Then        '如果是获取远程数据的模式代表MODE_END 不检测
            Return True
        Else
            Dim sCard As String = GetS.RIni(_Path & "\Ts.Ini", "Last", "Mode", "") '我的函数类
            If UCase(sCard) <> "OK" Then
                Return False
            End If
        End If
        Return True
    End Function

    Public Function StruIsUpdating() As Boolean


        Dim sValue As String = ""
        ' True only when [Stru] State is exactly "升级中" (upgrading). A missing key falls back to
        ' "正常" (normal) and so gives False.
        sValue = GetS.RIni(Me.StruSetupFile, "Stru", "State", "正常")

        If sValue = "升级中" Then
            Return True
        Else
            Return False
        End If

    End Function

    Public Function checkCanUpdateStru() As Boolean
        Dim sValue As String = ""
        sValue = GetS.RIni(Me.StruSetupFile, "Stru", "State", "正常")
        ' True only when [Stru] State is exactly "升级结构" (upgrade structure). Any other value,
        ' including the "正常" default, gives False.
        If sValue = "升级结构" Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function getStruUpdateMode() As String
        Dim sValue As String = ""
        ' Returns the update method list, falling back to "结构,索引" (structure, index) both when the
        ' key is missing and when it is blank.
        sValue = GetS.RIni(Me.StruSetupFile, "Stru", "更新方式", "结构,索引")
        If sValue.Trim = "" Then
            sValue = "结构,索引"
        End If
        Return sValue
    End Function


    Public Sub SetStruIsNew()
        _StruIsNewVer = True
    End Sub
    Public Sub SetGetDataIsTRUE()
        _CanGetData = True
    End Sub
    Public Sub SetGetDataIsFalse()
        _CanGetData = False
    End Sub
    Private Sub CheckStruIsNew()
        Dim sNeedVerSatus As String = ""
        ' The order of the tests matters. The GETNODATA and GETANDDATA keywords win first, then an
        ' empty client version forces ALL, then an existing ALL mode, then a missing server
        ' version. Only after all these is the client version compared with the server version.
        If UCase(_StructureVer.Trim) = "GETNODATA" Then        '假如是让客户端获取到最新文件但不传递数据,则只会发布一种方式
            _CanGetData = False
            _StruIsNewVer = True
            Return
        ElseIf UCase(_StructureVer.Trim) = "GETANDDATA" Then
            _CanGetData = True
            _StruIsNewVer = True
            Return
        ElseIf _StructureVer.Trim = "" Then                                           'Client 不能强制获取,,或者客户端第一次安装,获取全部
            _CanGetData = True
            _Mode = "ALL"
            _ForceGetData = True
            _StruIsNewVer = True
            Return
        End If

        If _Mode = "ALL" Then
            _CanGetData = True
            _ForceGetData = True
            _StruIsNewVer = True
            Return
        End If

        ' If the server has no structure version, the code forces ALL and a data resend but does
        ' not mark the structure itself as new.
        sNeedVerSatus = GetS.RIni(Me.StruSetupFile, "Ver", "Ver", "")
        If sNeedVerSatus.Trim = "" Then
            _CanGetData = True
            _Mode = "ALL"
            _ForceGetData = True
            Return
        End If

        ' The versions are compared as strings, so both sides must use the same fixed-width
        ' format. For example, "0905" < "0910" is true, but "9" < "10" is false.
        If _StructureVer.Trim < sNeedVerSatus.Trim Then            '如果服务器给我的更新结构时间更大
            ' The default "全部" (all) keeps data flowing with Mode ALL. Any other ChangeMode value
            ' gives PART, which stops this request's data query and sends only the structure.
            Dim sMode As String = GetS.RIni(Me.StruSetupFile, "Stru", "ChangeMode", "全部")
            Select Case sMode
                Case "全部"
                    _CanGetData = True
                    _Mode = "ALL"
                    _ForceGetData = True
                Case Else
                    _CanGetData = False
                    _ForceGetData = True
                    _Mode = "PART"
            End Select
            _StruIsNewVer = True
        End If
    End Sub

    Private Sub CheckParaIsNew()
        Dim sNeedVerSatus As String = ""
        ' Runs after CheckStruIsNew, so a keyword here overwrites _CanGetData. For example, a
        ' structure PART result (False) becomes True again when ParaVer is GETANDDATA.
        If UCase(_ParaVer.Trim) = "GETNODATA" Then        '假如是让客户端获取到最新文件但不传递数据,则只会发布一种方式
            _CanGetData = False
            _ParaIsNewVer = True
            Return
        ElseIf UCase(_ParaVer.Trim) = "GETANDDATA" Then        '假如是让客户端获取到最新文件但不传递数据,则只会发布一种方式
            _CanGetData = True
            _ParaIsNewVer = True
            Return
        End If


        ' An empty client version means the parameter file is always sent. Unlike the structure
        ' check, this does not change the mode.
        If _ParaVer.Trim = "" Then                                           'Client 不能强制获取,,或者客户端第一次安装,获取全部
            _ParaIsNewVer = True
            Return
        End If


        sNeedVerSatus = GetS.RIni(Me.SetupFile, "Ver", "Ver", "")

        ' When the server Ver key is missing, sNeedVerSatus is "". No trimmed string compares less
        ' than "", so the parameters are not marked new.
        If _ParaVer.Trim < sNeedVerSatus.Trim Then            '如果服务器给我的更新结构时间更大
            _ParaIsNewVer = True

        End If

    End Sub
    ''' <summary>
    ''' Clears both package flags first, so a missing folder, a missing config version or a store
    ''' with no package leaves them False.
    ''' </summary>
    Private Sub Check_POD_Config_IsNew()
        _Server_POD_Config_isNewVer = False
        _Server_POD_isNewVer = False
        If Not My.Computer.FileSystem.DirectoryExists(Me._Path & "Server_Pod") Then
            Return
        End If
        Dim sIniFile As String = Me._Path & "Server_Pod\config.ini"
        Dim sNeedVerSatus As String = ""
        sNeedVerSatus = GetS.RIni(sIniFile, "Ver", "Ver", "")
        ' The three log lines record which config file was read and both version strings, which
        ' shows why a package was or was not offered.
        WriteFile("Server_Ver_File:" & sIniFile, "APP")
        If sNeedVerSatus.Trim = "" Then
            Return
        End If

        WriteFile("localVer:" & local_POD_Config_Ver, "APP")
        WriteFile("Server_Ver:" & sNeedVerSatus, "APP")
        ' The comparison is a plain string comparison, as in the other version checks. The chosen
        ' package path is stored even when it is empty, and only a non-empty path raises both
        ' flags.
        If Me.local_POD_Config_Ver < sNeedVerSatus.Trim Then            '如果服务器给我的更新结构时间更大
            Me.Server_Pod_Download_Rar = Me.server_Pod_RarFile  '先判断是不是有私有文件
            If Me.Server_Pod_Download_Rar.Trim = "" Then
                WriteFile("Server_Pod_Download_Rara='' so Server_Pod_IsNewVer=False and Server_POD_Config_isNewVer=False", "APP")
            Else
                Me._Server_POD_isNewVer = True
                Me._Server_POD_Config_isNewVer = True
            End If
        End If

    End Sub
    ''' <summary>
    ''' Flags the package as new when its MD5 differs from the client's, case-insensitively. With no
    ''' package for this store, the flag is cleared and the download path is left as it was.
    ''' </summary>
    Private Sub Check_POD_IsNew()

        Dim sFile As String = Me.server_Pod_RarFile
        If sFile.Trim = "" Then
            Me._Server_POD_isNewVer = False
            Exit Sub
        End If
        Dim spmd5 As String = DsClass.getMd5FromFile(sFile)
        If UCase(spmd5) <> UCase(Me.Local_POD_md5) Then
            _Server_POD_isNewVer = True
            Me.Server_Pod_Download_Rar = sFile
            Exit Sub
        End If
        Exit Sub
    End Sub
    ''' <summary>
    ''' 先清空 是否新文件
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub GetisNewVer()      '这个函数每次都会在JianCeTime执行
        ' Resets the per-request outputs before the checks run, so results from an earlier request
        ' on the same instance do not leak through. The package config flag is reset inside
        ' Check_POD_Config_IsNew instead.
        _ForceGetData = False : _CanGetData = True : _StruIsNewVer = False : _ParaIsNewVer = False : _Server_POD_isNewVer = False
        ' Structure must be checked before parameters, because CheckParaIsNew may overwrite the
        ' _CanGetData value decided here.
        CheckStruIsNew()  '执行结构版本检测
        CheckParaIsNew()
        Check_POD_Config_IsNew()
    End Sub



    ''' <summary>
    ''' Does nothing unless the package flag is set and the chosen file exists. The whole file is
    ''' sent as a byte array in the single cell of a one-column, one-row table named Server_POD.
    ''' </summary>
    Public Sub Make_Server_POD_Table(ByVal dSet As DataSet, ByVal sSc As String)
        WriteFile("开始检测 POD :" & Me._Server_POD_isNewVer.ToString, "APP")
        If Not _Server_POD_isNewVer Then Exit Sub
        WriteFile("[Make_Server_POD_Table] ->" & Me.Server_Pod_Download_Rar, "APP")
        If Not My.Computer.FileSystem.FileExists(Me.Server_Pod_Download_Rar) Then Exit Sub
        Dim mTab As DataTable = Nothing
        Dim earr() As Byte = DsClass.FileToByte(Me.Server_Pod_Download_Rar)
        mTab = New DataTable
        mTab.Columns.Add("file_byte", GetType(Byte()))
        mTab.Rows.Add(earr)

        mTab.TableName = "Server_POD"
        ' A copy is added so that mTab can be disposed. The "UPDATE" name marks the set as an
        ' update package; GetClientData replaces the name later only when it adds data tables.
        dSet.Tables.Add(mTab.Copy)
        mTab.Dispose()
        dSet.DataSetName = "UPDATE"

        ' After the package is queued, ok.ini next to it records the send time and the package
        ' MD5. Under [MDZ], keyed by store code, it records the time and the MD5 the client
        ' reported before the update.
        Dim md5 As String = DsClass.getMd5FromFile(Me.Server_Pod_Download_Rar)
        Dim sOkIni As String = My.Computer.FileSystem.GetParentPath(Me.Server_Pod_Download_Rar) & "\ok.ini"
        GetS.WIni(sOkIni, "Info", "date", Format(Date.Now, "yyyy-MM-dd HH:mm:ss"))
        GetS.WIni(sOkIni, "Info", "new_Md5", md5)
        GetS.WIni(sOkIni, "MDZ", Sc, Format(Date.Now, "yyyy-MM-dd HH:mm:ss") & "->Md5:" & Me.Local_POD_md5)
        WriteFile("[Make_Server_POD_Table] Over", "APP")
    End Sub

    Public Sub Make_Server_POD_Config_Table(ByVal dSet As DataSet, ByVal sSc As String)
        Dim mTab As DataTable = Nothing
        If Not _Server_POD_Config_isNewVer Then
            Exit Sub
        End If

        WriteFile("[_Server_Pod_Config] _Server_POD_Config_isNewVer", "APP")
        ' Sends Server_Pod\config.ini as id/key/value rows, so the client receives the whole
        ' version section along with the package.
        mTab = Me.IniFileToTable(Me._Path & "Server_Pod\config.ini")

        If mTab Is Nothing Then
            WriteFile("_Server_POD_Config_isNewVer is True but inifileToTable function return nothing!", "APP")
            Exit Sub
        End If
        mTab.TableName = "Server_Pod_Config"
        dSet.Tables.Add(mTab.Copy)
        mTab.Dispose()
        dSet.DataSetName = "UPDATE"

    End Sub
    ''' <summary>
    ''' Adds the structure file as P_StruSetup and the parameter file as P_ParaSetup, according to
    ''' their flags. If the structure file cannot be read, the method exits before the parameter
    ''' file is considered.
    ''' </summary>
    Public Sub MakeStru_ParaTable(ByVal dSet As DataSet, ByVal sSc As String)
        Dim mtab As DataTable = Nothing
        If _StruIsNewVer Then

            WriteFile("[MakeStru_paraTable] _StruIsNewVer", "APP")
            mtab = Me.IniFileToTable(Me.StruSetupFile)

            If mtab Is Nothing Then
                WriteFile("_StruIsNewVer 但是inifileToTable 返回空值", "APP")
                Exit Sub
            End If
            mtab.TableName = "P_StruSetup"
            dSet.Tables.Add(mtab.Copy)
            mtab.Dispose()
            dSet.DataSetName = "UPDATE"
        End If


        If _ParaIsNewVer Then

            WriteFile("[MakeStru_paraTable] _ParaIsNewVer", "APP")


            mtab = Me.IniFileToTable(Me.SetupFile)
            If mtab Is Nothing Then
                WriteFile("_ParaIsNewVer 但是inifileToTable 返回空值", "APP")
                Exit Sub
            End If
            mtab.TableName = "P_ParaSetup"
            dSet.Tables.Add(mtab.Copy)
            mtab.Dispose()
            dSet.DataSetName = "UPDATE"
        End If
    End Sub

    ''' <summary>
    ''' Flattens an INI file into one row per key, with id holding the section name, key the key
    ''' name and value the value. For example, [Ver] Ver=0910 becomes the row ("Ver", "Ver",
    ''' "0910").
    ''' </summary>
    Private Function IniFileToTable(ByVal sFile As String) As DataTable
        Dim gg As New IniGale.IniGale
        Dim mtab As New DataTable
        Dim dCol As DataColumn = Nothing
        Dim dRow As DataRow = Nothing
        dCol = New DataColumn("id", GetType(String))
        mtab.Columns.Add(dCol)
        dCol = New DataColumn("key", GetType(String))
        mtab.Columns.Add(dCol)
        dCol = New DataColumn("value", GetType(String))
        mtab.Columns.Add(dCol)
        mtab.TableName = "ParaTable"
        ' Load runs outside the Try, so a failure while loading propagates to the caller. Errors
        ' while building rows are logged and turned into Nothing, which every caller here checks
        ' for.
        gg.Load(sFile, False)
        Try
            For Each iSection As IniGale.IniGale.IniSection In gg.Sections
                For Each iKey As IniGale.IniGale.IniSection.IniKey In iSection.Keys
                    dRow = mtab.NewRow
                    dRow("id") = iSection.Name
                    dRow("key") = iKey.Name
                    dRow("value") = iKey.Value
                    mtab.Rows.Add(dRow)
                Next
            Next
            mtab.AcceptChanges()
            Return mtab
        Catch ex As Exception
            WriteFile("[GetParaTable]:IniFileToTable" & vbCrLf & ex.Message, "APP")
            If Not ex.InnerException Is Nothing Then WriteFile("[GetParaTable.Inner]:" & vbCrLf & ex.InnerException.Message, "APP")
            Return Nothing
        Finally
        End Try
    End Function
    '换模式
    Public Sub ChangeMode()
        ' The three guards limit escalation to AUTO requests that are still allowed to get data
        ' and were not already forced. Without the first guard, a stopped request could be
        ' switched back to a full sync.
        If Not _CanGetData Then Exit Sub '如果本次不能参与更新则直接退出,主要是为了防止有了Full模式在changeMode里被重新置为可以同步
        If _ForceGetData Then Exit Sub  '如果开始就为全部模式 则不能进入改变模式函数
        If _Mode <> "AUTO" Then Exit Sub '只有auto模式才有可能改变
        ' The daily time-slot rule is tried first. The long-gap rule runs only when no slot fired,
        ' because either rule alone is enough to set ALL.
        If Not CheckTimePart() Then '判断全部Mode中是否有部分时间段
            CheckAllTime()           '判断长时间不同步的
        End If

        If _Mode = "ALL" Then       '如果需要更改模式的话, 因为结构可能涉及索引,而索引还没有读取,所以等改变以后再判断,放在外层调用了
            ' A full resend also sends every setup file and the package. This is done here because
            ' the structure decision could not be made before the mode changed.
            _CanGetData = True : _StruIsNewVer = True : _ParaIsNewVer = True : _Server_POD_isNewVer = True : _Server_POD_Config_isNewVer = True
        End If
    End Sub

    ''' <summary>
    ''' Sets Mode to ALL when the time since the client's last upload is longer than [AllMode]
    ''' AllTime seconds. The default is 172800, which is 48 hours.
    ''' </summary>
    Private Sub CheckAllTime()
        If UCase(_Mode) = "ALL" Then Exit Sub
        If _LastNy.Trim = "" Or _LastTime = "" Then
            WriteFile("服务器改变模式:_lastny or _lasttime is nothing ", "APP")
            _Mode = "ALL" : Exit Sub
        End If
        Dim sec As Long = 172800
        Dim st As New TimeSpan
        Dim dLast As Date
        Dim dDate As Date   '得到最后上传时间
        Dim dnowtime As Date = Date.Now
        sec = Val(GetS.RIni(Me.SetupFile, "AllMode", "AllTime", "172800"))
        ' Any configured value of 3600 or less is replaced by 172800. For example, AllTime=7200 is
        ' kept, while 3600 or 0 becomes 48 hours.
        sec = CLng(IIf(sec <= 3600, 172800, sec))  '如果等于48小时//把3600当成用户不明白改为60分钟的时间
        ' Date.Parse throws on an unparsable stamp, and nothing here catches it, so the exception
        ' reaches ChangeMode's caller.
        dDate = Date.Parse(_LastNy & " " & _LastTime)    '得到最后上传时间
        If UCase(_WcfMode) = "LANEND" Then       '如果在同步模式
            dnowtime = Date.Now                  '得到现在的时间
        Else
            Dim sNy As String = GetS.RIni(_Path & "\Ts.Ini", "Last", "LastDate", "")
            Dim sTime As String = GetS.RIni(_Path & "\Ts.Ini", "Last", "LastTime", "")
            sNy = IIf(sNy.Trim = "", Format(Date.Now, "yyyy-MM-dd"), sNy)
            sTime = IIf(sTime.Trim = "", Format(Date.Now, "HH:mm:ss"), sTime)
            dnowtime = Date.Parse(sNy & " " & sTime)
        End If

        st = dnowtime - dDate
        If st.TotalSeconds > sec Then           '如果现在的时间与最后上传日期时间差 大于 从配置档里配置的时间,则需要传递全部
            _Mode = "ALL"
            WriteFile("服务器改变模式:st=dnowtime-dDate", "APP")
            WriteFile("服务器改变模式:dnowtime=" & dnowtime.ToString & "ddate=" & dDate.ToString, "APP")
            WriteFile("服务器改变模式:st.totalseconds=" & st.ToString, "APP")

        End If
    End Sub

    ''' <summary>
    ''' 检测是否有部分时间段传之前取到的日期,并检测是否成功已经传过,传过就不再传了
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CheckTimePart() As Boolean
        ' Reads a comma list of HH:mm:ss times. Each slot that has passed today forces one full
        ' sync per day, with the day recorded in PartTimeSetup under key Wcfid plus the slot
        ' without colons.
        Dim sValue As String = ""
        Dim UseKeyName As Boolean = False
        Dim snowNy, snowtime As String
        sValue = GetS.RIni(Me.SetupFile, "AllMode", "ScAllTimePart", "")
        ' A blank setting leaves the function through Exit Function, which returns the default
        ' False.
        If sValue.Trim = "" Then Exit Function
        Dim sScAll() As String = sValue.Split(",")
        If sScAll.Length <= 0 Then Return False
        snowNy = Format(Date.Now, "yyyy-MM-dd") : snowtime = Format(Date.Now, "HH:mm:ss") : Dim sKeyValue As String = ""
        Dim bret As Boolean = False
        For Each strs In sScAll      ' 循环时间段,到了这个指令,传回最后日期
            UseKeyName = False
            If strs.Trim <> "" Then
                ' The time comparison is a string comparison, so slots must be written as
                ' two-digit HH:mm:ss to match clock order. For example, with slots
                ' "12:00:00,18:00:00" at 13:05:00, only the 12:00 slot is checked.
                If snowtime > strs Then
                    sKeyValue = ""                'NY中放的是最后传递的日期
                    sKeyValue = GetS.RIni(Me.PartTimeSetup, Me.Sc, Me.Wcfid & Acctools.ReplaceExp(strs, ":", ""), "")
                    ' The slot fires when its stored date differs from today, including when no
                    ' date is stored yet. Writing today's date back makes a second call on the
                    ' same day find the date and skip the slot.
                    UseKeyName = (UCase(sKeyValue) <> UCase(snowNy))
                    If UseKeyName Then
                        WriteFile("服务器改变模式 ScAllTimePart:ucase(svalue)<>ucase(snowNY)", "APP")
                        bret = True : _Mode = "ALL"
                        GetS.WIni(Me.PartTimeSetup, Me.Sc, Me.Wcfid & Acctools.ReplaceExp(strs, ":", ""), snowNy)
                    End If
                End If
            End If
        Next
        Return bret
    End Function

    ''' <summary>
    ''' 这里虽然多了几个刷新,但是简化了同步表名同步内容
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetAllTables()

        ' The table list comes from SC_DB in LANEND mode and from SC_ACC otherwise, with a
        ' built-in default list when the Tables key is missing.
        Dim sMode As String = "SC_DB"
        If UCase(_WcfMode) = "LANEND" Then
            sMode = "SC_DB"
        Else
            sMode = "SC_ACC"
        End If

        AllTableNames = GetS.RIni(Me.SetupFile, sMode, "Tables", "sc0,zsp,tmz,cst0,cst1,csta0,csta1,delv2,spgroup,spgroupmx,spgroupmx2,ExplainGroup,ExPlainmx,sky,spxxchg,csttime,zcs,card")
    End Sub
    ''' <summary>
    ''' Reads Stable0, Stable1 and so on up to Stable99, stopping at the first blank key, so with a
    ''' gap after Stable1 only two entries are used. Each entry is split on ';' into a query part
    ''' and a table-name part.
    ''' </summary>
    Public Sub InitData()

        Dim iCount As Integer = 100
        Dim sMode As String = "SC_DB"
        If UCase(_WcfMode) = "LANEND" Then
            sMode = "SC_DB"
        Else
            sMode = "SC_ACC"
        End If
        Dim sValue As String = "" : Dim svalue1 As String = ""
        Dim sWhere As String = "" : Dim sTableName As String = ""
        For i As Integer = 0 To iCount - 1 Step 1
            sValue = "Stable" & i.ToString
            sValue = GetS.RIni(Me.SetupFile, sMode, sValue, "")
            If sValue.Trim = "" Then Exit For
            If sValue.Trim <> "" Then
                Dim strs() = sValue.Split(";")

                ' Acctools.GetPv with "=" takes the query from the first part and the table name
                ' from the second. An entry without ';' has no strs(1) and throws.
                Acctools.GetPv(strs(0), "", sWhere, "=")  '得到where字串
                Acctools.GetPv(strs(1), "", sTableName, "=") '得到表格名
                ' A blank table name is replaced by a new GUID string, so the comma list still has
                ' one name for each query.
                If sTableName.Trim = "" Then
                    Dim sGuid As Guid = Guid.NewGuid()
                    sTableName = sGuid.ToString
                End If
                Me.AllSelects += sWhere & ";"          '所有查询字串
                Me.AllTableNames += sTableName & ","
            End If

        Next

        ' Drops the trailing ';' and ',' left by the append loop.
        If AllSelects.Length > 0 Then Me.AllSelects = AllSelects.Substring(0, AllSelects.Length - 1)
        If Me.AllTableNames.Length > 0 Then Me.AllTableNames = AllTableNames.Substring(0, AllTableNames.Length - 1)
        ' GetAllTables then overwrites AllTableNames from the Tables key. The names paired with
        ' query results therefore come from that key, in its order, and not from the Stable
        ' entries.
        GetAllTables()

        ' Must run after Sc, Mode, version strings and stamps are set, because the checks read the
        ' store-specific setup files and these inputs.
        Me.GetisNewVer()

    End Sub
    ''' <summary>
    ''' 这个函数不传递内容2013-08-13
    ''' </summary>
    ''' <param name="dSet">数据集</param>
    ''' <param name="dTypes">数据类型,主要是用于表示是否被强制启动全部时间检测,true=被限制时间</param>
    ''' <remarks></remarks>
    Public Sub GetClientData_V2(ByRef dSet As DataSet, ByRef dTypes As Byte())

        ' Follows the same steps as GetClientData, except that after a successful query it fills
        ' only dSet and does not zip it into dTypes. dTypes is set only on the early paths.
        If Not _CanGetData Then             '假如不能获取
            ' Even when data may not be fetched, setup or package tables already added by the
            ' Make* methods are still zipped and returned.
            If dSet.Tables.Count > 0 Then       '假如还有上传内容强制上传
                WriteFile("服务器端执行了-->GetClientData_V2,因为Me._CanGetData=" & _CanGetData.ToString, "APP")
                dSet.DataSetName = "UPDATE" : dTypes = Me.GetZipSDataSet(dSet)
            End If
            Exit Sub
        End If
        ' Fixed once here, so the query windows and the returned name or marker all use the same
        ' instant.
        _SelectDate = Date.Now

        If Not CheckDatabaseLastChangedTime() Then  '如果stru,para,index 都没有更新且数据库没有变动
            If dSet.Tables.Count <= 0 Then
                ' No change since the last sync and nothing else to send, so the reply is the
                ' system default ANSI bytes of a marker beginning "N_", followed by the select
                ' time in yyyy+MM+dd_HH+mm+ss form.
                dTypes = System.Text.Encoding.Default.GetBytes(Format(_SelectDate, "N_yyyy+MM+dd_HH+mm+ss"))
                WriteFile("无数据,被拦截连接数据库:" & Format(_SelectDate, "N_yyyy+MM+dd_HH+mm+ss"), "APP")
            Else            '假如还有上传内容强制上传
                dTypes = Me.GetZipSDataSet(dSet)
            End If
            Return
        End If

        ' Placeholders in the queries are filled for this request's store, type and mode before
        ' the batch runs.
        Dim sOksql As String = ReplPara(AllSelects)
        Dim myds As DataSet = Nothing

        ',按照服务器时间得到更早服务器时间!!!
        Try
            WriteFile("[数据集字串]:" & Replace(sOksql, ";", vbCrLf), "APP")
            ' The semicolon-separated batch runs as one call, and result tables are named from
            ' AllTableNames in order.
            myds = Me.GetDataSet(sOksql, AllTableNames.Split(","))
            If myds Is Nothing Then Exit Sub
            For Each itab As DataTable In myds.Tables
                If itab.Rows.Count > 0 Then
                    ' Empty results are dropped. The "D_" prefix separates data tables from the P_
                    ' and Server_ tables added earlier.
                    itab.TableName = "D_" & itab.TableName
                    dSet.Tables.Add(itab.Copy)
                End If
            Next
            If dSet.Tables.Count <= 0 Then
                dTypes = System.Text.Encoding.Default.GetBytes(Format(_SelectDate, "N_yyyy+MM+dd_HH+mm+ss"))
                WriteFile("无更新数据(已连接数据库):" & Format(_SelectDate, "N_yyyy+MM+dd_HH+mm+ss"), "APP")
                Exit Sub
            End If
            ' The set name carries the select time and the mode, replacing any "UPDATE" name set
            ' earlier.
            dSet.DataSetName = Format(_SelectDate, "yyyy+MM+dd_HH+mm+ss_" & Me.Mode)   '更改时间
            WriteFile("[执行完毕GetClientData_V2]", "APP")
        Catch ex As Exception
            WriteFile("[GetClientData_V2]:" & vbCrLf & ex.Message, "APP")
            If Not ex.InnerException Is Nothing Then WriteFile("[GetClientData_V2.Inner]:" & vbCrLf & ex.InnerException.Message, "APP")
        Finally
            ' The caller's DataSet is disposed on every exit through this Try, including the early
            ' Exit Sub branches, so callers should rely on dTypes and not on dSet afterwards.
            If Not myds Is Nothing Then myds.Dispose()
            If Not dSet Is Nothing Then dSet.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Main data reply. If fetching is blocked, only already queued tables are zipped. If nothing
    ''' changed, a marker is returned. Otherwise the queries run, non-empty results are added as D_
    ''' tables, and the whole set is zipped into dTypes.
    ''' </summary>
    Public Sub GetClientData(ByRef dSet As DataSet, ByRef dTypes As Byte())

        If Not _CanGetData Then             '假如不能获取
            If dSet.Tables.Count > 0 Then       '假如还有上传内容强制上传
                WriteFile("服务器端执行了-->GetClientData,因为Me._CanGetData=" & _CanGetData.ToString, "APP")
                dSet.DataSetName = "UPDATE" : dTypes = Me.GetZipSDataSet(dSet)
            End If
            Exit Sub
        End If
        _SelectDate = Date.Now

        ' The change check avoids a database round trip. It returns True for ALL mode, for missing
        ' stamps or files, or when a change stamp is at or after the client's last sync.
        If Not CheckDatabaseLastChangedTime() Then  '如果stru,para,index 都没有更新且数据库没有变动
            If dSet.Tables.Count <= 0 Then
                dTypes = System.Text.Encoding.Default.GetBytes(Format(_SelectDate, "N_yyyy+MM+dd_HH+mm+ss"))
                WriteFile("无数据,被拦截连接数据库:" & Format(_SelectDate, "N_yyyy+MM+dd_HH+mm+ss"), "APP")
            Else            '假如还有上传内容强制上传
                dTypes = Me.GetZipSDataSet(dSet)
            End If
            Return
        End If

        Dim sOksql As String = ReplPara(AllSelects)
        Dim myds As DataSet = Nothing

        ',按照服务器时间得到更早服务器时间!!!
        Try
            WriteFile("[数据集字串]:" & Replace(sOksql, ";", vbCrLf), "APP")
            myds = Me.GetDataSet(sOksql, AllTableNames.Split(","))
            If myds Is Nothing Then Exit Sub
            For Each itab As DataTable In myds.Tables
                If itab.Rows.Count > 0 Then
                    itab.TableName = "D_" & itab.TableName
                    dSet.Tables.Add(itab.Copy)
                End If
            Next
            If dSet.Tables.Count <= 0 Then
                dTypes = System.Text.Encoding.Default.GetBytes(Format(_SelectDate, "N_yyyy+MM+dd_HH+mm+ss"))
                WriteFile("无更新数据(已连接数据库):" & Format(_SelectDate, "N_yyyy+MM+dd_HH+mm+ss"), "APP")
                Exit Sub
            End If
            dSet.DataSetName = Format(_SelectDate, "yyyy+MM+dd_HH+mm+ss_" & Me.Mode)   '更改时间
            ' dTypes holds the zipped set before the Finally block disposes dSet, so the data
            ' survives the disposal.
            dTypes = Me.GetZipSDataSet(dSet)
            WriteFile("[数据为]" & dTypes.Length.ToString & "字节", "APP")
        Catch ex As Exception
            WriteFile("[GetClientData]:" & vbCrLf & ex.Message, "APP")
            If Not ex.InnerException Is Nothing Then WriteFile("[GetClientData.Inner]:" & vbCrLf & ex.InnerException.Message, "APP")
        Finally
            If Not myds Is Nothing Then myds.Dispose()
            If Not dSet Is Nothing Then dSet.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Total rows across all tables, returning 0 for Nothing.
    ''' </summary>
    Private Function get_Dataset_Rows_count(ByVal dSet As DataSet) As Long
        If dSet Is Nothing Then Return 0
        Dim iRtn As Long = 0
        For Each itab As DataTable In dSet.Tables
            iRtn += itab.Rows.Count
        Next
        Return iRtn
    End Function

    ''' <summary>
    ''' 检测内网POS电脑通讯是不是正常的
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function checkPosSpeedIp() As Boolean
        ' The host is read from PosSpeed.ini [config] PosSpeedIp, and the result is whatever
        ' Lan.Ping returns for it.
        Dim result As Boolean
        Dim sPosHost As String = ""
        '为了远程升级方便防止某一分店添加新的输入端,在配置文件中加了搜索端
        sPosHost = GetS.RIni(_Path & "\PosSpeed.ini", "config", "PosSpeedIp", "192.168.0.160")
        result = Lan.Ping(sPosHost)
        Return result
    End Function

    ''' <summary>
    ''' 是不是方案已经允许检测POS电脑的状态
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function isCanCheckPosSpeed() As Boolean
        '为了远程升级方便防止某一分店添加新的输入端,在配置文件中加了搜索端
        Dim sCanCheck As String = GetS.RIni(_Path & "\PosSpeed.ini", "config", "isCheckPosSpeed", "True")
        ' A missing key defaults to "True". Blank, T, TRUE, Y and 1, in any letter case, enable
        ' the check, and any other value disables it.
        Select Case UCase(sCanCheck)
            Case "T", "TRUE", "Y", "1", "" '如果此配置没有定义默认要同时检测应用
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' 检测内网POS电脑通讯是不是正常的
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function checkPosSpeedConnection() As Boolean
        ' Only checks whether a connection with [config] PosSpeedDbString in PosSpeed.ini can be
        ' opened. An open failure is logged and gives False, and the connection is closed and
        ' disposed either way.
        Dim dHelper As DbHelper
        Dim dMDb As Mydb
        Dim sLearnSp As String
        Dim sPosSpeedConnStrings As String
        '为了远程升级方便防止某一分店添加新的输入端,在配置文件中加了搜索端
        sPosSpeedConnStrings = GetS.RIni(_Path & "\PosSpeed.ini", "config", "PosSpeedDbString", "=Data Source=(local);User ID=sa;Password=")
        dMDb = New Mydb(sPosSpeedConnStrings)
        sLearnSp = "N" : dHelper = New DbHelper
        Try
            dMDb.OpenDBConnection()
            Return True
        Catch ex As Exception
            WriteFile("[checkPosSpeedConnection]:" & vbCrLf & ex.Message, "APP")
            If Not ex.InnerException Is Nothing Then WriteFile("[checkPosSpeedConnection.Inner]:" & vbCrLf & ex.InnerException.Message, "APP")
            Return False
        Finally
            dMDb.CloseDBConnection() : dMDb.Dispose() : dHelper = Nothing
        End Try
    End Function

    ''' <summary>
    ''' 用于无条件的将结算机的传递改为远程
    ''' </summary>
    ''' <param name="sState"></param>
    ''' <remarks></remarks>
    Private Sub changePosSpeedSendState(ByVal sState As String)
        Dim dHelper As DbHelper
        Dim dMDb As Mydb
        Dim sLearnSp As String
        '为了远程升级方便防止某一分店添加新的输入端,在配置文件中加了搜索端
        dMDb = New Mydb : sLearnSp = "N" : dHelper = New DbHelper
        Try
            dMDb.OpenDBConnection()
            dHelper.RunSqlIud("update gmpara set ...", dMDb.Connection)
        Catch ex As Exception
            WriteFile("[checkPosSpeedConnection]:" & vbCrLf & ex.Message, "APP")
            If Not ex.InnerException Is Nothing Then WriteFile("[checkPosSpeedConnection.Inner]:" & vbCrLf & ex.InnerException.Message, "APP")
        Finally
            dMDb.CloseDBConnection() : dMDb.Dispose() : dHelper = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Reads para1 of the gmPara row with id xsToPosSpeed through the caller's open connection. On
    ''' any exception it logs and returns "远程" (remote).
    ''' </summary>
    Private Function getPosSpeedSendState(ByVal dCon As System.Data.SqlClient.SqlConnection) As String
        Dim dHelper As DbHelper
        Dim sState As String = "远程"
        '为了远程升级方便防止某一分店添加新的输入端,在配置文件中加了搜索端
        dHelper = New DbHelper
        Try
            sState = dHelper.RunOneOne("select para1 from gmPara where  id='xsToPosSpeed'", dCon, "V")
            Return sState
        Catch ex As Exception
            WriteFile("[checkPosSpeedSendState]:" & vbCrLf & ex.Message, "APP")
            If Not ex.InnerException Is Nothing Then WriteFile("[checkPosSpeedSendState.Inner]:" & vbCrLf & ex.InnerException.Message, "APP")
            Return "远程"
        Finally
            dHelper = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Leaves the row unchanged when the stored value already equals sState, ignoring letter case.
    ''' Otherwise it writes sState with single quotes doubled inside the literal.
    ''' </summary>
    Private Sub changePosSpeedSendState(ByVal sState As String, ByVal dCon As System.Data.SqlClient.SqlConnection)
        Dim dHelper As DbHelper
        Dim sStates As String = "远程"
        '为了远程升级方便防止某一分店添加新的输入端,在配置文件中加了搜索端
        dHelper = New DbHelper
        Try

            sStates = dHelper.RunOneOne("select para1 from gmPara where id='xsToPosSpeed'", dCon, "V")
            If UCase(sStates) = UCase(sState) Then Exit Sub

            dHelper.RunSqlIud("update gmpara set para1='" & Replace(sState, "'", "''") & "' where id='xsToPosSpeed'", dCon)

        Catch ex As Exception
            WriteFile("[changePosSpeedSendState]:" & vbCrLf & ex.Message, "APP")
            If Not ex.InnerException Is Nothing Then WriteFile("[changePosSpeedSendState.Inner]:" & vbCrLf & ex.InnerException.Message, "APP")
        Finally
            dHelper = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' 接收客户端传递的【销售】数据,并执行
    ''' </summary>
    ''' <param name="dZipSet">压缩的数据集包括 销售数据</param>
    ''' <returns>成功失败的数据集</returns>
    ''' <remarks></remarks>
    Public Function AcceptXs(ByVal dZipSet As Byte(), ByVal sSc As String, ByVal sSkj As String, ByVal sDog_Id As String) As Byte()
        ' Rows are built in two phases so that a configuration gap rejects the whole upload before
        ' anything runs. First every table is turned into statement rows, then each row is checked
        ' and inserted over one shared connection, and the delete statements of the accepted rows
        ' are zipped back.
        Dim dSet As DataSet = Me.UnZipSDataSet(dZipSet)
        If dSet Is Nothing Then
            WriteFile_Xs("[" & sSc & "." & sSkj & "]Error AcceptXs：UnZipSDataSet return nothing", "APP")
            Return Nothing
        End If
        Dim k As Integer = 0
        Dim iAll As Integer = 0, iRun As Integer = 0, iHaveRun As Integer = 0    '返回客户端销售的参数
        Dim sCheck As String = "", sInsertSql As String = "", sXsTablename As String = "", sRjXsName As String = "", sAskResult As String = ""
        Dim sToPosSpeed As String = ""   '传递到结算机的地址
        Dim sPosSpeedState As String = ""
        Dim sSelectWhere As String = "", sUseCols As String = "", sCheckResult As String = ""
        Dim dCheckBlock As DataTable = CreateCheckAndRunTable()
        Dim sUnicode As String = ""
        Dim sUpdateSql As String = ""
        Dim myDb As Mydb
        Dim dTrans As System.Data.SqlClient.SqlTransaction = Nothing
        Dim sCurNoHaveRunSql As String = "", sCurHaveRunSql As String = "", sCurNoHaveRunWhere As String = ""
        Dim RunOk As Boolean = True, sRunAllSuccess As String = "远程" '是不是全部运行成功,全部运行成功就可以删除销售表中
        Dim AlldelSuccess As String = "YES"     '是不是已经全部成功
        ' The N'' string prefix flag is always read from the shared ParaSetup.ini, not from the
        ' store-specific SetupFile.
        sUnicode = GetS.RIni(_Path & "\ParaSetup.ini", "unicode", "unicode", "N")
        Try
            For Each dtabs As DataTable In dSet.Tables
                sXsTablename = dtabs.TableName
                Dim sStruIndex As String = Nothing
                ' Each uploaded table needs an XsSyncWhere entry named after it, in the form
                ' "x=columns;y=where-body". One missing entry returns Nothing, before any
                ' statement has run.
                sStruIndex = GetS.RIni(_Path & "ParaSetup.Ini", "XsSyncWhere", sXsTablename, "")

                If sStruIndex.Trim = "" Then
                    WriteFile_Xs("error:销售:" & sXsTablename & " 缺少同步数据资料: ParaSetup.Ini XsSyncWhere", "APP")
                    Return Nothing
                End If

                Acctools.GetPv(sStruIndex.Split(";")(0), "", sSelectWhere, "=")  '得到where字串
                Acctools.GetPv(sStruIndex.Split(";")(1), "", sUseCols, "=")  '得到表格名

                ' The first part becomes the list of columns substituted as @name, and the second
                ' becomes the where clause, prefixed with " Where ".
                Me.MakeCheckAndRun(dCheckBlock, dtabs, sXsTablename, sSelectWhere, " Where " & sUseCols, sUnicode, "Xs")

            Next
        Catch ex As Exception
            WriteFile_Xs("写入销售:" & ex.Message, "APP")
        End Try

        Dim dHelper As New DbHelper
        myDb = New Mydb
        Dim dSetReturn As New DataSet
        Dim dtabReturn As New DataTable  'Return Dataset //Check and run
        Dim sHaveRunXs As String = "", suseList As String = "", sRunSql As String = "", sCurName As String = "", sRunNoHaveRun As String = ""
        Dim iNoRun As Integer = 0, sPosSpeedSendMode As String = "远程"
        Dim icount = 0, iNoHaveRun As Integer = 0

        dSetReturn.DataSetName = "ReturnDset"
        dtabReturn.TableName = "ReturnTab"
        dtabReturn.Columns.Add("RunSql", GetType(String))
        dSetReturn.Tables.Add(dtabReturn)
        Dim sXsNewRow As DataRow = Nothing : Dim sResult As String = ""

        Try
            myDb.OpenDBConnection()        '得到发送模式,得到最后的ny
            For Each drow As DataRow In dCheckBlock.Rows
                iAll += 1
                ' sqlcheck finds an existing row, sqlNohaveRun inserts it, and SqlCheckWhere is
                ' the delete statement echoed to the client.
                sHaveRunXs = drow.Item("sqlcheck") : sRunSql = drow.Item("sqlNohaveRun") : sCurNoHaveRunWhere = drow.Item("SqlCheckWhere")

                ' An empty string is passed where the update statement would go. HAVERUN and
                ' NOHAVERUN both count as success, and any other result is logged with both
                ' statements and counted as a failure.
                sResult = dHelper.CheckAndRunV2(sHaveRunXs, "", sRunSql, myDb.Connection)
                If sResult = "HAVERUN" Or sResult = "NOHAVERUN" Then
                    sXsNewRow = dSetReturn.Tables("ReturnTab").NewRow()
                    ' Only successful rows get their delete statement in ReturnTab, so the reply
                    ' lists exactly the rows the server now holds.
                    sXsNewRow.Item("RunSql") = sCurNoHaveRunWhere
                    dSetReturn.Tables("ReturnTab").Rows.Add(sXsNewRow)
                    dSetReturn.AcceptChanges()
                    iRun += 1
                Else
                    iNoHaveRun += 1
                    WriteFile_Xs("[" & sSc & "." & sSkj & "]checkandrunV2 error :" & sResult, "APP")
                    WriteFile_Xs("[" & sSc & "." & sSkj & "]check:" & sHaveRunXs, "APP")
                    WriteFile_Xs("[" & sSc & "." & sSkj & "]insert:" & sRunSql, "APP")
                End If
            Next
            WriteFile_Xs("[" & sSc & "店" & sSkj & "号收款机]->[" & sDog_Id & "]【 共:" & iAll.ToString & "】【成功:" & iRun.ToString & "】【失败:" & iNoHaveRun.ToString & "】 " & Date.Now.ToString, "APP")
            ' On success or on an exception part-way through, the client receives the rows
            ' accepted so far, zipped.
            Return Me.GetZipSDataSet(dSetReturn)
        Catch ex As Exception
            WriteFile_Xs("[" & sSc & "." & sSkj & "]Error AcceptXs：" & ex.Message, "APP")
            If Not ex.InnerException Is Nothing Then WriteFile_Xs("[" & sSc & "." & sSkj & "]Error 【Inner】AcceptXs:" & vbCrLf & ex.InnerException.Message, "APP")
            Return Me.GetZipSDataSet(dSetReturn)
        Finally
            If Not myDb Is Nothing Then myDb.CloseDBConnection() : myDb.Dispose()
            If Not dHelper Is Nothing Then dHelper = Nothing
        End Try
    End Function

    ''' <summary>
    ''' [检测是不是是全部资料传递]资料,如果是全部则返回数据库中最后一天的小票数的NY,如果断传了则返回stop //True=全部False=有断传
    ''' </summary>
    ''' <returns>2013-09-19  给工作日加一天,因为返回的只能是上工作日的结束里程,如果没有上工作日结束就停止传递,防止重复传递,因为小票里程一般是今日销售 </returns>
    ''' <remarks></remarks>
    Private Function CheckRjXsData(ByVal dset As DataSet, ByVal sNo1 As String, ByVal sNy As String) As String
        ' Returns "" when there is no Xs table or when any row has spno JZBZ. Otherwise it looks
        ' up the store's latest xsEnd day. It returns STOP when there is none, XSRJAFTER when sNy
        ' is not later than that day, and STOP when that day is not exactly the day before sNy. A
        ' parse or database error gives ERROR.
        If dset Is Nothing Then Return ""  '没有数据不检测
        Dim dXsTab As DataTable = Nothing
        If Not dset.Tables.Contains("Xs") Then Return ""
        dXsTab = dset.Tables("Xs")
        Dim finds As DataRow() = dXsTab.Select("spno='JZBZ'")
        If finds.Length > 0 Then Return ""         'count>0 代表第一笔有这个现象
        '执行标准检测

        Dim dHelper As New DbHelper, dMDb As New Mydb
        Dim sCheckKy As String = "", sxsnyWhere As String = "", sSelect As String = "" '定义销售中的ny
        Dim sNeedJzBzny As String = "", sXsSelectStr As String = "", sDbNy As String = ""
        Dim gg As DateTime

        Try
            gg = DateTime.Parse(sNy)
            ' For example, if sNy is day D, the day-end record must be D minus one. A latest
            ' record of D minus three gives STOP, and one equal to D gives XSRJAFTER.
            sNeedJzBzny = Format(gg.AddDays(-1), "yyyy-MM-dd")
            dMDb.OpenDBConnection()

            sCheckKy = "select Top 1 Ny from xsEnd where sc='" & Replace(sNo1, "'", "''") & "' order by ny desc "
            sSelect = dHelper.RunOneOne(sCheckKy, "V")


            If sSelect.Trim = "" Then Return "STOP"
            If sNy <= sSelect Then Return "XSRJAFTER"   '小票数据小于上次
            If sNeedJzBzny <> sSelect Then Return "STOP"
            Return ""
        Catch ex As Exception
            WriteFile_Xs("传递数据...!!CheckRjXsData" & ex.Message, "APP")
            If Not ex.InnerException Is Nothing Then WriteFile_Xs("【Inner】" & vbCrLf & ex.InnerException.Message, "APP")
            Return "ERROR"
        Finally
            If dMDb IsNot Nothing Then dMDb.CloseDBConnection()
            If dHelper IsNot Nothing Then dHelper = Nothing
        End Try

    End Function
    ''' <summary>
    ''' 将检测语句填入资料块中
    ''' </summary>
    ''' <param name="dCheckTab"></param>
    ''' <param name="dDataTable"></param>
    ''' <param name="sTableName"></param>
    ''' <remarks></remarks>
    Private Sub MakeCheckAndRun(ByVal dCheckTab As DataTable, ByVal dDataTable As DataTable, ByVal sTableName As String, ByVal sUseList As String, ByVal sWhere As String, ByVal sUnicode As String, ByVal sRjXsName As String)
        ' Adjusts each row for its destination table. It then builds the where clause, insert and
        ' update statements and adds one check row per data row. Special sales rows swap in their
        ' own statements.
        Dim sDeleteWhere As String = ""
        Dim sInsertSql As String = "", sUpdateSql As String = "", sCurRow As String = ""
        Dim dNewRow As DataRow = Nothing, sCurTableName = ""
        For Each dRow As DataRow In dDataTable.Rows              '从dDataTable表格中再循环行
            sCurTableName = sTableName
            '------Start ##############Pos销售剥离函数开始#####################

            If UCase(sTableName) = UCase("skyworktime") Then '如果是上岗时间 则剥离掉门店编号前面的第一个
                ' For skyworktime, a store code longer than 4 characters keeps only characters 2
                ' to 5. For example, "012345" becomes "1234".
                If dRow.Item("sc").ToString.Trim.Length > 4 Then
                    dRow.Item("sc") = Mid(dRow.Item("sc").ToString, 2, 4)
                End If
            End If

            If UCase(sTableName) = UCase("xsState") Then '如果是换班日期 ,关键是"换班时间"的处理
                ' Change-of-shift text in ms is cut to its first 100 characters.
                If dRow.Item("ms").ToString.Length > 100 Then
                    dRow.Item("ms") = Mid(dRow.Item("ms").ToString, 1, 100)
                End If
            End If

            If UCase(sTableName) = "XS_CANC" Then
                ' For cancellation rows, an amount whose text is longer than 10 characters is
                ' logged, moved to ostr and replaced by 0.
                If dRow.Item("je").ToString.Length > 10 Then
                    WriteFile_Xs("发现取消数据中,金额超过10位--->" & dRow.Item("je").ToString & "--->" & dRow.Item("canc_ms").ToString & " 在门店->" & dRow.Item("sc").ToString & " Ny=" & dRow.Item("ny").ToString & " ID=" & dRow.Item("id").ToString, "APP")
                    dRow.Item("ostr") = dRow.Item("je").ToString
                    dRow.Item("je") = 0
                End If
            End If
            If UCase(sTableName) = "XS" Then
                ' XS rows are inserted into sRjXsName ("Xs" from AcceptXs), while the check and
                ' delete statements below keep using sTableName.
                sCurTableName = sRjXsName

                ' A name measured by GetS.HzLenV2 as over 50 is cut to its first 23 characters.
                If GetS.HzLenV2(dRow.Item("longmc").ToString) > 50 Then
                    dRow.Item("longmc") = Mid(dRow.Item("longmc").ToString, 1, 23)
                End If
            End If
            '------End ###############Pos销售剥离函数开始#####################
            sCurRow = Me.GetFindWhere(dRow, sUseList, sWhere)
            Me.Make_Insert_Update(sCurTableName, dRow, sInsertSql, sUpdateSql, sCurRow, sUnicode)
            dNewRow = dCheckTab.NewRow
            ' The check reads with nolock, so it does not wait on locks held by other writers of
            ' the same table.
            dNewRow.Item("sqlcheck") = "select top 1 'Y' from " & sTableName & " with(nolock) " & sCurRow             '检测销售是不是已经存在的语句
            dNewRow.Item("SqlHaveRun") = sUpdateSql  '已经存在执行的语句
            dNewRow.Item("SqlNoHaveRun") = sInsertSql '不存在执行的语句
            ' This delete statement targets the same key as the check. AcceptXs returns it for
            ' each accepted row.
            dNewRow.Item("SqlCheckWhere") = "delete from " & sTableName & " " & sCurRow '删除销售语名

            ' JZBZ, CHG_SKY and BCCARD sales rows get statements for xsSkjEnd, skyworktime or
            ' Bccard instead of the sales insert.
            If UCase(sTableName) = "XS" Then  '解析电子券销售数据
                If UCase(dRow.Item("Spno").ToString) = "JZBZ" Then Make_Jz_Insert_Update(dNewRow, dRow)
                If UCase(dRow.Item("Spno").ToString) = "CHG_SKY" Then Make_ChgSky_Insert_Update(dNewRow, dRow)
                If UCase(dRow.Item("spno").ToString) = "BCCARD" Then Make_Bccard_Insert_Update(dNewRow, dRow) '解析BC卡销售

            End If
            ' Make_Bccard_Insert_Update clears dNewRow for VIP recharge rows, which is why the row
            ' is skipped here.
            If Not dNewRow Is Nothing Then dCheckTab.Rows.Add(dNewRow)
        Next
        dCheckTab.AcceptChanges()

    End Sub


    ''' <summary>
    ''' 解析BC卡销售
    ''' </summary>
    ''' <param name="dNewRow">新加检查行</param>
    ''' <param name="dXsRow">Xs销售行</param>
    ''' <remarks></remarks>
    Private Sub Make_Bccard_Insert_Update(ByRef dNewRow As DataRow, ByVal dXsRow As DataRow)
        '如果是VIP充值的项目不作处理
        If dXsRow.Item("spgg").ToString = "VIP充值" Then dNewRow = Nothing : Exit Sub
        Dim sInsert As String = "" : Dim dje As Decimal = 0.0
        Dim serverDate As String = Format(Date.Now, "yyyy-MM-dd")
        Dim serverTime As String = Format(Date.Now, "HH:mm:ss")
        sInsert = "Insert into Bccard ("
        sInsert += "No1,ny,sx,id,mc,xz,syje,bcje,bchje,ctime,blr,czy,cs,ifdel,ifdelyy,onlyid,chgdate,chgtime,chgmode,mid,serverdate,servertime,bindingmode,bindingstring) "
        sInsert += " values ("
        sInsert += "'{No1}','{ny}',{sx},'{id}','{mc}','{xz}',{syje},{bcje},{bchje},'{ctime}','{blr}','{czy}',{cs},"
        sInsert += "'{ifdel}','{ifdelyy}','{onlyid}','{chgdate}','{chgtime}','{chgmode}','{mid}','{serverdate}',"
        sInsert += "'{servertime}','{bindingmode}','{bindingstring}'"
        sInsert += ")"
        ' Placeholders are filled from the sales row: sc, ny and cd give No1, ny and id; dw
        ' becomes xz; jqh becomes blr; sky becomes czy; longmc becomes mid.
        sInsert = Acctools.ReplaceExp(sInsert, "{no1}", GetS.CVT(dXsRow.Item("sc")))
        sInsert = Acctools.ReplaceExp(sInsert, "{ny}", GetS.CVT(dXsRow.Item("ny")))
        sInsert = Acctools.ReplaceExp(sInsert, "{sx}", "77")
        sInsert = Acctools.ReplaceExp(sInsert, "{id}", GetS.CVT(dXsRow.Item("cd")))
        sInsert = Acctools.ReplaceExp(sInsert, "{mc}", GetS.CVT(dXsRow.Item("mc")))
        sInsert = Acctools.ReplaceExp(sInsert, "{xz}", GetS.CVT(dXsRow.Item("dw")))
        ' syje takes dssl, bcje takes xsje, and bchje is their sum. For example, xsje 50 with dssl
        ' 120 gives syje 120, bcje 50 and bchje 170.
        dje = Val(dXsRow.Item("dssl").ToString)
        sInsert = Acctools.ReplaceExp(sInsert, "{syje}", dje.ToString)      '剩余金额
        dje = CDec(Val(dXsRow.Item("xsje").ToString))
        sInsert = Acctools.ReplaceExp(sInsert, "{bcje}", dje.ToString)
        dje = CDec(Val(dXsRow.Item("xsje").ToString) + Val(dXsRow.Item("dssl").ToString))
        sInsert = Acctools.ReplaceExp(sInsert, "{bchje}", dje.ToString)
        sInsert = Acctools.ReplaceExp(sInsert, "{ctime}", GetS.CVT(dXsRow.Item("ctime")))
        sInsert = Acctools.ReplaceExp(sInsert, "{blr}", GetS.CVT(dXsRow.Item("jqh")))
        sInsert = Acctools.ReplaceExp(sInsert, "{czy}", GetS.CVT(dXsRow.Item("sky")))
        sInsert = Acctools.ReplaceExp(sInsert, "{cs}", "79")
        sInsert = Acctools.ReplaceExp(sInsert, "{ifdel}", "N")
        sInsert = Acctools.ReplaceExp(sInsert, "{serverdate}", serverDate)
        sInsert = Acctools.ReplaceExp(sInsert, "{servertime}", serverTime)
        sInsert = Acctools.ReplaceExp(sInsert, "{ifdelyy}", "门店IC卡充值")
        sInsert = Acctools.ReplaceExp(sInsert, "{onlyid}", GetS.CVT(dXsRow.Item("onlyid")))
        sInsert = Acctools.ReplaceExp(sInsert, "{chgdate}", GetS.CVT(dXsRow.Item("chgdate")))
        sInsert = Acctools.ReplaceExp(sInsert, "{chgtime}", GetS.CVT(dXsRow.Item("chgtime")))
        sInsert = Acctools.ReplaceExp(sInsert, "{chgmode}", GetS.CVT(dXsRow.Item("chgmode")))
        sInsert = Acctools.ReplaceExp(sInsert, "{mid}", GetS.CVT(dXsRow.Item("longmc")))
        sInsert = Acctools.ReplaceExp(sInsert, "{bindingmode}", "XS")
        ' bindingstring joins the sales day and onlyid with ';'.
        sInsert = Acctools.ReplaceExp(sInsert, "{bindingstring}", GetS.CVT(dXsRow.Item("ny")) & ";" & GetS.CVT(dXsRow.Item("onlyid")))
        ' A card row is recognised by ny, id and onlyid, and the empty update slot means only the
        ' insert is used.
        dNewRow.Item("sqlcheck") = "select top 1 'Y' from bccard where ny='" & GetS.CVT(dXsRow.Item("ny")) & "' and id='" & GetS.CVT(dXsRow.Item("cd")) & "' and onlyid='" & GetS.CVT(dXsRow.Item("onlyid")) & "'"
        dNewRow.Item("SqlHaveRun") = ""  '已经存在执行的语句
        dNewRow.Item("SqlNoHaveRun") = sInsert

    End Sub
    Private Sub Make_ChgSky_Insert_Update(ByRef dNewRow As DataRow, ByVal dXsRow As DataRow)

        Dim sInsert As String = ""
        Dim serverDate As String = Format(Date.Now, "yyyy-MM-dd")
        Dim serverTime As String = Format(Date.Now, "HH:mm:ss")
        sInsert = "insert into skyworktime(ny,ctime,sc,jqh,sky,skymc,chgdate,chgtime,chgmode,onlyid,note,serverdate,servertime) values "
        sInsert += " ('{0}','{1}','{2}','{3}','{4}','{5}','{6}','{7}','{8}','{9}','{10}','{11}','{12}')"
        ' String.Format fills the thirteen positional slots. chgmode is always "K", and the server
        ' date and time come from the current clock.
        sInsert = String.Format(sInsert, GetS.CVT(dXsRow.Item("ny")), GetS.CVT(dXsRow.Item("ctime")), GetS.CVT(dXsRow.Item("sc")), GetS.CVT(dXsRow.Item("jqh")), GetS.CVT(dXsRow.Item("sky")), GetS.CVT(dXsRow.Item("mc")), GetS.CVT(dXsRow.Item("chgdate")), GetS.CVT(dXsRow.Item("chgtime")), "K", GetS.CVT(dXsRow.Item("onlyid")), GetS.CVT(dXsRow.Item("longmc")), serverDate, serverTime)
        ' A shift row is recognised by ny and onlyid only.
        dNewRow.Item("sqlcheck") = "select top 1 'Y' from skyworktime where ny='" & GetS.CVT(dXsRow.Item("ny")) & "' and onlyid='" & GetS.CVT(dXsRow.Item("onlyid")) & "'"
        dNewRow.Item("SqlHaveRun") = ""  '已经存在执行的语句
        dNewRow.Item("SqlNoHaveRun") = sInsert

    End Sub

    Private Sub Make_Jz_Insert_Update(ByRef dNewRow As DataRow, ByVal dXsRow As DataRow)
        Dim sInsert As String = ""

        sInsert = "insert into xsSkjEnd (xsny,xsonlyid,ctime,ask,askid,jqh,sky,chgdate,chgtime,onlyid,xsny_h) values "
        sInsert += " ('{0}','{1}','{2}','{3}','{4}','{5}','{6}','{7}','{8}','{9}','{10}')"
        ' ask is fixed to "S". askid takes the store code and xsny_h takes the row's yyy field,
        ' and onlyid fills both xsonlyid and onlyid.
        sInsert = String.Format(sInsert, GetS.CVT(dXsRow.Item("ny")), GetS.CVT(dXsRow.Item("onlyid")), GetS.CVT(dXsRow.Item("ctime")), "S", GetS.CVT(dXsRow.Item("sc")), GetS.CVT(dXsRow.Item("jqh")), GetS.CVT(dXsRow.Item("sky")), GetS.CVT(dXsRow.Item("chgdate")), GetS.CVT(dXsRow.Item("chgtime")), GetS.CVT(dXsRow.Item("onlyid")), GetS.CVT(dXsRow.Item("yyy")))
        ' A day-end row is recognised by xsny and xsonlyid.
        dNewRow.Item("sqlcheck") = "select top 1 'Y' from XsSkjEnd where xsny='" & GetS.CVT(dXsRow.Item("ny")) & "' and xsonlyid='" & GetS.CVT(dXsRow.Item("onlyid")) & "'"
        dNewRow.Item("SqlHaveRun") = ""  '已经存在执行的语句
        dNewRow.Item("SqlNoHaveRun") = sInsert

    End Sub

    ''' <summary>
    ''' Every column of the incoming row is written, so the destination table must have each one.
    ''' String columns become quoted literals and all other types go through GetS.CNT.
    ''' </summary>
    Private Sub Make_Insert_Update(ByVal sTabName As String, ByVal dRow As DataRow, ByRef sInsert As String, ByRef sUpdate As String, ByVal sWhere As String, ByVal sUnicode As String)
        Dim sValues As String = "", sCols As String = "", sUpCols As String = "", sType As String = "", sValue As String = "", scols1 As String = "", sur As String = ""
        For i As Short = 0 To dRow.Table.Columns.Count - 1 Step 1
            sType = "N"
            Select Case dRow.Table.Columns.Item(i).DataType.ToString
                Case "System.Decimal"
                    sType = "N"
                Case "System.String"
                    sType = "V"
                Case "System.Double"
                    sType = "N"
                Case Else
                    sType = "N"
            End Select
            scols1 = "[" & dRow.Table.Columns.Item(i).ColumnName & "]"
            sCols += scols1 & ","
            If sType = "V" Then
                sValue = GetS.CVT(dRow(i))
                ' Client placeholders CHGDATE, @CHGDATE@ and @CHGDATE, and the same forms of
                ' CHGTIME, are replaced with the server's current date or time.
                If sValue = "CHGDATE" Or sValue = "@CHGDATE@" Or sValue = "@CHGDATE" Then sValue = Format(Date.Now, "yyyy-MM-dd")
                If sValue = "CHGTIME" Or sValue = "@CHGTIME@" Or sValue = "@CHGTIME" Then sValue = Format(Date.Now, "HH:mm:ss")
                ' Columns named SERVERDATE, SERVER_DATE, SERVERTIME or SERVER_TIME always take the
                ' server clock, whatever the client sent.
                If UCase(scols1) = "[SERVERDATE]" Or UCase(scols1) = "[SERVER_DATE]" Then sValue = Format(Date.Now, "yyyy-MM-dd")
                If UCase(scols1) = "[SERVERTIME]" Or UCase(scols1) = "[SERVER_TIME]" Then sValue = Format(Date.Now, "HH:mm:ss")

                ' With unicode=Y the literal gets the N prefix, so text is passed to the database
                ' as Unicode.
                If UCase(sUnicode) = "Y" Then
                    sur = "N'" & sValue & "'"
                Else
                    sur = "'" & sValue & "'"
                End If

            Else
                sur = GetS.CNT(dRow(i))

                If UCase(sTabName) = "XSFK" Then
                    If UCase(dRow.Table.Columns.Item(i).ColumnName) = "FKJE" Or UCase(dRow.Table.Columns.Item(i).ColumnName) = "ZQJE" Then
                        ' In XSFK, FKJE or ZQJE values above 10000000 are logged and written as
                        ' -1.
                        If Val(sur) > 10000000 Then
                            WriteFile_Xs("更改:" & dRow.Table.Columns.Item(i).ColumnName & "   " & sur & "-> -1", "APP")
                            sur = -1
                        End If
                    End If

                End If

                If UCase(sTabName) = "XS_CANC" Then
                    If UCase(dRow.Table.Columns.Item(i).ColumnName) = "JE" Or UCase(dRow.Table.Columns.Item(i).ColumnName) = "OJE" Then
                        ' In XS_CANC, JE or OJE values above 1000000 are logged and written as
                        ' 99999.
                        If Val(sur) > 1000000 Then
                            WriteFile_Xs("更改:" & dRow.Table.Columns.Item(i).ColumnName & "   " & sur & "-> 99999", "APP")
                            sur = 99999
                        End If
                    End If
                End If
            End If

            sValues += sur & ","
            sUpCols = sUpCols & scols1 & "=" & sur & ","
        Next
        If sValues.Length <> 0 Then sValues = Mid(sValues, 1, sValues.Length - 1)
        If sCols.Length <> 0 Then sCols = Mid(sCols, 1, sCols.Length - 1)
        If sUpCols.Length <> 0 Then sUpCols = Mid(sUpCols, 1, sUpCols.Length - 1)
        ' For example, columns sc (String "01") and je (Decimal 12.5) give "Insert into
        ' T([sc],[je]) Values ('01',…)" with je's text from GetS.CNT. They also give "update T Set
        ' [sc]='01',[je]=… " followed by the where clause.
        sInsert = "Insert into " & sTabName & "(" & sCols & ") Values (" & sValues & ")"
        sUpdate = "update " & sTabName & " Set " & sUpCols & " " & sWhere


    End Sub


    Private Function GetFindWhere(ByVal dRow As DataRow, ByVal sUseList As String, ByVal tableSyncWhere As String) As String
        Dim sms() As String = sUseList.Split(",") : Dim sWhere As String = tableSyncWhere
        For Each dCol As String In sms
            sWhere = Acctools.ReplaceExp(sWhere, "@" & dCol, GetS.CVT(dRow(dCol)))
        Next
        Return sWhere
    End Function

    ''' <summary>
    ''' Column names are matched without regard to letter case, so code may use either "sqlcheck" or
    ''' "SqlCheck".
    ''' </summary>
    Private Function CreateCheckAndRunTable() As DataTable
        Dim dCheckBlock As New DataTable
        dCheckBlock.TableName = "CheckAndRunMore"
        dCheckBlock.Columns.Add("SqlCheck", GetType(String))
        dCheckBlock.Columns.Add("SqlHaveRun", GetType(String))
        dCheckBlock.Columns.Add("SqlNoHaveRun", GetType(String))
        dCheckBlock.Columns.Add("SqlCheckWhere", GetType(String))

        Return dCheckBlock
    End Function

    Public Function AcceptXsFromDream2(ByVal dZipSet As Byte(), ByVal sWcfInfo As String, ByVal sBz As String, ByVal sSc As String, ByVal sSkj As String, ByVal sGateway As String) As Byte()
        WriteFile("开始深入层次得到传递【销售】数据!!...", "APP")
        Dim _IsTestTrue As Boolean = False
        ' This wrapper builds the helper in Local mode. The other wrappers use LanEnd or the
        ' default constructor. Any failure is logged and returned as Nothing.
        Dim k As New GetWcfDataSet.AccWcfData(System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase & "\Setup.Ini", GetWcfDataSet.AccWcfData.SendMode.Local)
        Try
            Return k.SendXsFromDream2(dZipSet, sWcfInfo, sBz, sSc, sSkj, sGateway)
        Catch ex As Exception
            WriteFile("传递数据...!!FromDream2" & ex.Message, "APP")
            If Not ex.InnerException Is Nothing Then WriteFile("【Inner】" & vbCrLf & ex.InnerException.Message, "APP")
            Return Nothing
        Finally
            k.Dispose() : k = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Each wrapper below creates its own helper from Setup.Ini, forwards the call and disposes the
    ''' helper in Finally.
    ''' </summary>
    Public Function getZipDataSet(ByVal sGetMode As String, ByVal sSql As String, ByVal sTableName As String()) As Byte()
        WriteFile("开始深入层次GetZipDataSet!!...", "APP")
        Dim _IsTestTrue As Boolean = False


        Dim k As New GetWcfDataSet.AccWcfData(System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase & "\Setup.Ini", GetWcfDataSet.AccWcfData.SendMode.LanEnd)
        Try

            Return k.GetZipDataSet(sSql, sTableName)
        Catch ex As Exception
            WriteFile("开始GetZipDataSet!!FromDream2" & ex.Message, "APP")
            If Not ex.InnerException Is Nothing Then WriteFile("【Inner】" & vbCrLf & ex.InnerException.Message, "APP")
            Return Nothing
        Finally
            k.Dispose() : k = Nothing
        End Try
    End Function

    Public Function getZipDataTable(ByVal sGetMode As String, ByVal sSql As String) As Byte()
        WriteFile("开始深入层次GetZipDataTable!!...", "APP")
        Dim _IsTestTrue As Boolean = False


        Dim k As New GetWcfDataSet.AccWcfData(System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase & "\Setup.Ini", GetWcfDataSet.AccWcfData.SendMode.LanEnd)
        Try

            Return k.GetZipDataTable(sSql)
        Catch ex As Exception
            WriteFile("开始GetZipDataTable!!FromDream2" & ex.Message, "APP")
            If Not ex.InnerException Is Nothing Then WriteFile("【Inner】" & vbCrLf & ex.InnerException.Message, "APP")
            Return Nothing
        Finally
            k.Dispose() : k = Nothing
        End Try
    End Function


    ''' <summary>
    ''' Errors are logged and swallowed, so the caller cannot tell whether the statement ran.
    ''' </summary>
    Public Sub RunSql(ByVal sGetMode As String, ByVal sSql As String)
        WriteFile("开始深入层次RunSql!!...", "APP")
        Dim _IsTestTrue As Boolean = False


        Dim k As New GetWcfDataSet.AccWcfData(System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase & "\Setup.Ini", GetWcfDataSet.AccWcfData.SendMode.LanEnd)
        Try

            k.RunSql(sSql)
        Catch ex As Exception
            WriteFile("开始Runsql!!FromDream2" & ex.Message, "APP")
            If Not ex.InnerException Is Nothing Then WriteFile("【Inner】" & vbCrLf & ex.InnerException.Message, "APP")

        Finally
            k.Dispose() : k = Nothing
        End Try
    End Sub
    Public Function LanEndGetDataFromDream2(ByVal sGetMode As String, ByVal sWcfInfo As String, ByVal sBz As String, ByVal sSc As String, ByVal sSkj As String, ByVal sMode As String, ByVal sLastNy As String, ByVal sLastTime As String, ByVal sParaVer As String, ByVal sStructureVer As String, ByVal sGateway As String) As Byte()
        WriteFile("开始深入层次得到数据!!...", "APP")
        Dim _IsTestTrue As Boolean = False
        Dim k As New GetWcfDataSet.AccWcfData(System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase & "\Setup.Ini", GetWcfDataSet.AccWcfData.SendMode.LanEnd)
        Try
            Return k.GetDataFromWcfDream2(sGetMode, sWcfInfo, sBz, sSc, sSkj, sMode, sLastNy, sLastTime, sParaVer, sStructureVer, sGateway)
        Catch ex As Exception
            WriteFile("接收更新的数据!!FromDream2" & ex.Message, "APP")
            If Not ex.InnerException Is Nothing Then WriteFile("【Inner】" & vbCrLf & ex.InnerException.Message, "APP")
            Return Nothing
        Finally
            k.Dispose() : k = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Vip积分兑换数据接口
    ''' </summary>
    ''' <param name="sGateWay"></param>
    ''' <param name="sNo1"></param>
    ''' <param name="sSkj"></param>
    ''' <param name="sSky"></param>
    ''' <param name="sNy"></param>
    ''' <param name="sOnlyid"></param>
    ''' <param name="oPara"></param>
    ''' <param name="oSub"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function VipSubJfDh(ByVal sGateWay As String, ByVal sNo1 As String, ByVal sSkj As String, ByVal sSky As String, ByVal sNy As String, ByVal sOnlyid As String, ByVal oPara() As Byte, ByVal oSub() As Byte) As String
        ' Unlike most wrappers, a failure here returns the exception message as the result string.
        WriteFile("开始深入层次进行Vip积分兑换!!...", "APP")
        Dim k As New GetWcfDataSet.AccWcfData(System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase & "\Setup.Ini", GetWcfDataSet.AccWcfData.SendMode.LanEnd)
        Try

            Return k.VipSubJfDh(sNo1, sSkj, sSky, sNy, sOnlyid, oPara, oSub)
        Catch ex As Exception
            WriteFile(" 提交兑换数据发生错误!!VipFIll Dream!!" & ex.Message, "APP")
            If Not ex.InnerException Is Nothing Then WriteFile("【Inner】" & vbCrLf & ex.InnerException.Message, "APP")
            Return ex.Message

        Finally
            k.Dispose() : k = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Vip积分兑换数据接口
    ''' </summary>
    ''' <param name="sMode">兑换什么的模式,返回的数据大概是一样的,不同的是,O上面个成功失败笑脸哭脸只有此表示模式不同,其表示是兑换数据,Q 为兑换券
    ''' U表示是兑换余额</param>
    ''' <param name="sNo1"></param>
    ''' <param name="sSkj"></param>
    ''' <param name="sSky"></param>
    ''' <param name="sId">VIP卡ID</param>
    ''' <param name="sPassword">VIP密码</param>
    ''' <param name="nJe">兑换金额,自己算好,算切了 只渡兑换数据</param>
    ''' <param name="sInfo"></param>
    ''' <param name="sGateWay"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function VipJfDh(ByVal sMode As String, ByVal sNo1 As String, ByVal sSkj As String, ByVal sSky As String, ByVal sId As String, ByVal sPassword As String, ByVal nJe As Decimal, ByVal sInfo As String, ByVal sGateWay As String) As Byte()
        WriteFile("开始深入层次进行Vip积分兑换!!...", "APP")
        Dim _IsTestTrue As Boolean = False
        Dim k As New GetWcfDataSet.AccWcfData(System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase & "\Setup.Ini", GetWcfDataSet.AccWcfData.SendMode.LanEnd)
        Try

            Return k.VipJfDh(sMode, sNo1, sSkj, sSky, sId, sPassword, nJe, sInfo)
        Catch ex As Exception
            WriteFile(" 得到兑换数据发生错误!!VipFIll Dream!!" & ex.Message, "APP")
            If Not ex.InnerException Is Nothing Then WriteFile("【Inner】" & vbCrLf & ex.InnerException.Message, "APP")
            ' On failure the result is the system default ANSI bytes of "EV" rather than Nothing.
            Return System.Text.Encoding.Default.GetBytes("EV")

        Finally
            k.Dispose() : k = Nothing
        End Try
    End Function

    Public Function changeVipPassword(ByVal sNo1 As String, ByVal sSkj As String, ByVal sSky As String, ByVal sCardId As String, ByVal sNewPassword As String, ByVal sGateway As String, ByVal sDogId As String, ByVal sInfo() As String) As String
        WriteFile("开始深入层次进行Vip密码更新!!...", "APP")
        Dim _IsTestTrue As Boolean = False
        Dim k As New GetWcfDataSet.AccWcfData(System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase & "\Setup.Ini", GetWcfDataSet.AccWcfData.SendMode.LanEnd)
        Try

            Return k.changeVipPassword(sNo1, sSkj, sSky, sCardId, sNewPassword, "", sDogId, sInfo)
        Catch ex As Exception
            WriteFile(" 充值发生错误!!VipFIll Dream!!" & ex.Message, "APP")
            If Not ex.InnerException Is Nothing Then WriteFile("【Inner】" & vbCrLf & ex.InnerException.Message, "APP")
            ' The VIP password, fill and day-end wrappers rethrow failures as ApplicationException
            ' with the original exception inside.
            Throw New ApplicationException(ex.Message, ex)

        Finally
            k.Dispose() : k = Nothing
        End Try
    End Function

    Public Function VipFillV2(ByVal sMode As String, ByVal sNy As String, ByVal sNo1 As String, ByVal sSkj As String, ByVal sSky As String, ByVal sId As String, ByVal sPassword As String, ByVal nJe As Decimal, ByVal sInfo As String, ByVal sGateWay As String) As String
        WriteFile("开始深入层次进行Vip充值!!...", "APP")
        Dim _IsTestTrue As Boolean = False
        Dim k As New GetWcfDataSet.AccWcfData(System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase & "\Setup.Ini", GetWcfDataSet.AccWcfData.SendMode.LanEnd)
        Try

            Return k.VipFill(sMode, sNo1, sSkj, sSky, sId, sPassword, nJe, sInfo)
        Catch ex As Exception
            WriteFile(" 充值发生错误!!VipFIll Dream!!" & ex.Message, "APP")
            If Not ex.InnerException Is Nothing Then WriteFile("【Inner】" & vbCrLf & ex.InnerException.Message, "APP")
            Throw New ApplicationException(ex.Message, ex)

        Finally
            k.Dispose() : k = Nothing
        End Try
    End Function

    Public Function VipFill(ByVal sMode As String, ByVal sNo1 As String, ByVal sSkj As String, ByVal sSky As String, ByVal sId As String, ByVal sPassword As String, ByVal nJe As Decimal, ByVal sInfo As String, ByVal sGateWay As String) As String
        WriteFile("开始深入层次进行Vip充值!!...", "APP")
        Dim _IsTestTrue As Boolean = False
        Dim k As New GetWcfDataSet.AccWcfData(System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase & "\Setup.Ini", GetWcfDataSet.AccWcfData.SendMode.LanEnd)
        Try

            Return k.VipFill(sMode, sNo1, sSkj, sSky, sId, sPassword, nJe, sInfo)
        Catch ex As Exception
            WriteFile(" 充值发生错误!!VipFIll Dream!!" & ex.Message, "APP")
            If Not ex.InnerException Is Nothing Then WriteFile("【Inner】" & vbCrLf & ex.InnerException.Message, "APP")
            Throw New ApplicationException(ex.Message, ex)

        Finally
            k.Dispose() : k = Nothing
        End Try
    End Function

    Public Function VipJzSub(ByVal sGateWay As String, ByVal sNo1 As String, ByVal sSkj As String, ByVal sSky As String, ByVal sNy As String, ByVal sLsh As String, ByVal sonlyid As String, ByVal oPara() As Byte, ByVal oSub() As Byte) As Byte()
        WriteFile("开始深入层次进行VipJzSub!!...", "APP")
        Dim _IsTestTrue As Boolean = False
        Dim k As New GetWcfDataSet.AccWcfData(System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase & "\Setup.Ini", GetWcfDataSet.AccWcfData.SendMode.LanEnd)
        Try
            Return k.VipJzSub(sNo1, sSkj, sSky, sNy, sLsh, sonlyid, oPara, oSub)
        Catch ex As Exception
            WriteFile("接收更新的数据!!FromDream2" & ex.Message, "APP")
            If Not ex.InnerException Is Nothing Then WriteFile("【Inner】" & vbCrLf & ex.InnerException.Message, "APP")
            Throw New ApplicationException(ex.Message, ex)
        Finally
            k.Dispose() : k = Nothing
        End Try

    End Function
    Public Function GetZVip(ByVal sScanMode As String, ByVal sNo1 As String, ByVal sSkj As String, ByVal sSky As String, ByVal sSeekMode As String, ByVal sSeekId As String, ByVal sGateWay As String) As Byte()
        WriteFile("开始深入层次得到ZVip!!...", "APP")
        Dim _IsTestTrue As Boolean = False
        ' The Z and Q VIP lookups use the helper's default constructor, with no send mode, and
        ' return Nothing on failure.
        Dim k As New GetWcfDataSet.AccWcfData(System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase & "\Setup.Ini")
        Try
            Return k.GetZVip(sScanMode, sNo1, sSkj, sSky, sSeekMode, sSeekId)
        Catch ex As Exception
            WriteFile("接收更新的数据!!FromDream2" & ex.Message, "APP")
            If Not ex.InnerException Is Nothing Then WriteFile("【Inner】" & vbCrLf & ex.InnerException.Message, "APP")
            Return Nothing
        Finally
            k.Dispose() : k = Nothing
        End Try
    End Function

    Public Function GetSeekZVip(ByVal sScanMode As String, ByVal sNo1 As String, ByVal sSkj As String, ByVal sSky As String, ByVal sSeekMode As String, ByVal sSeekId As String, ByVal sGateWay As String) As Byte()
        WriteFile("开始深入层次得到ZVip!!...", "APP")
        Dim _IsTestTrue As Boolean = False
        Dim k As New GetWcfDataSet.AccWcfData(System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase & "\Setup.Ini")
        Try
            Return k.GetSeekZVip(sScanMode, sNo1, sSkj, sSky, sSeekMode, sSeekId)
        Catch ex As Exception
            WriteFile("接收更新的数据!!FromDream2" & ex.Message, "APP")
            If Not ex.InnerException Is Nothing Then WriteFile("【Inner】" & vbCrLf & ex.InnerException.Message, "APP")
            Return Nothing
        Finally
            k.Dispose() : k = Nothing
        End Try
    End Function

    ''' <summary>
    ''' 新VIP增加Q券查询,memo
    ''' </summary>
    ''' <param name="sScanMode"></param>
    ''' <param name="sNo1"></param>
    ''' <param name="sSkj"></param>
    ''' <param name="sSky"></param>
    ''' <param name="sSeekMode"></param>
    ''' <param name="sSeekId"></param>
    ''' <param name="sGateWay"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetSeekQVip(ByVal sScanMode As String, ByVal sNo1 As String, ByVal sSkj As String, ByVal sSky As String, ByVal sSeekMode As String, ByVal sSeekId As String, ByVal sGateWay As String) As Byte()
        WriteFile("开始深入层次得到QVip!!...", "APP")
        Dim _IsTestTrue As Boolean = False
        Dim k As New GetWcfDataSet.AccWcfData(System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase & "\Setup.Ini")
        Try
            Return k.GetSeekQVip(sScanMode, sNo1, sSkj, sSky, sSeekMode, sSeekId)
        Catch ex As Exception
            WriteFile("接收更新的数据!!FromDream2" & ex.Message, "APP")
            If Not ex.InnerException Is Nothing Then WriteFile("【Inner】" & vbCrLf & ex.InnerException.Message, "APP")
            Return Nothing
        Finally
            k.Dispose() : k = Nothing
        End Try
    End Function


    Public Function GetQVip(ByVal sScanMode As String, ByVal sNo1 As String, ByVal sSkj As String, ByVal sSky As String, ByVal sSeekMode As String, ByVal sSeekId As String, ByVal sGateWay As String) As Byte()
        WriteFile("开始深入层次得到QVip!!...", "APP")
        Dim _IsTestTrue As Boolean = False
        Dim k As New GetWcfDataSet.AccWcfData(System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase & "\Setup.Ini")
        Try
            Return k.GetQVip(sScanMode, sNo1, sSkj, sSky, sSeekMode, sSeekId)
        Catch ex As Exception
            WriteFile("接收更新的数据!!FromDream2" & ex.Message, "APP")
            If Not ex.InnerException Is Nothing Then WriteFile("【Inner】" & vbCrLf & ex.InnerException.Message, "APP")
            Return Nothing
        Finally
            k.Dispose() : k = Nothing
        End Try
    End Function

    ''' <summary>
    ''' 是不是修改过
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CheckDatabaseLastChangedTime() As Boolean
        ' Returns True when data must be fetched: in ALL mode, with empty last stamps, for store
        ' "ALL_", or when either change stamp file is missing. Otherwise it compares two stored
        ' stamps with the client's digits-only last-sync stamp.
        CheckDatabaseLastChangedTime = False
        Dim sName As String = "", dName As String = "", sTotalIniFilename As String = "", sScIniName As String = "", SCFilename As String = ""
        Dim sTmpList() As String = Nothing

        Dim sDbChangedPath As String = ""


        Dim dLastNyTime As Long = 0, dDatabaseLastChanged As Long = 0     '长的是记录同步哪天的变动,获得上海时间给与下载执行,短的是 得到数据库更改的时间
        If _Mode = "ALL" Then Return True
        If _LastNy.Trim = "" Or _LastTime.Trim = "" Then Return True
        If UCase(_Sc) = "ALL_" Then Return True '如果是全国同步

        ' The folder comes from [AllMode] DbLastPath, defaulting to D:\LastChange. For store 28 of
        ' type SC, the store file is DbLastPath\28S.Ini and the global file is
        ' DbLastPath\ALLS.ini.
        sDbChangedPath = GetS.RIni(Me.SetupFile, "AllMode", "DbLastPath", "D:\LastChange")        'Me.AllSelects 所有查询语句的集合
        sName = GetIniBz()       '得到文件后缀
        sTmpList = {sDbChangedPath, "\", _Sc, sName, ".Ini"}
        SCFilename = String.Concat(sTmpList)                       '得到当前录入里程的文件 28VipD45.ini 它里面有值为  10  20012-10-10 23:00:00
        dName = GetS.RIni(sDbChangedPath & "\ALL" & sName & ".ini", "ALL", "LastDateTime", "")           '得到Pos总改变时刻 得到上次使用的系统
        sScIniName = GetS.RIni(SCFilename, _Sc, "LastDateTime", "") '得到录入时候

        '检测 需要更新的本地时间
        If dName.Trim = "" Or sScIniName.Trim = "" Then Return True
        '本地时间大于最后更改时间
        If dName >= _LastNyNoFormat & _lastTimeNoFormat Then
            Return True
        End If
        If sScIniName >= _LastNyNoFormat & _lastTimeNoFormat Then
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' 得到文件后缀名
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetIniBz() As String
        ' Maps the store type to a one-letter suffix, ignoring letter case: SC or MD gives S, PSD
        ' or PS gives P, GHS or CS gives C, and anything else gives S.
        Select Case UCase(_Bz)
            Case "SC", "MD" : Return "S"
            Case "PSD", "PS" : Return "P"
            Case "GHS", "CS" : Return "C"
        End Select
        Return "S"

    End Function
#Region "函数区"

    ''' <summary>
    ''' Decompresses the gzip bytes in 4097-byte chunks, because the VB array bound is inclusive. It
    ''' then deserialises with DataSetBinder. Any failure, including Nothing input, is logged and
    ''' returns Nothing, which AcceptXs checks for.
    ''' </summary>
    Public Function UnZipSDataSet(ByVal Gzd As Byte()) As DataSet '
        Dim m As System.IO.MemoryStream
        Dim b As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        Dim Tab As DataSet = Nothing
        Dim EveryBuf(4096) As Byte
        Dim bytRead As Integer = -1
        Try
            Dim m_zipstream As New System.IO.MemoryStream

            m_zipstream.Write(Gzd, 0, Gzd.Length)
            m_zipstream.Position = 0

            Dim ZipThem As New System.IO.Compression.GZipStream(m_zipstream, System.IO.Compression.CompressionMode.Decompress, True)
            Dim str As New System.IO.MemoryStream

            bytRead = ZipThem.Read(EveryBuf, 0, EveryBuf.Length)
            While bytRead > 0
                str.Write(EveryBuf, 0, bytRead)
                bytRead = ZipThem.Read(EveryBuf, 0, EveryBuf.Length)
            End While

            ZipThem.Close()
            Dim arrb As Byte() = str.ToArray
            str.Close()
            m_zipstream.Close()
            m = New System.IO.MemoryStream(arrb)

            b = New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
            b.Binder = New DataSetBinder
            Dim mSet1 As Object
            mSet1 = b.Deserialize(m)
            Tab = CType(mSet1, DataSet)
            Return Tab
        Catch ex As Exception
            WriteFile("UnZipSDataSet:" & ex.Message, "APP")
            Return Nothing
        Finally

        End Try
    End Function

    ''' <summary>
    ''' 客户端传来的只能是 DataSet：流中只绑定 DataSet 序列化所带的类型，其余类型一概拒绝
    ''' </summary>
    Private Class DataSetBinder
        Inherits System.Runtime.Serialization.SerializationBinder
        ''' <summary>
        ''' Types are matched by full name only and the assembly name is ignored. Any other type
        ''' name raises SerializationException, which UnZipSDataSet turns into Nothing.
        ''' </summary>
        Private Shared ReadOnly _Types As Type() = {GetType(DataSet), GetType(SerializationFormat), GetType(SchemaSerializationMode), GetType(PropertyCollection), _
            GetType(Version), GetType(ArrayList), GetType(BitArray), GetType(Hashtable)}
        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
            For Each t As Type In _Types
                If t.FullName = typeName Then Return t
            Next
            Throw New System.Runtime.Serialization.SerializationException("UnZipSDataSet: " & typeName)
        End Function
    End Class

    Public Function GetZipSDataSet(ByVal dSet As DataSet) As Byte()
        Return DsClass.ZipDataSet(dSet)
    End Function
    ''' <summary>
    ''' Runs the query batch against the Access file in the Data folder, logging errors and
    ''' returning Nothing.
    ''' </summary>
    Private Function AccGetDataSet(ByVal sSql As String, ByVal sTableNames As String()) As DataSet
        Dim acc As New AccessShared.AccessShared
        Try
            acc.Path = Me._DataPath
            acc.DbName = _DataName
            Return acc.GetDataSet(sSql, sTableNames)
        Catch ex As Exception
            WriteFile("AccGetDataSet:" & ex.Message, "APP")
            If Not ex.InnerException Is Nothing Then WriteFile("AccGetDataSet:" & ex.InnerException.Message, "APP")
            Return Nothing
        Finally
            acc = Nothing
        End Try
    End Function

    Public Function GetStruAndIndex(ByVal sStru_Or_Index As String) As DataSet
        ' Refreshes the table list first, then reads structures and indexes from SQL in LANEND
        ' mode and from the Access file otherwise.
        GetAllTables()
        If UCase(Me.WcfMode) = "LANEND" Then
            Return Acctools.GetTableStrusAndIndexs(AllTableNames, sStru_Or_Index)
        Else
            Return Me.GetTableStru_Index_FromAccess(AllTableNames)

        End If

    End Function

    ''' <summary>
    ''' Collects index and structure rows for every listed table into two tables and adds each only
    ''' when it has rows, so the returned set may contain zero, one or two tables.
    ''' </summary>
    Private Function GetTableStru_Index_FromAccess(ByVal sTableNames As String) As DataSet
        Dim dRtn As New DataSet
        Dim acc As New AccessShared.AccessShared '得到本地access表
        acc.Path = Me._DataPath
        acc.DbName = _DataName
        dRtn.DataSetName = "STRU_AND_INDEX"
        Dim mIndexTable As DataTable = acc.CreateIndexTableLikeSql
        Dim mStruTable As DataTable = acc.CreateStruTableLikeSql

        For Each sTable As String In sTableNames.Split(",")
            acc.MakeIndexLikeSql(sTable, mIndexTable)
            acc.MakeStruTableLikeSql(sTable, mStruTable)
        Next
        If mIndexTable.Rows.Count > 0 Then dRtn.Tables.Add(mIndexTable)
        If mStruTable.Rows.Count > 0 Then dRtn.Tables.Add(mStruTable)
        acc = Nothing
        Return dRtn
    End Function

    Private Function ReplPara(ByVal sString As String) As String
        Dim iRunPart As Short = -2, iDelPart As Short = -2
        Dim sRtn As String = sString
        Dim sMode As String = "", sLnyT As String = LastNy, sPart As String = "", sDelTime As String = "", sChgTime As String = "", sChgKeyPart As String = ""
        ' Days (default -2) and Chgs (default -2) are offsets from _SelectDate. For example,
        ' select day D gives Ny>='D-2' for <@DelPart> and Ny from D-2 to D for <@Chgpart>.
        iDelPart = Val(GetS.RIni(Me.SetupFile, "DelSync", "Days", "-2"))
        iRunPart = Val(GetS.RIni(Me.SetupFile, "DelSync", "Chgs", "-2"))

        sRtn = Acctools.ReplaceExp(sRtn, "@No1", Me.Sc)
        sRtn = Acctools.ReplaceExp(sRtn, "@Bz", Me.Bz)

        If UCase(Me.Mode) = "ALL" Or Me.Mode.Trim = "" Then
            sLnyT = ""
        End If

        If sLnyT.Trim = "" Then
            ' In the full case <@Part> becomes "1=1", so that filter matches every row.
            sRtn = Acctools.ReplaceExp(sRtn, "<@Part>", "1=1")
            sDelTime = Format(Me._SelectDate.AddDays(iDelPart), "yyyy-MM-dd")
            sPart = "Ny>='" & sDelTime & "'" : sChgTime = Format(Me._SelectDate.AddDays(iRunPart), "yyyy-MM-dd")

            sChgKeyPart = "Ny>='" & sChgTime & "' And Ny<='" & Format(Me._SelectDate, "yyyy-MM-dd") & "'"

            sRtn = Acctools.ReplaceExp(sRtn, "<@DelPart>", sPart)
            sRtn = Acctools.ReplaceExp(sRtn, "<@Chgpart>", sChgKeyPart)
        Else
            ' In the incremental case the filters compare concatenated date and time columns with
            ' LastNy & LastTime as strings. The change columns are used for <@Part> and Ny+cTime
            ' for the other two.
            sMode = " ChgDate+ChgTime>='" & LastNy & LastTime & "'"
            sPart = "Ny+cTime>='" & LastNy & LastTime & "'"
            sChgKeyPart = "Ny+cTime>='" & LastNy & LastTime & "'"
            sRtn = Acctools.ReplaceExp(sRtn, "<@Part>", sMode)
            sRtn = Acctools.ReplaceExp(sRtn, "<@DelPart>", sPart)
            sRtn = Acctools.ReplaceExp(sRtn, "<@ChgPart>", sChgKeyPart)
        End If
        Return sRtn
    End Function
    ''' <summary>
    ''' Runs the batch on DbHelper's default connection. Errors are logged and give Nothing, which
    ''' the GetClientData methods check for before using the result.
    ''' </summary>
    Private Function GetDataSet(ByVal sSql As String, ByVal sTableNames As String()) As DataSet
        Dim dHelper As DbHelper = New DbHelper
        Try
            Return dHelper.GetDataSet(sSql, sTableNames)
        Catch ex As Exception

            WriteFile("GetDataSet:" & ex.Message, "APP")
            If Not ex.InnerException Is Nothing Then WriteFile("GetDataSet:" & ex.InnerException.Message, "APP")
            Return Nothing
        Finally
            dHelper = Nothing
        End Try
    End Function
#End Region

    Public ReadOnly Property CanGetData() As Boolean
        Get
            Return _CanGetData

        End Get
    End Property

    Public Property Local_POD_md5() As String
        Get
            Return _Local_POD_md5
        End Get
        Set(ByVal value As String)
            _Local_POD_md5 = value
        End Set
    End Property

    Public Property DogId() As String
        Get
            Return _DOGiD
        End Get
        Set(ByVal value As String)
            _DOGiD = value
        End Set
    End Property

    Public Property GateWay() As String
        Get
            Return _GateWay
        End Get
        Set(ByVal value As String)
            _GateWay = value
        End Set
    End Property

    Public Property WcfMode() As String
        Get
            Return _WcfMode
        End Get
        Set(ByVal value As String)
            _WcfMode = value
        End Set
    End Property

#Region "输入参数"

    Public ReadOnly Property SelectDate() As DateTime
        Get
            Return _SelectDate
        End Get
    End Property

    Public ReadOnly Property ForceGetData() As Boolean
        Get
            Return _ForceGetData
        End Get
    End Property
#End Region

    Public ReadOnly Property PartTimeSetup() As String
        Get
            ' Creates the PartTime folder if needed and names the file after the store code, so Sc
            ' must be set first.
            If Not System.IO.Directory.Exists(_PartTimePath) Then System.IO.Directory.CreateDirectory(_PartTimePath)
            Return _PartTimePath & Sc & "_PartSetup.Ini"
        End Get
    End Property
    Public ReadOnly Property SetupFile() As String
        Get
            If Not System.IO.Directory.Exists(_Path) Then System.IO.Directory.CreateDirectory(_Path)
            ' A store-specific <Sc>_ParaSetup.Ini in the Setup folder overrides the shared
            ' ParaSetup.Ini.
            If System.IO.File.Exists(_Path & Sc & "_ParaSetup.Ini") Then
                Return _Path & Sc & "_ParaSetup.Ini"
            Else
                Return _Path & "ParaSetup.Ini"
            End If
        End Get
    End Property


    Public ReadOnly Property server_Pod_RarFile() As String
        Get
            ' Returns "" when the Server_Pod folder or its config.ini is missing, when the store
            ' is in [no_updatre] MDZ (spelled exactly so, and checked with CheckScInList), or when
            ' the chosen file does not exist.
            If Not My.Computer.FileSystem.DirectoryExists(_Path & "Server_Pod") Then Return ""
            Dim sIniFile As String = Me._Path & "Server_Pod\config.ini"
            If Not My.Computer.FileSystem.FileExists(sIniFile) Then Return "" '如果没有配置,我们只传递通用文件
            Dim iProFile As String = ""
            Dim mRarFile As String = ""
            iProFile = GetS.RIni(sIniFile, "no_updatre", "MDZ", "")  '读取不需要更新的机群,如果我们设置这说明这个机群不需要更新 monoso=1  逗号分隔
            If CheckScInList(iProFile, Sc) Then '用我们自己开发的零时代码,支持-表示范围,多参数可以选手数
                WriteFile("门店【" & Sc & "】在No_Update中->" & iProFile, "APP")
                Return ""      '如果门店在不需要更新的机群中,则不需要然后退出
            End If


            ' [private] keyed by store code picks a subfolder under "私有" (private). With no entry,
            ' the shared package under "通用" (common) is used.
            iProFile = GetS.RIni(sIniFile, "private", Sc, "")  '私有文件根据门店找对应关系
            mRarFile = _Path & "Server_Pod\私有\" & iProFile & "\Server_POD.rar"
            If iProFile.Trim <> "" Then
                mRarFile = _Path & "Server_Pod\私有\" & iProFile & "\Server_POD.rar"
                WriteFile("私有:【" & iProFile & "】" & mRarFile, "APP")
            Else
                mRarFile = _Path & "Server_Pod\通用\Server_POD.rar"
                WriteFile("通用:" & mRarFile, "APP")
            End If
            If Not My.Computer.FileSystem.FileExists(mRarFile) Then Return ""
            Return mRarFile
        End Get
    End Property


    Public ReadOnly Property StruSetupFile() As String
        Get
            If Not System.IO.Directory.Exists(_Path) Then System.IO.Directory.CreateDirectory(_Path)
            ' A store-specific <Sc>_StruSetup.Ini overrides the shared StruSetup.Ini.
            If System.IO.File.Exists(_Path & Sc & "_StruSetup.Ini") Then
                Return _Path & Sc & "_StruSetup.Ini"
            Else
                Return _Path & "StruSetup.Ini"
            End If
        End Get
    End Property

#Region "数据库文件目录"

#End Region

    Public Property Wcfid() As String
        Get
            Return _WcfId
        End Get
        Set(ByVal value As String)
            _WcfId = value

        End Set
    End Property

    Public Property WcfName() As String
        Get
            Return _WcfName
        End Get
        Set(ByVal value As String)
            _WcfName = value
        End Set
    End Property

    Public Property Bz() As String
        Get
            Return _Bz
        End Get
        Set(ByVal value As String)
            _Bz = value
        End Set
    End Property

    Public Property Sc() As String
        Get
            Return _Sc
        End Get
        Set(ByVal value As String)
            _Sc = value
        End Set
    End Property

    Public Property Skj() As String
        Get
            Return _Skj
        End Get
        Set(ByVal value As String)
            _Skj = value
        End Set
    End Property

    Public Property Mode() As String
        Get
            Return _Mode
        End Get
        Set(ByVal value As String)
            _Mode = value
        End Set
    End Property

    Public Property LastNy() As String
        Get
            Return _LastNy
        End Get
        Set(ByVal value As String)
            ' Setting the day also refreshes its dash-free copy, which
            ' CheckDatabaseLastChangedTime compares with the change stamps.
            _LastNy = value
            _LastNyNoFormat = Acctools.ReplaceExp(value, "-", "")
        End Set
    End Property

    Public Property LastTime() As String
        Get
            Return _LastTime
        End Get
        Set(ByVal value As String)
            ' Setting the time also refreshes its colon-free copy. For example, "09:30:00" is
            ' stored alongside "093000".
            _LastTime = value
            _lastTimeNoFormat = Acctools.ReplaceExp(value, ":", "")
        End Set
    End Property

    Public Property ParaVer() As String
        Get
            Return _ParaVer
        End Get
        Set(ByVal value As String)
            _ParaVer = value
        End Set
    End Property

    Public Property StructureVer() As String
        Get
            Return _StructureVer
        End Get
        Set(ByVal value As String)
            _StructureVer = value
        End Set
    End Property

#Region "核心输出属性"
    ''' <summary>
    ''' These read-only flags report the decisions made by GetisNewVer and ChangeMode for the
    ''' current request.
    ''' </summary>
    Public ReadOnly Property StruIsNewVer() As Boolean
        Get
            Return _StruIsNewVer
        End Get
    End Property


    Public ReadOnly Property ParaIsNewVer() As Boolean
        Get
            Return _ParaIsNewVer
        End Get
    End Property

    Public ReadOnly Property Server_POD_isNewVer() As Boolean
        Get
            Return _Server_POD_isNewVer
        End Get
    End Property

    Public ReadOnly Property Server_POD_Config_isNewVer() As Boolean
        Get
            Return _Server_POD_Config_isNewVer
        End Get
    End Property

#End Region

End Class
