Imports System.IO
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Reflection

''' <summary>
'''yw_sjzscz数据Info
''' </summary>
<Serializable()> _
Public Class TableRecordInfo

#Region "定义事件"
    ''' <summary>
    ''' Raised again by VChanging whenever any InfoBase hooked up in AddEvent raises its own
    ''' ValueChanging, so a listener on the record hears about every field through one event.
    ''' </summary>
    <NonSerialized()> Public Event ValueChanging(ByVal FieldName As String, ByVal value As Object)
    ''' <summary>
    ''' Relayed from each hooked InfoBase's ValueChanged by VChanged, with the field name and value
    ''' passed through unchanged.
    ''' </summary>
    <NonSerialized()> Public Event ValueChanged(ByVal FieldName As String, ByVal value As Object)
    ''' <summary>
    ''' Walks every public property by reflection and subscribes to the InfoBase it holds at that
    ''' moment. An InfoBase assigned later through a property setter is not hooked, so its changes
    ''' never reach the record's events.
    ''' </summary>
    Private Sub AddEvent()
        Dim p As PropertyInfo
        Dim _InfoBase As InfoBase = Nothing
        For Each p In Me.GetType().GetProperties()
            ' TryCast yields Nothing for a property that does not hold an InfoBase, so such
            ' properties are skipped here instead of throwing.
            _InfoBase = TryCast(p.GetValue(Me, Nothing), InfoBase)
            If Not _InfoBase Is Nothing Then
                AddHandler _InfoBase.ValueChanging, AddressOf VChanging
                AddHandler _InfoBase.ValueChanged, AddressOf VChanged
            End If
        Next
    End Sub
    ''' <summary>
    ''' Handler shared by every hooked InfoBase, which is why the field name travels with the event.
    ''' </summary>
    Private Sub VChanging(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanging(FieldName, value)
    End Sub
    Private Sub VChanged(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanged(FieldName, value)
    End Sub

#End Region

    '基本的InfoBase变量
    '自身的ID
    Private _id As New InfoBase("id", "id", "", "自身的ID")
    '父级ID
    Private _pid As New InfoBase("pid", "pid", "", "父级ID")
    '子级ID
    Private _cid As New InfoBase("cid", "cid", "", "子级ID")
    '顺序ID
    Private _indexid As New InfoBase("indexid", "indexid", 0, "顺序ID")
    '本业务状态[Y/N]
    Private _state As New InfoBase("state", "state", "", "本业务状态[Y/N]")
    '赠送金额
    Private _zsnumber As New InfoBase("zsnumber", "zsnumber", 0, "赠送金额")
    '赠送描述
    Private _zsms As New InfoBase("zsms", "zsms", "", "赠送描述")
    '唯一值
    Private _onlyid As New InfoBase("onlyid", "onlyid", "", "唯一值")
    '更新日期
    Private _chgdate As New InfoBase("chgdate", "chgdate", "2000-01-01", "更新日期")
    '更新时间
    Private _chgtime As New InfoBase("chgtime", "chgtime", "00:00:00", "更新时间")
    '更新模式(N=New,C=Chg)
    Private _chgmode As New InfoBase("chgmode", "chgmode", "N", "更新模式(N=New,C=Chg)")
    '自身的ID属性
#Region "Property"
    ''' <summary>
    ''' Each setter swaps the whole InfoBase object, including its name, default value and flags,
    ''' not just its value. The new object is not subscribed by AddEvent.
    ''' </summary>
    Public Property id() As InfoBase
        Get
            Return _id
        End Get
        Set(ByVal Value As InfoBase)
            _id = Value
        End Set
    End Property
    '父级ID属性
    Public Property pid() As InfoBase
        Get
            Return _pid
        End Get
        Set(ByVal Value As InfoBase)
            _pid = Value
        End Set
    End Property
    '子级ID属性
    Public Property cid() As InfoBase
        Get
            Return _cid
        End Get
        Set(ByVal Value As InfoBase)
            _cid = Value
        End Set
    End Property
    '顺序ID属性
    Public Property indexid() As InfoBase
        Get
            Return _indexid
        End Get
        Set(ByVal Value As InfoBase)
            _indexid = Value
        End Set
    End Property
    '本业务状态[Y/N]属性
    Public Property state() As InfoBase
        Get
            Return _state
        End Get
        Set(ByVal Value As InfoBase)
            _state = Value
        End Set
    End Property
    '赠送金额属性
    Public Property zsnumber() As InfoBase
        Get
            Return _zsnumber
        End Get
        Set(ByVal Value As InfoBase)
            _zsnumber = Value
        End Set
    End Property
    '赠送描述属性
    Public Property zsms() As InfoBase
        Get
            Return _zsms
        End Get
        Set(ByVal Value As InfoBase)
            _zsms = Value
        End Set
    End Property
    '唯一值属性
    Public Property onlyid() As InfoBase
        Get
            Return _onlyid
        End Get
        Set(ByVal Value As InfoBase)
            _onlyid = Value
        End Set
    End Property
    '更新日期属性
    Public Property chgdate() As InfoBase
        Get
            Return _chgdate
        End Get
        Set(ByVal Value As InfoBase)
            _chgdate = Value
        End Set
    End Property
    '更新时间属性
    Public Property chgtime() As InfoBase
        Get
            Return _chgtime
        End Get
        Set(ByVal Value As InfoBase)
            _chgtime = Value
        End Set
    End Property
    '更新模式(N=New,C=Chg)属性
    Public Property chgmode() As InfoBase
        Get
            Return _chgmode
        End Get
        Set(ByVal Value As InfoBase)
            _chgmode = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Both strings come from the same DateTime.Now reading, so date and time always agree. The
    ''' formats are "yyyy-MM-dd" and "HH:mm:ss".
    ''' </summary>
    Public Sub SetDateTime()
        Dim dNow As DateTime = DateTime.Now
        _chgdate.value = Format(dNow, "yyyy-MM-dd")
        _chgtime.value = Format(dNow, "HH:mm:ss")
        ' The stamp is not counted as a field edit. After the value is assigned, isChanged is set
        ' back to False for both fields.
        _chgdate.isChanged = False
        _chgtime.isChanged = False
    End Sub

    ''' <summary>
    ''' Builds onlyid by joining the values of the fields named in GetOnlyId ("id,cid,indexid") with
    ''' no separator. For example, id "A1", cid "B2" and indexid 3 give "A1B23".
    ''' </summary>
    Public Sub SetOnlyId()
        Dim sI() As String = GetOnlyId().Split(",")
        Dim sNew As String
        ' The field is cleared first so repeated calls do not keep appending to an older key.
        _onlyid.value = ""
        For Each sNew In sI
            ' getValue returns Nothing for a name that matches no property, and also when a
            ' field's value is Nothing. In either case ToString throws here.
            _onlyid.value += getValue(sNew).ToString
        Next
    End Sub

    Public Sub New()
        AddEvent()
    End Sub

    ''' <summary>
    ''' When dDate is True, the change date and time are stamped before AddEvent runs, so any events
    ''' raised by that stamping are not relayed to listeners.
    ''' </summary>
    Public Sub New(ByVal dDate As Boolean)
        If dDate Then
            SetDateTime()
        End If
        AddEvent()
    End Sub


    ''' <summary>
    '''返回表名
    ''' </summary>
    Public Function TableName() As String
        ' The leading and trailing spaces let the name be concatenated straight into SQL text, as
        ' CheckString does.
        Return " yw_sjzscz "
    End Function
    ''' <summary>
    '''clone 一个拷贝
    ''' </summary>
    Public Function clone() As TableRecordInfo
        Dim stream As New MemoryStream()
        Dim formatter As New BinaryFormatter(Nothing, New StreamingContext(StreamingContextStates.Clone))
        formatter.Serialize(stream, Me)
        ' The stream must be rewound to position 0 after writing, or Deserialize would start
        ' reading at the end.
        stream.Seek(0, SeekOrigin.Begin)
        clone = CType(formatter.Deserialize(stream), TableRecordInfo)
        stream.Close()
        Return clone
    End Function
    ''' <summary>
    ''' The getValue family all funnel into getValueS. Each one only chooses which InfoBase member
    ''' to read. With no declared return type, they all return Object.
    ''' </summary>
    Public Function getValue(ByVal sName As String)
        Return getValueS(sName, ValueOne.Value)
    End Function
    Public Function getOldValue(ByVal sName As String)
        Return getValueS(sName, ValueOne.OldValue)
    End Function
    Public Function getValueDescriptor(ByVal sName As String)
        Return getValueS(sName, ValueOne.Descriptor)
    End Function
    Public Function getValueVisible(ByVal sName As String)
        Return getValueS(sName, ValueOne.Visible)
    End Function
    Public Function getValueFieldName(ByVal sName As String)
        Return getValueS(sName, ValueOne.FieldName)
    End Function
    Public Function getValueIsChanged(ByVal sName As String)
        Return getValueS(sName, ValueOne.IsChanged)
    End Function
    Public Function getValueType(ByVal sName As String)
        Return getValueS(sName, ValueOne.ValueType)
    End Function
    ''' <summary>
    ''' Does a case-insensitive linear search of the public properties by name, so "ID" and "id"
    ''' find the same field. A name that matches nothing returns Nothing rather than throwing.
    ''' </summary>
    Public Function getValueS(ByVal sName As String, ByVal GetValueOne As ValueOne)
        Dim p As PropertyInfo
        Dim _InfoBase As InfoBase
        For Each p In Me.GetType().GetProperties()
            If UCase(p.Name) = UCase(sName) Then
                ' Assumes every matching public property holds an InfoBase. Every property in this
                ' class does.
                _InfoBase = p.GetValue(Me, Nothing)
                Select Case GetValueOne
                    Case ValueOne.Value
                        Return _InfoBase.value
                    Case ValueOne.OldValue
                        Return _InfoBase.oldvalue
                    Case ValueOne.ValueType
                        Return _InfoBase.valueType
                    Case ValueOne.Descriptor
                        Return _InfoBase.Descriptor
                    Case ValueOne.FieldName
                        Return _InfoBase.fieldName
                    Case ValueOne.Visible
                        Return _InfoBase.visible
                    Case ValueOne.IsChanged
                        Return _InfoBase.isChanged
                End Select
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Selects which InfoBase member getValueS returns.
    ''' </summary>
    Public Enum ValueOne
        Value = 0
        OldValue = 1
        ValueType = 2
        IsChanged = 3
        FieldName = 4
        Visible = 5
        Descriptor = 6
    End Enum
    ''' <summary>
    '''生成insert的sql语句
    ''' </summary>
    '''<param name="sOnlyidList">唯一的标记字段名，如果这一项为空的话，那么可以多个以逗号隔开，生成的就是一个组合的唯一标记</param>
    '''<param name="sNoInsert">本次不插入的字段名列表，以逗号隔开，</param>
    Public Function InsertString(ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        ' The order matters: the date is stamped first, then onlyid is rebuilt, so the statement
        ' built below sees the current timestamp and key.
        If dAutoChgDate Then
            SetDateTime()
        End If
        If dAutoOnlyid Then
            SetOnlyId()
        End If
        ' Passing Nothing for sOnlyId selects the behaviour where sOnlyidList alone names the key
        ' fields.
        Return SharedTools.MakeDbInsert(Me, Nothing, sOnlyidList, sNoInsert)
    End Function
    ''' <summary>
    '''生成insert的sql语句
    ''' </summary>
    '''<param name="sOnlyid">如果这一项不为空的话，那么就使用这个字段作为唯一标记字段，同时sOnlyid会作为这一次插入时的唯一标记</param>
    '''<param name="sOnlyidList">唯一的标记字段名，如果sOnlyid这一项为空的话，那么可以多个以逗号隔开，生成的就是一个组合的唯一标记</param>
    '''<param name="sNoInsert">本次不插入的字段名列表，以逗号隔开，</param>
    Public Function InsertString(ByVal sOnlyId As String, ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then
            SetDateTime()
        End If
        If dAutoOnlyid Then
            SetOnlyId()
        End If
        ' The same steps as the overload above, except that the caller's sOnlyId is passed
        ' through.
        Return SharedTools.MakeDbInsert(Me, sOnlyId, sOnlyidList, sNoInsert)
    End Function
    ''' <summary>
    '''生成Update的sql语句
    ''' </summary>
    '''<param name="sUpdateString">如果这一项不为空的话，那么就使用这个作为更新字符串</param>
    '''<param name="sWhereFieldList">用来做为Where条件的字段集合，如果sWHERE不为空的话，那么本段参数无效,如果sWhereFieldList为空的话，会自动查找唯一标记字段</param>
    '''<param name="sNoUpDate">这一次不用来做为更新的字段集合</param>
    '''<param name="sWhere">如果这一项不为空的话，那么就使用这个字段作为条件，举例：" id=1 and pid=2"</param>
    Public Function UpdateString(ByVal sUpdateString As String, ByVal sWhereFieldList As String, ByVal sNoUpDate As String, ByVal sWhere As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        ' Like the insert builders, this stamps the time and refreshes onlyid before delegating,
        ' so those fields are part of the update.
        If dAutoChgDate Then
            SetDateTime()
        End If
        If dAutoOnlyid Then
            SetOnlyId()
        End If
        Return SharedTools.MakeDbUpdate(Me, sUpdateString, sWhereFieldList, sNoUpDate, sWhere)
    End Function
    ''' <summary>
    '''生成Update的sql语句
    ''' </summary>
    '''<param name="sWhereFieldList">用来做为Where条件的字段集合，如果为空的话，那么就用唯一的字段做作为条件</param>
    '''<param name="sNoUpDate">这一次不用来做为更新的字段集合</param>
    Public Function UpdateString(ByVal sWhereFieldList As String, ByVal sNoUpDate As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then
            SetDateTime()
        End If
        If dAutoOnlyid Then
            SetOnlyId()
        End If
        ' Passes Nothing for the update string and the where clause, leaving sWhereFieldList to
        ' decide the condition.
        Return SharedTools.MakeDbUpdate(Me, Nothing, sWhereFieldList, sNoUpDate, Nothing)
    End Function
    ''' <summary>
    '''生成Delete的sql语句
    ''' </summary>
    '''<param name="sWhere">根据这个条件，生成删除时的Delete语句</param>
    Public Function DeleteString(ByVal sWhere) As String
        Dim sWheres As String
        ' The check is a substring test. A condition such as "remark='somewhere'" contains WHERE,
        ' so no prefix is added. An empty or Nothing condition yields a statement with no WHERE,
        ' which matches every row of the table.
        If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
            sWheres = " Where " + sWhere
        Else
            sWheres = sWhere
        End If
        Return "Delete from yw_sjzscz " + sWheres
    End Function
    ''' <summary>
    '''生成一个select的sql语句
    ''' </summary>
    '''<param name="sSelect">查询的字段列表，如果为空的话，那么就是*</param>
    '''<param name="sWhere">根据这个条件，生成查询时的语句(如果这一项不为空的话，sFieldList,sValueList就被自动忽略掉哪怕不为空也不可以)</param>
    Public Function GetOneString(ByVal sSelect As String, ByVal sWhere As String) As String
        ' sWhere is passed on as given. If a caller passes Nothing, GetOne falls back to building
        ' the condition from Nothing field and value lists.
        Return GetOne(sSelect, sWhere, Nothing, Nothing)
    End Function
    ''' <summary>
    '''生成一个select的sql语句
    ''' </summary>
    '''<param name="sSelect">查询的字段列表，如果为空的话，那么就是*</param>
    '''<param name="sFieldList">根据条件：某个字段=某个值，生成时的字段列表，如果这一项不为空的话，sValueList必须不可以为空</param>
    '''<param name="sValueList">根据条件：某个字段=某个值，生成时的值列表，与sFieldList成对出现</param>
    Public Function GetOneString(ByVal sSelect As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Return GetOne(sSelect, Nothing, sFieldList, sValueList)
    End Function
    ''' <summary>
    '''生成一个select的sql语句
    ''' </summary>
    '''<param name="sSelect">查询的字段列表，如果为空的话，那么就是*</param>
    '''<param name="sWhere">根据这个条件，生成查询时的语句(如果这一项不为空的话，sFieldList,sValueList就被自动忽略掉哪怕不为空也不可以)</param>
    Public Function GetMoreString(ByVal sSelect As String, ByVal sWhere As String) As String
        Return GetMore(sSelect, sWhere, Nothing, Nothing)
    End Function
    ''' <summary>
    '''生成一个select的sql语句
    ''' </summary>
    '''<param name="sSelect">查询的字段列表，如果为空的话，那么就是*</param>
    '''<param name="sFieldList">根据条件：某个字段=某个值，生成时的字段列表，如果这一项不为空的话，sValueList必须不可以为空</param>
    '''<param name="sValueList">根据条件：某个字段=某个值，生成时的值列表，与sFieldList成对出现</param>
    Public Function GetMoreString(ByVal sSelect As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Return GetMore(sSelect, Nothing, sFieldList, sValueList)
    End Function
    ''' <summary>
    ''' Nothing and "" mean different things for sWhere. Nothing builds the condition from
    ''' sFieldList and sValueList through SharedTools.GetSelectWhere, while "" adds no condition at
    ''' all.
    ''' </summary>
    Private Function GetOne(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim sWheres As String = ""
        Try
            If sWhere Is Nothing Then
                sWheres = SharedTools.GetSelectWhere(sFieldList, sValueList)
            Else
                ' This is the same WHERE-prefix rule used by DeleteString, substring caveat
                ' included.
                If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
                    sWheres = " Where " + sWhere
                Else
                    sWheres = sWhere
                End If
            End If
            ' A blank or whitespace-only column list becomes "*". Trim also turns Nothing into "",
            ' so Nothing is covered too.
            If Trim(sSelect) = "" Then sSelect = "*"
            ' Top 1 limits the result to a single row. GetMore builds the same statement without
            ' this limit.
            Return "Select Top 1 " + sSelect + " from yw_sjzscz " + sWheres
        Catch ex As Exception
            ' Any failure, including one from GetSelectWhere, is rethrown as an
            ' ApplicationException that keeps the original as its inner exception.
            Throw New ApplicationException(ex.Message, ex)
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Mirrors GetOne except for the missing Top 1.
    ''' </summary>
    Private Function GetMore(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim sWheres As String = ""
        Try
            If sWhere Is Nothing Then
                sWheres = SharedTools.GetSelectWhere(sFieldList, sValueList)
            Else
                If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
                    sWheres = " Where " + sWhere
                Else
                    sWheres = sWhere
                End If
            End If
            If Trim(sSelect) = "" Then sSelect = "*"
            Return "Select  " + sSelect + " from yw_sjzscz " + sWheres
        Catch ex As Exception
            Throw New ApplicationException(ex.Message, ex)
        Finally
        End Try
    End Function
    ''' <summary>
    '''转换DataRow到Info
    ''' </summary>
    Public Function Convert(ByVal dRow As DataRow) As TableRecordInfo
        If dRow Is Nothing Then
            Return Nothing
        End If
        Dim dFind As Boolean = False
        For Each dColumn As DataColumn In dRow.Table.Columns
            ' GetProperty is case-sensitive, so the column name is lowercased to match the
            ' lowercase property names. A column "ID" finds id, but a column with no property is
            ' skipped.
            Dim pi As PropertyInfo = Me.GetType().GetProperty(LCase(dColumn.ColumnName))
            If Not pi Is Nothing Then
                Dim oInfo As InfoBase = pi.GetValue(Me, Nothing)
                ' The row is read by the InfoBase's fieldName, not by the column name. This works
                ' because each field here is constructed with fieldName equal to its property
                ' name.
                oInfo.value = dRow(oInfo.fieldName)
                oInfo.oldvalue = dRow(oInfo.fieldName)
                ' A freshly loaded field counts as unchanged, with oldvalue equal to value, so
                ' later update builders can tell edits apart.
                oInfo.isChanged = False
                oInfo.visible = True
                dFind = True
            End If
        Next
        If dFind Then
            Return Me
        End If
        Return Nothing
    End Function
    ''' <summary>
    '''转换列表到Info
    ''' </summary>
    Public Function Convert(ByVal Reader As ArrayList) As TableRecordInfo
        If Reader Is Nothing Then
            Return Nothing
        End If
        Dim dFind As Boolean = False
        For ss As Integer = 0 To Reader.Count - 1
            Dim ccName As String = LCase(Reader(ss).name)
            Dim pi As PropertyInfo = Me.GetType().GetProperty(ccName)
            If Not pi Is Nothing Then
                Dim oInfo As InfoBase = pi.GetValue(Me, Nothing)
                oInfo.value = Reader(ss).value
                oInfo.oldvalue = Reader(ss).value
                oInfo.isChanged = False
                oInfo.visible = True
                dFind = True
            End If
        Next
        If dFind Then
            Return Me
        End If
        Return Nothing
    End Function
    ''' <summary>
    '''转换TableRecordInfo到DataRow
    ''' </summary>
    '''<param name="_yw_sjzsczInfo">转换的源类</param>
    '''<param name="dRow">转换到的DataRow</param>
    Public Sub Convert(ByVal _yw_sjzsczInfo As TableRecordInfo, ByRef dRow As DataRow)
        If dRow Is Nothing Then
            Return
        End If
        Dim dFind As Boolean = False
        For Each dColumn As DataColumn In dRow.Table.Columns
            Dim pi As PropertyInfo = _yw_sjzsczInfo.GetType().GetProperty(LCase(dColumn.ColumnName))
            If Not pi Is Nothing Then
                Dim oInfo As InfoBase = pi.GetValue(_yw_sjzsczInfo, Nothing)
                ' Every value goes through SharedTools.ReturnValue before it is stored in the row.
                dRow(oInfo.fieldName) = SharedTools.ReturnValue(oInfo.value)
            End If
        Next
    End Sub
    ''' <summary>
    '''根据字段名来设置值
    ''' </summary>
    '''<param name="sName">字段名</param>
    '''<param name="value">设置的值</param>
    Public Sub SetValue(ByVal sName As String, ByVal value As Object)
        Dim p As PropertyInfo
        Dim _InfoBase As InfoBase
        For Each p In Me.GetType().GetProperties()
            If UCase(p.Name) = UCase(sName) Then
                _InfoBase = p.GetValue(Me, Nothing)
                _InfoBase.value = value
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    '''将当前的值作为老的值（用于更新后，读取现有的东西，然后再做修改！）
    ''' </summary>
    Public Sub AcceptChanges()
        Dim p As PropertyInfo
        Dim _InfoBase As InfoBase
        For Each p In Me.GetType().GetProperties()
            _InfoBase = p.GetValue(Me, Nothing)
            _InfoBase.oldvalue = _InfoBase.value
        Next
    End Sub
    ''' <summary>
    ''' 返回  A=a and c=dd    这样的条件，但不包括Where字样
    ''' </summary>
    Public Function GetOnlyidAnd() As String
        ' Builds its condition from the same key list as SetOnlyId: id, cid and indexid.
        Return SharedTools.MakeOnlyidString(Me, GetOnlyId())
    End Function
    ''' <summary>
    ''' Only counts rows. Nothing or an empty table gives False, and any row at all gives True,
    ''' whatever the row holds.
    ''' </summary>
    Public Function iFExistInTab(ByVal oTab As DataTable) As Boolean
        Dim existYes As Boolean = False
        If oTab Is Nothing Then
            Return existYes
        End If
        If oTab.Rows.Count <= 0 Then
            Return existYes
        End If
        Return True
    End Function
    Public Function CheckString() As String
        ' Produces a query that returns a single 'Y' row when a record with the same id, cid and
        ' indexid exists.
        Return "Select Top 1 'Y' from  " + TableName() + " Where " + GetOnlyidAnd()
    End Function
    Public Function CheckHaveRun() As String
        ' Resolves to the four-argument UpdateString, using id, cid and indexid as the where
        ' fields and excluding none.
        Return UpdateString(GetOnlyId(), "", True, True)
    End Function
    Public Function CheckNoHaveRun() As String
        ' Resolves to the first InsertString overload, with "id,cid,indexid" as the key list and
        ' no excluded fields.
        Return InsertString(GetOnlyId(), "", True, True)
    End Function
#Region "只复制值（源类中没有设置过的那些属性不处理）"
    ''' <summary>
    '''复制属性值：只复制源属性中设置过的属性，不会动到原属性中的其他属性
    ''' </summary>
    '''<param name="oInfo">复制的源类</param>
    Public Sub CopyValuesToMe(ByVal oInfo As Object)
        If oInfo Is Nothing Then
            Return
        End If
        Dim p As PropertyInfo
        Dim _InfoBase As InfoBase
        Dim ps As PropertyInfo()
        ps = oInfo.GetType().GetProperties()
        For Each p In ps
            _InfoBase = TryCast(p.GetValue(oInfo, Nothing), InfoBase)
            If Not _InfoBase Is Nothing Then
                ' Matching uses the source InfoBase's name rather than its property name. Names
                ' with no counterpart here are dropped by SetValue.
                SetValue(_InfoBase.name, _InfoBase.value)
            End If
        Next
    End Sub
    ''' <summary>
    ''' The composite key fields are shared by SetOnlyId, GetOnlyidAnd, CheckHaveRun and
    ''' CheckNoHaveRun. Changing this list changes the key used by all four.
    ''' </summary>
    Public Function GetOnlyId() As String
        Return "id,cid,indexid"
    End Function

#End Region

End Class
