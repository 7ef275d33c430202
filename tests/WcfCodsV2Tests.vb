''' <summary>
''' GetDataParaInfo as the store's service calls it for a till, on INI files and rows the tests make
''' where the service looks for them (Setup\, Data/Cods.db); paths are joined as the service joins them.
''' </summary>
Public Class WcfCodsV2Tests
    Implements IDisposable

    ''' <summary>
    ''' The paths are joined with a trailing backslash, as the service joins them, rather than with
    ''' Path.Combine.
    ''' </summary>
    Private ReadOnly sBase As String = AppDomain.CurrentDomain.SetupInformation.ApplicationBase
    Private ReadOnly sSetup As String = sBase & "Setup\"
    ''' <summary>
    ''' This is taken once per test instance, so a test that runs across midnight would compare
    ''' against the earlier day.
    ''' </summary>
    Private ReadOnly sToday As String = Format(Date.Now, "yyyy-MM-dd")

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts from fresh Setup INI files,
    ''' emptied tables and the same two cards. PartTime\ is removed too, so nothing left there by an
    ''' earlier run carries over.
    ''' </summary>
    Public Sub New()
        For Each sDir In {sSetup, sBase & "PartTime\"}
            If Directory.Exists(sDir) Then Directory.Delete(sDir, True)
        Next
        Directory.CreateDirectory(sSetup)
        ' The version 2026-12-01 matches the service's default versions. Stable0 names the card
        ' query that sync returns as D_card, with <@Part> left for the service to fill. The
        ' XsSyncWhere template produces the delete text the sales tests expect. AllTime 172800
        ' seconds is 48 hours, so a last sync three days ago is past it and one at midnight today
        ' is not.
        WriteIni("ParaSetup.Ini", "[Ver]", "Ver=2026-12-01", "[SC_DB]", "Tables=card", "Stable0=Sql=select id,syje,chgdate,chgtime from card where <@Part>;Name=card",
                 "[SC_ACC]", "Tables=card", "[XsSyncWhere]", "Xs=Cols=sc,ny,onlyid;Where=sc='@sc' and ny='@ny' and onlyid='@onlyid'", "[AllMode]", "AllTime=172800")
        WriteIni("StruSetup.Ini", "[Ver]", "Ver=2026-12-01", "[Stru]", "State=正常", "ChangeMode=全部")
        ' These are the tables the tests write to; each is emptied so row counts start at zero.
        Sql("delete from card; delete from Xs; delete from xsSkjEnd; delete from skyworktime; delete from Bccard")
        ' C1 last changed on 2026-12-01 and C2 today, so a sync since yesterday gives only C2.
        ' C1's password 111, balance 100 and points 500 are the starting values for the VIP tests.
        AddCard("C1", "111", 100D, 500D, "2026-12-01", "08:00:00")
        AddCard("C2", "222", 0D, 10D, sToday, "00:00:01")
    End Sub

    ''' <summary>
    ''' Only Setup\ is removed here. PartTime\ and the copied Data\AccData.Mdb stay until the next
    ''' constructor or run.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If Directory.Exists(sSetup) Then Directory.Delete(sSetup, True)
    End Sub

    ''' <summary>
    ''' Each call replaces the whole file, so a test that rewrites an INI drops every key it does
    ''' not list again. It also serves to write plain non-INI files such as the rar placeholders.
    ''' </summary>
    Private Sub WriteIni(ByVal sName As String, ByVal ParamArray sLines() As String)
        Directory.CreateDirectory(Path.GetDirectoryName(sSetup & sName))
        File.WriteAllLines(sSetup & sName, sLines, System.Text.Encoding.Default)
    End Sub

    ''' <summary>runs sSql on the store database with values @p0, @p1, ...; gives the first value of the first row</summary>
    Private Shared Function Sql(ByVal sSql As String, ByVal ParamArray oValues() As Object) As Object
        ' Each call opens its own connection. Values are bound by position as @p0, @p1 and so on,
        ' and ExecuteScalar gives the first column of the first row, or Nothing when there is
        ' none. Counts come back as Long, hence the 2L comparisons.
        Using myDb As New Mydb
            myDb.OpenDBConnection()
            Using cCommand As DbCommand = myDb.Connection.CreateCommand
                cCommand.CommandText = sSql
                For i As Integer = 0 To oValues.Length - 1
                    Dim pValue As DbParameter = cCommand.CreateParameter
                    pValue.ParameterName = "@p" & i : pValue.Value = oValues(i)
                    cCommand.Parameters.Add(pValue)
                Next
                Return cCommand.ExecuteScalar()
            End Using
        End Using
    End Function

    Private Shared Sub AddCard(ByVal sId As String, ByVal sKl As String, ByVal nSyje As Decimal, ByVal nLjjf As Decimal, ByVal sDate As String, ByVal sTime As String)
        Sql("insert into card (no1, id, mc, kl, syje, ljjf, chgdate, chgtime) values ('0001', @p0, '会员', @p1, @p2, @p3, @p4, @p5)", sId, sKl, nSyje, nLjjf, sDate, sTime)
    End Sub

    ''' <summary>a till's service, its versions current unless given</summary>
    Private Shared Function Service(Optional ByVal sStructureVer As String = "2026-12-01", Optional ByVal sParaVer As String = "2026-12-01",
                                    Optional ByVal sLastNy As String = "", Optional ByVal sLastTime As String = "") As GetDataParaInfo
        ' The versions equal the INI Ver unless given, so nothing counts as new by default. The
        ' till is store 0001, register 01, on LANEND in AUTO mode.
        Dim oService As New GetDataParaInfo With {.Sc = "0001", .Skj = "01", .Bz = "SC", .WcfMode = "LANEND", .Mode = "AUTO",
                                                  .LastNy = sLastNy, .LastTime = sLastTime, .ParaVer = sParaVer, .StructureVer = sStructureVer}
        ' The comma-separated text fills Wcfid and WcfName; a third part, when present, fills
        ' DogId.
        oService.MakeWcfInfo("WCF0001,WCF0001店")
        Return oService
    End Function

    ''' <summary>
    ''' Every row shares sc 0001 and ny 2026-12-14, so the reply's delete text differs only by
    ''' onlyid. The apostrophe in mc checks that quoting holds all the way into the database.
    ''' </summary>
    Private Shared Function Sales(ByVal ParamArray sOnlyIds() As String) As DataSet
        Dim dSet As New DataSet, dXs As New DataTable("Xs")
        For Each sCol In {"sc", "ny", "jqh", "sky", "spno", "spgg", "mc", "longmc", "cd", "dw", "ctime", "yyy", "onlyid", "chgdate", "chgtime", "chgmode"}
            dXs.Columns.Add(sCol, GetType(String))
        Next
        ' dssl and xsje are Decimal so their values arrive as numbers, not text.
        dXs.Columns.Add("dssl", GetType(Decimal)) : dXs.Columns.Add("xsje", GetType(Decimal))
        For Each sOnlyId In sOnlyIds
            dXs.Rows.Add("0001", "2026-12-14", "01", "S01", "6901", "500ml", "O'Neil水", "矿泉水", "", "瓶", "09:00:00", "", sOnlyId, "2026-12-14", "09:00:00", "N", 2D, 3.5D)
        Next
        dSet.Tables.Add(dXs)
        Return dSet
    End Function

    <Fact>
    Public Sub The_Tills_Identity_And_Store_Lists()
        Dim oService As GetDataParaInfo = Service()
        Assert.Equal("WCF0001|WCF0001店|", oService.Wcfid & "|" & oService.WcfName & "|" & oService.DogId)
        oService.MakeWcfInfo("KCApp,kcowner,DOG9")
        Assert.Equal("KCApp|kcowner|DOG9", oService.Wcfid & "|" & oService.WcfName & "|" & oService.DogId)
        ' "all" matches any store and an empty list matches none.
        Assert.True(oService.CheckScInList("all", "7"))
        Assert.False(oService.CheckScInList("", "7"))
        ' 0007 matches 7, so store numbers are compared without their leading zeros.
        Assert.True(oService.CheckScInList("3,7,9", "0007"))
        Assert.False(oService.CheckScInList("3,9", "7"))
        ' A range such as 1-5 includes both ends: 4 is inside, 6 is outside, and 8 is listed on
        ' its own.
        Assert.True(oService.CheckScInList("1-5,8", "4"))
        Assert.True(oService.CheckScInList("1-5,8", "8"))
        Assert.False(oService.CheckScInList("1-5,8", "6"))
    End Sub

    <Fact>
    Public Sub Version_Checks_Set_What_The_Till_Gets()
        ' A structure version of GETNODATA marks the structure as new but withholds data.
        Dim oService As GetDataParaInfo = Service("GETNODATA")
        oService.GetisNewVer()
        Assert.Equal("False|True|False", oService.CanGetData & "|" & oService.StruIsNewVer & "|" & oService.ParaIsNewVer)
        oService = Service("GETANDDATA", "GETNODATA")
        oService.GetisNewVer()
        Assert.Equal("False|True|True", oService.CanGetData & "|" & oService.StruIsNewVer & "|" & oService.ParaIsNewVer)
        ' Empty versions switch the mode to ALL with forced data, and mark both structure and
        ' settings as new.
        oService = Service("", "")
        oService.GetisNewVer()
        Assert.Equal("ALL|True|True|True", oService.Mode & "|" & oService.ForceGetData & "|" & oService.StruIsNewVer & "|" & oService.ParaIsNewVer)
        ' Versions later than the INI's 2026-12-01 count as current, so the mode stays AUTO and
        ' data may be sent.
        oService = Service("2026-12-02", "2026-12-02")
        oService.GetisNewVer()
        Assert.Equal("AUTO|False|False|True", oService.Mode & "|" & oService.StruIsNewVer & "|" & oService.ParaIsNewVer & "|" & oService.CanGetData)
        oService = Service("2026-11-30", "2026-11-30")
        oService.GetisNewVer()
        Assert.Equal("ALL|True|True|True", oService.Mode & "|" & oService.ForceGetData & "|" & oService.StruIsNewVer & "|" & oService.ParaIsNewVer)
        ' ChangeMode 部分 with an older structure gives PART instead of ALL and withholds data. The
        ' rewritten file also drops the State line.
        WriteIni("StruSetup.Ini", "[Ver]", "Ver=2026-12-01", "[Stru]", "ChangeMode=部分")
        oService = Service("2026-11-30")
        oService.GetisNewVer()
        Assert.Equal("PART|False|True", oService.Mode & "|" & oService.CanGetData & "|" & oService.StruIsNewVer)
    End Sub

    <Fact>
    Public Sub Structure_State_And_Local_Card_Use_Follow_The_Ini_Files()
        Dim oService As GetDataParaInfo = Service()
        ' The INI sets no 更新方式, which gives 结构,索引. State 正常 is neither updating nor ready to
        ' update.
        Assert.Equal("False|False|结构,索引", oService.StruIsUpdating & "|" & oService.checkCanUpdateStru & "|" & oService.getStruUpdateMode)
        ' The same service object sees each rewrite, so these answers are read from the INI on
        ' every call rather than held from GetisNewVer.
        WriteIni("StruSetup.Ini", "[Stru]", "State=升级中", "更新方式=结构")
        Assert.Equal("True|False|结构", oService.StruIsUpdating & "|" & oService.checkCanUpdateStru & "|" & oService.getStruUpdateMode)
        ' A 更新方式 holding only a space gives the same default as no key at all.
        WriteIni("StruSetup.Ini", "[Stru]", "State=升级结构", "更新方式= ")
        Assert.Equal("False|True|结构,索引", oService.StruIsUpdating & "|" & oService.checkCanUpdateStru & "|" & oService.getStruUpdateMode)

        Assert.True(oService.CheckAccCanUse())
        ' On LANEND the local card data is usable. In Local mode it becomes usable only once
        ' Setup\Ts.Ini holds [Last] Mode=ok.
        oService.WcfMode = "Local"
        Assert.False(oService.CheckAccCanUse())
        WriteIni("Ts.Ini", "[Last]", "Mode=ok")
        Assert.True(oService.CheckAccCanUse())
    End Sub

    <Fact>
    Public Sub Update_Tables_Carry_The_Settings_And_The_Server_Pod()
        Dim oService As GetDataParaInfo = Service("", "")
        oService.GetisNewVer()
        Dim dSet As New DataSet
        ' The sets go into a DataSet named UPDATE, one table per INI, with one row per entry
        ' giving section (id), key and value.
        oService.MakeStru_ParaTable(dSet, oService.Sc)
        Assert.Equal("UPDATE", dSet.DataSetName)
        Assert.Contains(dSet.Tables("P_StruSetup").Rows.Cast(Of DataRow), Function(r) r("id").ToString = "Stru" AndAlso r("key").ToString = "ChangeMode" AndAlso r("value").ToString = "全部")
        Assert.Contains(dSet.Tables("P_ParaSetup").Rows.Cast(Of DataRow), Function(r) r("id").ToString = "SC_DB" AndAlso r("key").ToString = "Tables" AndAlso r("value").ToString = "card")

        ' Config Ver 2 is newer than the till's 1. The range 7-9 under no_updatre shuts out stores
        ' 7 to 9. The private section sends store 0002 to folder 店2.
        WriteIni("Server_Pod/config.ini", "[Ver]", "Ver=2", "[no_updatre]", "MDZ=7-9", "[private]", "0002=店2")
        ' The rar files hold only a word of text; the test compares bytes, not archive contents.
        WriteIni("Server_Pod/通用/Server_POD.rar", "通用")
        WriteIni("Server_Pod/私有/店2/Server_POD.rar", "私有")
        oService.local_POD_Config_Ver = "1"
        oService.GetisNewVer()
        Assert.True(oService.Server_POD_Config_isNewVer)
        dSet = New DataSet
        oService.Make_Server_POD_Config_Table(dSet, oService.Sc)
        oService.Make_Server_POD_Table(dSet, oService.Sc)
        Assert.Equal("2", dSet.Tables("Server_Pod_Config").Rows(0)("value"))
        ' Store 0001 is not in the private section, so it gets the common file's bytes.
        Assert.Equal(File.ReadAllBytes(sSetup & "Server_Pod/通用/Server_POD.rar"), dSet.Tables("Server_POD").Rows(0)("file_byte"))
        ' Building the table also writes ok.ini beside the rar, holding new_Md5 equal to the
        ' file's MD5.
        Assert.Equal(DsClass.getMd5FromFile(sSetup & "Server_Pod/通用/Server_POD.rar"), GetS.RIni(sSetup & "Server_Pod/通用/ok.ini", "Info", "new_Md5", ""))

        oService.Sc = "0002"
        Assert.EndsWith("店2\Server_POD.rar", oService.server_Pod_RarFile)
        ' 0008 falls in 7-9, so no POD update is offered even though the config is newer.
        oService.Sc = "0008"
        oService.GetisNewVer()
        Assert.False(oService.Server_POD_isNewVer)
        ' With the local config version equal to the server's 2, the config is no longer new.
        oService.Sc = "0001" : oService.local_POD_Config_Ver = "2"
        oService.GetisNewVer()
        Assert.False(oService.Server_POD_Config_isNewVer)
    End Sub

    <Fact>
    Public Sub The_Mode_Turns_To_All_When_AllTime_Has_Passed_Or_At_A_Part_Time()
        ' Three days since the last sync is more than AllTime's 48 hours, so ChangeMode moves to
        ' ALL and marks structure and settings as new.
        Dim oService As GetDataParaInfo = Service(sLastNy:=Format(Date.Now.AddDays(-3), "yyyy-MM-dd"), sLastTime:="10:00:00")
        oService.GetisNewVer()
        oService.ChangeMode()
        Assert.Equal("ALL|True|True", oService.Mode & "|" & oService.StruIsNewVer & "|" & oService.ParaIsNewVer)
        oService = Service(sLastNy:=sToday, sLastTime:="00:00:00")
        oService.GetisNewVer()
        oService.ChangeMode()
        Assert.Equal("AUTO|False", oService.Mode & "|" & oService.StruIsNewVer)
        ' With no last sync at all, ChangeMode gives ALL even without GetisNewVer.
        oService = Service(sLastNy:="", sLastTime:="")
        oService.ChangeMode()
        Assert.Equal("ALL", oService.Mode)

        ' The rewrite leaves only a part time of 00:00:00 and drops AllTime.
        WriteIni("ParaSetup.Ini", "[AllMode]", "ScAllTimePart=00:00:00")
        oService = Service(sLastNy:=sToday, sLastTime:="00:00:00")
        oService.ChangeMode()
        Assert.Equal("ALL", oService.Mode)
        ' A new service with the same inputs now gets AUTO. The switch at the part time therefore
        ' happens once, and what records it is kept outside the service object.
        oService = Service(sLastNy:=sToday, sLastTime:="00:00:00")
        oService.ChangeMode()
        Assert.Equal("AUTO", oService.Mode)
    End Sub

    <Fact>
    Public Sub Sync_Data_Gives_All_Cards_Or_Those_Changed_Since_The_Last_Sync()
        ' The empty structure version makes this a full sync. The reply's DataSetName starts with
        ' SelectDate written with + and _ separators, then ALL, and the card query's rows arrive
        ' as D_card.
        Dim oService As GetDataParaInfo = Service("")
        oService.InitData()
        Dim bData As Byte() = Nothing
        oService.GetClientData(New DataSet, bData)
        Dim dSet As DataSet = oService.UnZipSDataSet(bData)
        Assert.StartsWith(Format(oService.SelectDate, "yyyy+MM+dd_HH+mm+ss_") & "ALL", dSet.DataSetName)
        Assert.Equal({"C1", "C2"}, dSet.Tables("D_card").Rows.Cast(Of DataRow).Select(Function(r) r("id").ToString).OrderBy(Function(s) s))

        ' Since yesterday at midnight only C2 has changed, because C1's chgdate is 2026-12-01.
        oService = Service(sLastNy:=Format(Date.Now.AddDays(-1), "yyyy-MM-dd"), sLastTime:="00:00:00")
        oService.InitData()
        oService.GetClientData(New DataSet, bData)
        Assert.Equal("C2", oService.UnZipSDataSet(bData).Tables("D_card").Rows.Cast(Of DataRow).Single()("id"))

        dSet = New DataSet
        bData = Nothing
        ' The V2 call fills the given DataSet directly and leaves the byte array Nothing.
        oService.GetClientData_V2(dSet, bData)
        Assert.Equal("C2", dSet.Tables("D_card").Rows.Cast(Of DataRow).Single()("id"))
        Assert.Null(bData)

        ' A last sync dated tomorrow leaves no changed cards, and the reply is plain text starting
        ' N_ instead of a zipped DataSet.
        oService = Service(sLastNy:=Format(Date.Now.AddDays(1), "yyyy-MM-dd"), sLastTime:="00:00:00")
        oService.InitData()
        oService.GetClientData(New DataSet, bData)
        Assert.StartsWith("N_", System.Text.Encoding.Default.GetString(bData))
    End Sub

    <Fact>
    Public Sub Uploaded_Sales_Land_Once_And_The_Reply_Lists_Each()
        Dim oService As GetDataParaInfo = Service()
        ' Sending the same two rows twice still leaves two rows in Xs, so a repeat upload replaces
        ' rather than duplicates. Each upload's reply lists one delete per row, built from
        ' XsSyncWhere with sc, ny and onlyid filled in.
        For iUpload As Integer = 1 To 2
            Dim dReply As DataSet = oService.UnZipSDataSet(oService.AcceptXs(oService.GetZipSDataSet(Sales("X1", "X2")), "0001", "01", "DOG1"))
            Assert.Equal({"delete from Xs  Where sc='0001' and ny='2026-12-14' and onlyid='X1'", "delete from Xs  Where sc='0001' and ny='2026-12-14' and onlyid='X2'"},
                         dReply.Tables("ReturnTab").Rows.Cast(Of DataRow).Select(Function(r) r("RunSql").ToString))
            Assert.Equal(2L, Sql("select count(*) from Xs"))
        Next
        Assert.Equal("O'Neil水", Sql("select mc from Xs where onlyid = 'X1'"))
        Assert.Equal(3.5D, CDec(Sql("select xsje from Xs where onlyid = 'X2'")))

        Dim dLong As DataSet = Sales("X3")
        ' 26 wide characters are stored as 23.
        dLong.Tables(0).Rows(0)("longmc") = New String("长"c, 26)
        oService.AcceptXs(oService.GetZipSDataSet(dLong), "0001", "01", "DOG1")
        Assert.Equal(New String("长"c, 23), Sql("select longmc from Xs where onlyid = 'X3'"))

        Dim dOther As DataSet = Sales("X4")
        dOther.Tables(0).TableName = "XsFk"
        ' A table named other than Xs is not taken, and the reply is Nothing.
        Assert.Null(oService.AcceptXs(oService.GetZipSDataSet(dOther), "0001", "01", "DOG1"))
    End Sub

    <Fact>
    Public Sub Day_End_Cashier_Change_And_BC_Card_Rows_Land_In_Their_Own_Tables()
        Dim oService As GetDataParaInfo = Service()
        ' K'1 carries an apostrophe; the reply's delete text doubles it to K''1.
        Dim dSet As DataSet = Sales("J1", "K'1", "B1", "B2")
        Dim dRows As DataRowCollection = dSet.Tables(0).Rows
        ' The spno marker sends each row elsewhere instead of Xs: JZBZ to xsSkjEnd, CHG_SKY to
        ' skyworktime and BCCARD to Bccard. Xs therefore ends with no rows.
        dRows(0)("spno") = "JZBZ" : dRows(1)("spno") = "CHG_SKY" : dRows(2)("spno") = "BCCARD" : dRows(3)("spno") = "BCCARD"
        ' B1's cd BC9 becomes the Bccard id. B2, whose spgg is VIP充值, gets no line in the reply.
        dRows(2)("cd") = "BC9" : dRows(3)("spgg") = "VIP充值"
        For iUpload As Integer = 1 To 2
            Dim dReply As DataSet = oService.UnZipSDataSet(oService.AcceptXs(oService.GetZipSDataSet(dSet), "0001", "01", "DOG1"))
            Assert.Equal({"J1", "K''1", "B1"}.Select(Function(sId) "delete from Xs  Where sc='0001' and ny='2026-12-14' and onlyid='" & sId & "'"),
                         dReply.Tables("ReturnTab").Rows.Cast(Of DataRow).Select(Function(r) r("RunSql").ToString))
            ' The counts stay at 1 after the second upload, so each target table also takes a
            ' repeated row only once.
            Assert.Equal("1|1|1|0", String.Join("|", Sql("select count(*) from xsSkjEnd where xsonlyid = 'J1'"), Sql("select count(*) from skyworktime where onlyid = 'K''1'"),
                                                   Sql("select count(*) from Bccard where id = 'BC9'"), Sql("select count(*) from Xs")))
        Next
        Assert.Equal(3.5D, CDec(Sql("select bcje from Bccard")))
        Assert.Equal(5.5D, CDec(Sql("select bchje from Bccard")))
        ' The row's mc is carried into skyworktime's skymc and Bccard's mc, apostrophe intact.
        Assert.Equal("O'Neil水|O'Neil水", Sql("select skymc from skyworktime") & "|" & Sql("select mc from Bccard"))
    End Sub

    <Fact>
    Public Sub Structure_And_Indexes_Come_From_The_Database_Or_The_Local_File()
        Dim oService As GetDataParaInfo = Service()
        ' "if not exists" lets the index statement run again without failing.
        oService.RunSql("LANEND", "create index if not exists ix_card_id on card (id)")
        Dim dStru As DataSet = oService.GetStruAndIndex("结构,索引")
        Assert.Contains("syje", dStru.Tables("Stru").Rows.Cast(Of DataRow).Select(Function(r) r("column").ToString))
        ' An index row reads table, index name, column. With only 结构 asked for, no Index table is
        ' made.
        Assert.Equal({"card", "ix_card_id", "id"}, dStru.Tables("Index").Rows(0).ItemArray.Select(Function(o) o.ToString))
        Assert.Null(oService.GetStruAndIndex("结构").Tables("Index"))

        ' Copying the store database to Data\AccData.Mdb gives Local mode a file to read from.
        Directory.CreateDirectory(sBase & "Data\")
        File.Copy(Path.Combine(sBase, "Data", "Cods.db"), sBase & "Data\AccData.Mdb", True)
        oService.WcfMode = "Local"
        ' In Local mode an empty request still returns both tables under STRU_AND_INDEX.
        Dim dLocal As DataSet = oService.GetStruAndIndex("")
        Assert.Equal("STRU_AND_INDEX", dLocal.DataSetName)
        Assert.Equal(10, dLocal.Tables("Stru").Rows.Count)
        Assert.Equal("ix_card_id", dLocal.Tables("Index").Rows(0)("index"))

        Dim dSet As DataSet = Sales("X1")
        Assert.Equal("O'Neil水", oService.UnZipSDataSet(oService.GetZipSDataSet(dSet)).Tables("Xs").Rows(0)("mc"))
        ' Bytes that are not a zipped DataSet give Nothing rather than an exception.
        Assert.Null(oService.UnZipSDataSet(New Byte() {1, 2, 3}))
    End Sub

    <Fact>
    Public Sub Data_Calls_Pass_On_To_AccWcfData()
        Dim oService As GetDataParaInfo = Service()
        Dim dStored As DataSet = oService.UnZipSDataSet(oService.AcceptXsFromDream2(oService.GetZipSDataSet(Sales("X1", "X2")), "WCF0001,WCF0001店", "SC", "0001", "01", ""))
        Assert.Equal(2, dStored.Tables("Xs").Rows.Count)
        oService.RunSql("LANEND", "update Xs set yyy = 'Y1'")
        ' Two statements separated by a semicolon fill one table each, named by the array in
        ' order; the count arrives as Long.
        Dim dBoth As DataSet = oService.UnZipSDataSet(oService.getZipDataSet("LANEND", "select id from card; select count(*) n from Xs where yyy = 'Y1'", {"c", "n"}))
        Assert.Equal(2, dBoth.Tables("c").Rows.Count)
        Assert.Equal(2L, dBoth.Tables("n").Rows(0)("n"))
        Assert.Single(oService.UnZipSDataSet(oService.getZipDataTable("LANEND", "select * from card where id = 'C1'")).Tables(0).Rows)
        ' VipSubJfDh sends one and then two sale rows and answers 3. The count of 7 at the end is
        ' 2 + 3 + 2 rows from the three uploads.
        Assert.Equal("3", oService.VipSubJfDh("", "0001", "01", "S01", sToday, "X3", oService.GetZipSDataSet(Sales("X3")), oService.GetZipSDataSet(Sales("X4", "X5"))))
        Assert.Equal(2, oService.UnZipSDataSet(oService.VipJzSub("", "0001", "01", "S01", sToday, "1", "X6", oService.GetZipSDataSet(Sales("X6")), oService.GetZipSDataSet(Sales("X7")))).Tables("Xs").Rows.Count)
        Assert.Equal(7L, Sql("select count(*) from Xs"))

        Dim sYesterday As String = Format(Date.Now.AddDays(-1), "yyyy-MM-dd")
        ' AUTO since yesterday gives only C2, while ALL gives both cards regardless of the date.
        Assert.Single(oService.UnZipSDataSet(oService.LanEndGetDataFromDream2("LANEND", "", "SC", "0001", "01", "AUTO", sYesterday, "00:00:00", "", "", "")).Tables("card").Rows)
        Assert.Equal(2, oService.UnZipSDataSet(oService.LanEndGetDataFromDream2("LANEND", "", "SC", "0001", "01", "ALL", sYesterday, "00:00:00", "", "", "")).Tables("card").Rows.Count)
    End Sub

    <Fact>
    Public Sub Vip_Calls_Change_The_Card_And_Refuse_A_Wrong_Password()
        Dim oService As GetDataParaInfo = Service()
        ' Topping up C1's 100 by 50 gives 150, and a further 25.5 gives 175.5. The V2 call also
        ' stamps today as chgdate.
        Assert.Equal("150", oService.VipFill("CZ", "0001", "01", "S01", "C1", "111", 50D, "", ""))
        Assert.Equal("175.5", oService.VipFillV2("CZ", sToday, "0001", "01", "S01", "C1", "111", 25.5D, "", ""))
        Assert.Equal(sToday, Sql("select chgdate from card where id = 'C1'"))
        ' A wrong password and an unknown card both throw ApplicationException, and the balance
        ' stays at 175.5.
        Dim eWrong As ApplicationException = Assert.Throws(Of ApplicationException)(Function() oService.VipFill("CZ", "0001", "01", "S01", "C1", "999", 50D, "", ""))
        Assert.Contains("密码错误", eWrong.Message)
        Assert.Throws(Of ApplicationException)(Function() oService.VipFill("CZ", "0001", "01", "S01", "C9", "", 50D, "", ""))
        Assert.Equal(175.5D, CDec(Sql("select syje from card where id = 'C1'")))

        ' Redeeming 200 of C1's 500 points leaves 300. Asking for 301 then exceeds what is left,
        ' and the reply is the text EV instead of a DataSet.
        Assert.Equal(300D, oService.UnZipSDataSet(oService.VipJfDh("U", "0001", "01", "S01", "C1", "111", 200D, "", "")).Tables("card").Rows(0)("ljjf"))
        Assert.Equal("EV", System.Text.Encoding.Default.GetString(oService.VipJfDh("U", "0001", "01", "S01", "C1", "111", 301D, "", "")))

        ' The password change answers with the card id, and the new password then opens a top-up
        ' from 175.5 to 185.5.
        Assert.Equal("C1", oService.changeVipPassword("0001", "01", "S01", "C1", "654321", "", "DOG1", {}))
        Assert.Equal("185.5", oService.VipFill("CZ", "0001", "01", "S01", "C1", "654321", 10D, "", ""))
        Assert.Throws(Of ApplicationException)(Function() oService.changeVipPassword("0001", "01", "S01", "C9", "1", "", "DOG1", {}))
    End Sub

    <Fact>
    Public Sub Vip_Look_Ups_Give_The_Card_Rows()
        Dim oService As GetDataParaInfo = Service()
        ' All four look-ups by ID give the single C2 row, whose points are 10.
        For Each bCards In {oService.GetZVip("ID", "0001", "01", "S01", "ID", "C2", ""), oService.GetSeekZVip("ID", "0001", "01", "S01", "ID", "C2", ""),
                            oService.GetQVip("ID", "0001", "01", "S01", "ID", "C2", ""), oService.GetSeekQVip("ID", "0001", "01", "S01", "ID", "C2", "")}
            Assert.Equal(10D, oService.UnZipSDataSet(bCards).Tables("card").Rows.Cast(Of DataRow).Single()("ljjf"))
        Next
        ' An unknown card gives an empty card table, not Nothing.
        Assert.Empty(oService.UnZipSDataSet(oService.GetZVip("ID", "0001", "01", "S01", "ID", "C9", "")).Tables("card").Rows)
    End Sub
End Class
