' Holds one row of the yw_xjjejf table as InfoBase-wrapped columns and turns it into SQL text.
' Reflection over the public properties handles four jobs: forwarding change events, reading and
' writing columns by case-insensitive name, and loading values from a DataRow or an ArrayList. The
' insert and update builders first stamp chgdate and chgtime and rebuild onlyid from the key list
' that GetOnlyId returns. They then pass the instance to shared helpers that produce the
' statement. The select and delete builders splice a caller's condition into fixed SQL, adding
' "Where" when the text lacks it.
#Region "Imports"
Imports System.Data
Imports System.Reflection
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO
Imports System.Runtime.Serialization
#End Region

''' <summary>
''' Serializable so clone can copy the object through BinaryFormatter; every InfoBase held in the
''' fields must be serializable too, or clone throws.
''' </summary>
<Serializable()> _
Public Class PointsRuleInfo

#Region "定义变量"
    ''' <summary>
    ''' Each column is an InfoBase built from a name, a field name, an initial value and a
    ''' description; the rest of the class finds these objects by reflecting over the public
    ''' properties below, not by touching the fields directly.
    ''' </summary>
    Private _id As New InfoBase("id", "id", "", "自身的ID")                                       '自身的ID
    Private _pid As New InfoBase("pid", "pid", "", "父级ID")                                       '父级ID
    Private _cid As New InfoBase("cid", "cid", "", "子级ID")                                       '子级ID
    Private _indexid As New InfoBase("indexid", "indexid", 0, "顺序ID")                            '顺序ID
    Private _state As New InfoBase("state", "state", "", "本业务状态[Y/N]")                         '本业务状态[Y/N]
    Private _ifbj As New InfoBase("ifbj", "ifbj", "", "是否倍积")                                 '是否倍积
    Private _jenum As New InfoBase("jenum", "jenum", 0, "金额要求")                                '金额要求
    Private _jfcount As New InfoBase("jfcount", "jfcount", 0, "赠送积分数")                         '赠送积分数
    Private _jfcl As New InfoBase("jfcl", "jfcl", "", "如果商品已指定积分，将如何处理")             '如果商品已指定积分，将如何处理
    Private _onlyid As New InfoBase("onlyid", "onlyid", "", "唯一值")                               '唯一值
    ''' <summary>
    ''' chgdate and chgtime start as fixed text and are overwritten with the current moment by
    ''' SetDateTime.
    ''' </summary>
    Private _chgdate As New InfoBase("chgdate", "chgdate", "2000-01-01", "更新日期")               '更新日期
    Private _chgtime As New InfoBase("chgtime", "chgtime", "00:00:00", "更新时间")                 '更新时间
    Private _chgmode As New InfoBase("chgmode", "chgmode", "N", "更新模式(N=New,C=Chg)")           '更新模式(N=New,C=Chg)
#End Region

#Region "事件定义"
    ''' <summary>
    ''' NonSerialized keeps the subscribers of these events out of serialized data, so a clone
    ''' starts with no listeners on its own events.
    ''' </summary>
    <NonSerialized()> Public Event ValueChanging(ByVal FieldName As String, ByVal value As Object)
    <NonSerialized()> Public Event ValueChanged(ByVal FieldName As String, ByVal value As Object)

    '类的成员不断发生变化时，要触发新的事件，通知使用者,使用者可在自己的软件里做出一些动作
    Private Sub AddEvent()
        ' Keeps only the public properties whose value is an InfoBase and subscribes to both of
        ' its events, so an edit to any column surfaces as this object's event carrying the column
        ' name; handlers attach to the InfoBase objects present at this moment, and an object
        ' later assigned through a property setter is not hooked.
        Dim oInfo As InfoBase = Nothing
        Dim oP As PropertyInfo
        Dim sumP As Integer
        Dim oPs As PropertyInfo()
        oPs = Me.GetType.GetProperties
        sumP = 0
        Do While sumP < oPs.Length
            oP = oPs(sumP)
            oInfo = TryCast(oP.GetValue(Me, Nothing), InfoBase)
            If Not oInfo Is Nothing Then
                AddHandler oInfo.ValueChanging, AddressOf VChanging
                AddHandler oInfo.ValueChanged, AddressOf VChanged
            End If
            sumP = sumP + 1
        Loop
    End Sub

    ''' <summary>
    ''' These relays pass the InfoBase's arguments on unchanged.
    ''' </summary>
    Private Sub VChanging(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanging(FieldName, value)
    End Sub
    Private Sub VChanged(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanged(FieldName, value)
    End Sub

#End Region

#Region "定义类的域"

    '自身的ID 
    Public Property id() As InfoBase
        Get
            Return _id
        End Get
        Set(ByVal value As InfoBase)
            _id = value
        End Set
    End Property

    '父级ID 
    Public Property pid() As InfoBase
        Get
            Return _pid
        End Get
        Set(ByVal value As InfoBase)
            _pid = value
        End Set
    End Property

    '子级ID 
    Public Property cid() As InfoBase
        Get
            Return _cid
        End Get
        Set(ByVal value As InfoBase)
            _cid = value
        End Set
    End Property

    '顺序ID 
    Public Property indexid() As InfoBase
        Get
            Return _indexid
        End Get
        Set(ByVal value As InfoBase)
            _indexid = value
        End Set
    End Property

    '本业务状态[Y/N] 
    Public Property state() As InfoBase
        Get
            Return _state
        End Get
        Set(ByVal value As InfoBase)
            _state = value
        End Set
    End Property

    '是否倍积 
    Public Property ifbj() As InfoBase
        Get
            Return _ifbj
        End Get
        Set(ByVal value As InfoBase)
            _ifbj = value
        End Set
    End Property

    '金额要求 
    Public Property jenum() As InfoBase
        Get
            Return _jenum
        End Get
        Set(ByVal value As InfoBase)
            _jenum = value
        End Set
    End Property

    '赠送积分数 
    Public Property jfcount() As InfoBase
        Get
            Return _jfcount
        End Get
        Set(ByVal value As InfoBase)
            _jfcount = value
        End Set
    End Property

    '如果商品已指定积分，将如何处理 
    Public Property jfcl() As InfoBase
        Get
            Return _jfcl
        End Get
        Set(ByVal value As InfoBase)
            _jfcl = value
        End Set
    End Property

    '唯一值 
    Public Property onlyid() As InfoBase
        Get
            Return _onlyid
        End Get
        Set(ByVal value As InfoBase)
            _onlyid = value
        End Set
    End Property

    '更新日期 
    Public Property chgdate() As InfoBase
        Get
            Return _chgdate
        End Get
        Set(ByVal value As InfoBase)
            _chgdate = value
        End Set
    End Property

    '更新时间 
    Public Property chgtime() As InfoBase
        Get
            Return _chgtime
        End Get
        Set(ByVal value As InfoBase)
            _chgtime = value
        End Set
    End Property

    '更新模式(N=New,C=Chg) 
    Public Property chgmode() As InfoBase
        Get
            Return _chgmode
        End Get
        Set(ByVal value As InfoBase)
            _chgmode = value
        End Set
    End Property

    '设置日期为当天日期
    Public Sub SetDateTime()
        ' Both strings come from one DateTime.Now read, so the date and the time describe the same
        ' instant; isChanged is cleared afterwards so the stamp itself is not reported as an edit.
        Dim dNow As DateTime = DateTime.Now
        _chgdate.value = Format(dNow, "yyyy-MM-dd")
        _chgtime.value = Format(dNow, "HH:mm:ss")
        _chgdate.isChanged = False
        _chgtime.isChanged = False
    End Sub

    '设置ID为唯一的值
    Public Sub SetOnlyId()
        ' Concatenates the current values of the key columns named by GetOnlyId, in that order and
        ' with no separator: id "A1", cid "B" and indexid 3 give "A1B3"; each key value must be
        ' non-Nothing, because ToString is called on it.
        Dim sOnlyId As String
        Dim arrStr As String()
        Dim sOneKey As String
        '取唯一值的String
        sOnlyId = GetOnlyId()
        '生成唯一值的数组
        arrStr = sOnlyId.Split(",")

        '设置值
        _onlyid.value = ""
        For Each sOneKey In arrStr
            _onlyid.value = _onlyid.value + getValue(sOneKey).ToString()
        Next

    End Sub
#End Region


#Region "初始化实例"
    ''' <summary>
    ''' Plain construction keeps the initial values and only wires event forwarding.
    ''' </summary>
    Sub New()
        Me.AddEvent()
    End Sub

    ''' <summary>
    ''' With True the stamp is applied before AddEvent runs, so this stamping raises no events
    ''' through this object.
    ''' </summary>
    Sub New(ByVal dDate As Boolean)
        If dDate Then
            SetDateTime()
        End If
        Me.AddEvent()
    End Sub
#End Region

#Region "常用的方法"
    '取表名称
    Public Function TableName() As String
        ' The name is padded with spaces so CheckString can concatenate it directly; DeleteString,
        ' GetOne and GetMore repeat the same name as literals, so a rename must touch all four.
        TableName = " yw_xjjejf "
    End Function

    '克隆一个类
    Public Function clone() As PointsRuleInfo
        clone = Nothing
        ' Deep copy made by round-tripping through an in-memory stream with a Clone streaming
        ' context; the copy gets its own InfoBase objects, and no constructor runs for it.
        Dim binForm As BinaryFormatter
        Dim cloneStream As New MemoryStream '在内存中存储序列化的详情
        Dim m_context As New StreamingContext(StreamingContextStates.Clone)
        binForm = New BinaryFormatter(Nothing, m_context)
        '第一部操作其实是使用序列化操作将属性写入到内存中  
        binForm.Serialize(cloneStream, Me)
        cloneStream.Seek(0, SeekOrigin.Begin) '将内存中的数据还原到对象中  
        clone = DirectCast(binForm.Deserialize(cloneStream), PointsRuleInfo)
        cloneStream.Close()
    End Function

    '通过字段名称取他的值
    Public Function getValue(ByVal sName As String) As Object
        ' The seven wrappers below differ only in which ValueOne member they pass to getValueS.
        Return getValueS(sName, ValueOne.Value)
    End Function

    '通过字段名称取他的值
    Public Function getOldValue(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.OldValue)
    End Function

    '通过字段名称取他的值
    Public Function getValueDescriptor(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.Descriptor)
    End Function

    '通过字段名称取他的值
    Public Function getValueVisible(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.Visible)
    End Function

    '通过字段名称取他的值
    Public Function getValueFieldName(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.FieldName)
    End Function

    '通过字段名称取他的值
    Public Function getValueIsChanged(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.IsChanged)
    End Function

    '通过字段名称取他的值
    Public Function getValueType(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.ValueType)
    End Function

    '通过字段名称取一个字段的值
    Public Function getValueS(ByVal sName As String, _
                            ByVal GetValueOne As ValueOne) As Object

        ' Scans the public properties and compares names after UCase, so "JENUM" and "jenum" both
        ' find jenum; the first match returns the member chosen by GetValueOne. An unknown name,
        ' or a ValueOne value outside the seven cases, yields Nothing.
        Dim oP As PropertyInfo
        Dim sumP As Integer
        Dim oPs As PropertyInfo()
        Dim oInfo As InfoBase
        oPs = Me.GetType.GetProperties
        sumP = 0
        Do While sumP < oPs.Length
            oP = oPs(sumP)
            If UCase(oP.Name) = UCase(sName) Then
                ' The property value is used as an InfoBase without a type check, so every public
                ' property of this class must hold an InfoBase.
                oInfo = oP.GetValue(Me, Nothing)
                Select Case GetValueOne
                    Case ValueOne.Value
                        Return oInfo.value
                    Case ValueOne.OldValue
                        Return oInfo.oldvalue
                    Case ValueOne.ValueType
                        Return oInfo.valueType
                    Case ValueOne.Descriptor
                        Return oInfo.Descriptor
                    Case ValueOne.FieldName
                        Return oInfo.fieldName
                    Case ValueOne.Visible
                        Return oInfo.visible
                    Case ValueOne.IsChanged
                        Return oInfo.isChanged
                End Select
            End If
            sumP = sumP + 1
        Loop
        Return Nothing
    End Function

    '生成插入语句
    Public Function InsertString(ByVal sOnlyidList As String, _
                                 ByVal sNoInsert As String, _
                                 Optional ByVal dAutoOnlyid As Boolean = True, _
                                 Optional ByVal dAutoChgDate As Boolean = True) As String
        ' The stamp and onlyid are refreshed before the statement is built so the text carries
        ' them; passing False skips either step. This overload passes Nothing where the next one
        ' passes a caller-given id.
        If dAutoChgDate Then
            SetDateTime()
        End If

        If dAutoOnlyid Then
            SetOnlyId()
        End If
        InsertString = MakeDbInsert(Me, Nothing, sOnlyidList, sNoInsert)

    End Function

    '生成插入语句（自定义id)
    Public Function InsertString(ByVal sOnlyId As String, _
                                 ByVal sOnlyidList As String, _
                                 ByVal sNoInsert As String, _
                                  Optional ByVal dAutoOnlyid As Boolean = True, _
                                Optional ByVal dAutoChgDate As Boolean = True) As String
        ' Same steps as the overload above, but sOnlyId is forwarded to MakeDbInsert.
        If dAutoChgDate Then
            SetDateTime()
        End If

        If dAutoOnlyid Then
            SetOnlyId()
        End If

        InsertString = MakeDbInsert(Me, sOnlyId, sOnlyidList, sNoInsert)
    End Function

    '生成修改语句
    Public Function UpdateString(ByVal sUpdateString As String, _
                                 ByVal sWhereFieldList As String, _
                                 ByVal sNoUpDate As String, _
                                 ByVal sWhere As String, _
                                  Optional ByVal dAutoOnlyid As Boolean = True, _
                                Optional ByVal dAutoChgDate As Boolean = True) As String
        ' Update form with an explicit update clause and where text; as with inserts, chgdate,
        ' chgtime and onlyid are refreshed first unless disabled.
        If dAutoChgDate Then
            SetDateTime()
        End If

        If dAutoOnlyid Then
            SetOnlyId()
        End If
        UpdateString = MakeDbUpdate(Me, sUpdateString, sWhereFieldList, sNoUpDate, sWhere)
    End Function

    '生成修改语句
    Public Function UpdateString(ByVal sWhereFieldList As String, _
                                 ByVal sNoUpDate As String, _
                                  Optional ByVal dAutoOnlyid As Boolean = True, _
                                 Optional ByVal dAutoChgDate As Boolean = True) As String
        ' Shorter form that passes Nothing for both the update clause and the where text.
        If dAutoChgDate Then
            SetDateTime()
        End If

        If dAutoOnlyid Then
            SetOnlyId()
        End If
        UpdateString = MakeDbUpdate(Me, Nothing, sWhereFieldList, sNoUpDate, Nothing)
    End Function

    '生成删除语句
    Public Function DeleteString(ByVal sWhere) As String
        ' Adds "Where" only when the text is non-empty and contains no WHERE in any case: "id='5'"
        ' becomes " Where id='5'", while "where id='5'" is used as given; an empty condition
        ' produces a statement with no Where clause, which applies to every row.
        Dim sWh As String
        If Not UCase(sWhere).Contains("WHERE") And Not (sWhere = "") Then
            sWh = " Where " + sWhere
        Else
            sWh = sWhere
        End If

        DeleteString = "Delete from yw_xjjejf " + sWh
    End Function

    '生成返回一行数据的语句
    Public Function GetOneString(ByVal sSelect As String, ByVal sWhere As String) As String
        ' Passing Nothing as the where text makes GetOne build the condition from the field and
        ' value lists instead.
        GetOneString = GetOne(sSelect, sWhere, Nothing, Nothing)
    End Function

    '生成返回一行数据的语句
    Public Function GetOneString(ByVal sSelect As String, _
                            ByVal sFieldList As String, _
                            ByVal sValueList As String) As String
        GetOneString = GetOne(sSelect, Nothing, sFieldList, sValueList)
    End Function


    '生成返回多行数据的语句
    Public Function GetMoreString(ByVal sSelect As String, ByVal sWhere As String) As String
        ' Same split as GetOneString, but without the Top 1 limit.
        GetMoreString = GetMore(sSelect, sWhere, Nothing, Nothing)
    End Function

    '生成返回多行数据的语句
    Public Function GetMoreString(ByVal sSelect As String, _
                             ByVal sFieldList As String, _
                             ByVal sValueList As String) As String
        GetMoreString = GetMore(sSelect, Nothing, sFieldList, sValueList)
    End Function

    '生成返回一行数据的语句
    Private Function GetOne(ByVal sSelect As String, _
                            ByVal sWhere As String, _
                            ByVal sFieldList As String, _
                            ByVal sValueList As String) As String


        ' A Nothing sWhere, not an empty one, selects the list-based condition; an empty sWhere
        ' adds no condition at all. Top 1 limits the result to a single row.
        Dim sCom As String = ""
        Dim sW As String
        Try
            If sWhere Is Nothing Then
                sCom = GetSelectWhere(sFieldList, sValueList)
            Else
                If Not UCase(sWhere).Contains("WHERE") And Not (sWhere = "") Then
                    sCom = " Where " + sWhere
                Else
                    sCom = sWhere
                End If
            End If

            sW = "Select Top 1 " + sSelect + " from yw_xjjejf " + sCom
            Return sW
        Catch ex As Exception
            ' Any failure is rethrown as ApplicationException, with the original exception kept as
            ' InnerException.
            Throw New ApplicationException(ex.Message, ex)
        Finally
        End Try
    End Function

    '生成返回多行数据的语句
    Private Function GetMore(ByVal sSelect As String, _
                             ByVal sWhere As String, _
                             ByVal sFieldList As String, _
                             ByVal sValueList As String) As String
        ' Identical to GetOne, except that no row limit is added.
        Dim sCom As String = ""
        Dim sW As String
        Try
            If sWhere Is Nothing Then
                sCom = GetSelectWhere(sFieldList, sValueList)
            Else
                If Not UCase(sWhere).Contains("WHERE") And Not (sWhere = "") Then
                    sCom = " Where " + sWhere
                Else
                    sCom = sWhere
                End If
            End If

            sW = "Select  " + sSelect + " from yw_xjjejf " + sCom
            Return sW
        Catch ex As Exception
            Throw New ApplicationException(ex.Message, ex)
        Finally
        End Try
    End Function

    '从一个数据行中得到实例
    Public Function Convert(ByVal dRow As DataRow) As PointsRuleInfo
        ' Fills this instance, not a new one. A column is loaded when its lowercased name equals a
        ' property name, because GetProperty is case-sensitive and every property name is
        ' lowercase. The cell is read by the InfoBase's fieldName, which equals the property name
        ' for every field declared here. Columns with no matching property are skipped, and fields
        ' with no column keep their values.
        Convert = Nothing
        If dRow Is Nothing Then Return Nothing
        Dim dCol As DataColumn
        Dim dSet As Boolean = False
        For Each dCol In dRow.Table.Columns
            Dim pInfo As PropertyInfo
            Dim oInfo As InfoBase
            pInfo = Me.GetType.GetProperty(LCase(dCol.ColumnName))
            If Not pInfo Is Nothing Then
                oInfo = pInfo.GetValue(Me, Nothing)
                ' value and oldvalue get the same cell and isChanged is cleared, so the loaded row
                ' becomes the unchanged baseline.
                oInfo.value = dRow.Item(oInfo.fieldName)
                oInfo.oldvalue = dRow.Item(oInfo.fieldName)
                oInfo.isChanged = False
                oInfo.visible = True
                dSet = True
            End If
        Next
        ' Returns Me when at least one column matched and Nothing otherwise, so callers can
        ' recognise an unrelated row.
        If dSet Then
            Return Me
        Else
            Return Nothing
        End If
    End Function

    '从一个动态数组中得到实例
    Public Function Convert(ByVal Reader As ArrayList) As PointsRuleInfo
        ' Same loading rules as the DataRow overload; each element is read late-bound through its
        ' name and value members, so an element without them fails at run time.
        Convert = Nothing
        If Reader Is Nothing Then Return Nothing
        Dim dSet As Boolean = False
        For iCol As Integer = 0 To Reader.Count - 1
            Dim pInfo As PropertyInfo
            Dim oInfo As InfoBase
            pInfo = Me.GetType.GetProperty(LCase(Reader.Item(iCol).name))

            If Not pInfo Is Nothing Then
                oInfo = pInfo.GetValue(Me, Nothing)
                oInfo.value = Reader.Item(iCol).value
                oInfo.oldvalue = Reader.Item(iCol).value
                oInfo.isChanged = False
                oInfo.visible = True
                dSet = True
            End If
        Next
        If dSet Then
            Return Me
        Else
            Return Nothing
        End If

    End Function

    '从类到一个数据行中
    Public Sub Convert(ByVal _pointsRuleInfo As PointsRuleInfo, ByRef dRow As DataRow)
        ' Copies the values of the given instance, not of Me, into the row's matching columns
        ' through ReturnValue; unmatched columns keep their contents, and a Nothing row is
        ' ignored.
        If dRow Is Nothing Then Exit Sub
        Dim dCol As DataColumn
        Dim dSet As Boolean = False
        For Each dCol In dRow.Table.Columns
            Dim pInfo As PropertyInfo
            Dim oInfo As InfoBase
            pInfo = _pointsRuleInfo.GetType.GetProperty(LCase(dCol.ColumnName))
            If Not pInfo Is Nothing Then
                oInfo = pInfo.GetValue(_pointsRuleInfo, Nothing)
                dRow.Item(oInfo.fieldName) = ReturnValue(oInfo.value)
            End If
        Next
    End Sub

    '通过sName的名称，设定此类的值value
    Public Sub SetValue(ByVal sName As String, ByVal value As Object)
        ' Sets only value on the first case-insensitive match; oldvalue is untouched, and an
        ' unknown name is silently ignored.
        Dim oP As PropertyInfo
        Dim sumP As Integer
        Dim oPs As PropertyInfo()
        Dim oInfo As InfoBase
        oPs = Me.GetType.GetProperties
        sumP = 0
        Do While sumP < oPs.Length
            oP = oPs(sumP)
            If UCase(oP.Name) = UCase(sName) Then
                oInfo = oP.GetValue(Me, Nothing)
                oInfo.value = value
                Exit Sub
            End If
            sumP = sumP + 1
        Loop
    End Sub

    '设置旧值和新值一样
    Public Sub AcceptChanges()
        ' Copies value into oldvalue for every public property, making the current state the
        ' baseline; the isChanged flags are not touched here.
        Dim sumP As Integer
        Dim oPs As PropertyInfo()
        Dim oInfo As InfoBase
        Dim oP As PropertyInfo
        oPs = Me.GetType.GetProperties
        sumP = 0
        Do While sumP < oPs.Length
            oP = oPs(sumP)
            oInfo = oP.GetValue(Me, Nothing)
            oInfo.oldvalue = oInfo.value
            sumP = sumP + 1
        Loop
    End Sub

    '取唯一性的where条件
    Public Function GetOnlyidAnd() As String
        ' The condition comes from MakeOnlyidString over the key list, so it identifies the row by
        ' id, cid and indexid.
        Return MakeOnlyidString(Me, GetOnlyId())
    End Function

    '通过行来判断零时表是否有数据
    Public Function iFExistInTab(ByVal oTab As DataTable) As Boolean
        ' True only for a non-Nothing table with at least one row; this instance's values play no
        ' part, so it can test the result of running CheckString.
        Dim bRe As Boolean = False
        If oTab Is Nothing Then Return bRe
        If oTab.Rows.Count <= 0 Then Return bRe
        Return True
    End Function

    '产生查询是否存在的字句
    Public Function CheckString() As String
        ' The query yields one 'Y' row when a record with the same key already exists, and no rows
        ' otherwise.
        Return "Select Top 1 'Y' from  " + TableName() + " Where " + GetOnlyidAnd()
    End Function

    '检查已存在的的修改
    Public Function CheckHaveRun() As String
        ' Two string arguments resolve to the shorter UpdateString overload: the key list becomes
        ' the where-field list and no field is excluded, after the date, time and onlyid are
        ' refreshed.
        Return UpdateString(GetOnlyId(), "")
    End Function

    '检查不存在的的新增
    Public Function CheckNoHaveRun() As String
        ' Two string arguments resolve to the first InsertString overload: the key list becomes
        ' sOnlyidList and no field is excluded.
        Return InsertString(GetOnlyId(), "")
    End Function

    '将相同的字段的值拷贝到此对象中
    Public Sub CopyValuesToMe(ByVal oInfo As Object)
        ' Accepts any object; for each public property holding an InfoBase, the InfoBase's name,
        ' not the property name, is given to SetValue. A source whose InfoBase named jenum holds
        ' 100 sets this jenum value to 100; names with no counterpart are skipped, and oldvalue is
        ' not changed.
        Dim oP As PropertyInfo
        Dim sumP As Integer
        Dim oPs As PropertyInfo()
        Dim oInfo2 As InfoBase
        If oInfo Is Nothing Then Exit Sub

        oPs = oInfo.GetType.GetProperties
        sumP = 0
        Do While sumP < oPs.Length
            oP = oPs(sumP)
            oInfo2 = TryCast(oP.GetValue(oInfo, Nothing), InfoBase)
            If Not oInfo2 Is Nothing Then
                SetValue(oInfo2.name, oInfo2.value)
            End If
            sumP = sumP + 1
        Loop
    End Sub
#End Region

#Region "特殊的处理"
    '取唯一性ID的值
    Public Function GetOnlyId() As String
        ' Order matters: SetOnlyId concatenates in this order, and the same list feeds
        ' GetOnlyidAnd, CheckHaveRun and CheckNoHaveRun, so editing it changes the key everywhere.
        Return "id,cid,indexid"
    End Function

#End Region

    ''' <summary>
    ''' getValueS picks the InfoBase member by this selector; it switches on the member, not on its
    ''' number.
    ''' </summary>
    Public Enum ValueOne As Integer
        Value = 0
        OldValue = 1
        ValueType = 2
        IsChanged = 3
        FieldName = 4
        Visible = 5
        Descriptor = 6
    End Enum

End Class
