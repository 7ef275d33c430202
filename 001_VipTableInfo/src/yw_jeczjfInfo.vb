' Holds one record of the yw_jeczjf table as twelve InfoBase field objects and builds SQL text for
' it. The constructors create each field with its default, then AddEvent hooks every field so that
' its change events surface as this object's ValueChanging and ValueChanged. Values come in
' through Convert from a DataRow or ArrayList, SetValue or CopyValuesToMe, and are read back by
' name through getValueS. They go out through Convert into a DataRow or into the insert, update,
' delete and select string builders. The insert and update builders first stamp chgdate and
' chgtime and rebuild onlyid from the key list id,cid,indexid, so calling them changes the object.
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Runtime.Serialization
Imports System.IO

''' <summary>
''' Serializable is what lets clone round-trip the object through BinaryFormatter, so every field it
''' holds, including each InfoBase, must be serializable too.
''' </summary>
<Serializable()> _
Public Class yw_jeczjfInfo
    ''' <summary>
    ''' The event backing fields are excluded from serialization, so subscribers of these events are
    ''' not carried into a clone; deserialization does not run New, so AddEvent is not called on the
    ''' clone either.
    ''' </summary>
    <NonSerialized()> Public Event ValueChanging(ByVal FieldName As String, ByVal value As Object)
    <NonSerialized()> Public Event ValueChanged(ByVal FieldName As String, ByVal value As Object)

    ''' <summary>
    ''' Selects which member of a field's InfoBase getValueS returns; the numbers matter only as
    ''' Select Case keys.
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

#Region "--- Private Method ---"
    ''' <summary>
    ''' Each field holds the InfoBase built for one column in New; the properties hand out these
    ''' same objects, so changing a returned InfoBase changes this record directly.
    ''' </summary>
    Private _id As InfoBase
    Private _pid As InfoBase
    Private _cid As InfoBase
    Private _indexid As InfoBase
    Private _state As InfoBase
    Private _cznumber As InfoBase
    Private _jfnumber As InfoBase
    Private _iftimes As InfoBase
    Private _onlyid As InfoBase
    Private _chgdate As InfoBase
    Private _chgtime As InfoBase
    Private _chgmode As InfoBase
#End Region

#Region " AddEvent "
    ''' <summary>
    ''' Walks every public property and subscribes to the events of each one holding an InfoBase; a
    ''' property that is Nothing at that moment is skipped by TryCast. It must run after all fields
    ''' are constructed, which is why both constructors call it last.
    ''' </summary>
    Private Sub AddEvent()
        Dim p As Reflection.PropertyInfo
        Dim CInfo As InfoBase = Nothing
        For Each p In Me.GetType.GetProperties
            CInfo = TryCast(p.GetValue(Me, Nothing), InfoBase)
            If CInfo IsNot Nothing Then
                AddHandler CInfo.ValueChanging, AddressOf VChanging
                AddHandler CInfo.ValueChanged, AddressOf VChanged
            End If
        Next
    End Sub
    ''' <summary>
    ''' Re-raises a field's event as this record's own with the field name and value unchanged, so a
    ''' listener can watch all twelve fields through one subscription.
    ''' </summary>
    Private Sub VChanging(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanging(FieldName, value)
    End Sub
    Private Sub VChanged(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanged(FieldName, value)
    End Sub
#End Region

#Region "--- Public Properties ---"
    ''' <summary>
    ''' 自身的ID
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property id() As InfoBase
        Get
            id = _id
        End Get
        Set(ByVal Value As InfoBase)
            ' An InfoBase assigned here was not present when AddEvent ran, so its events are not
            ' forwarded to this record's events.
            _id = Value
        End Set
    End Property
    ''' <summary>
    ''' 父级ID
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property pid() As InfoBase
        Get
            pid = _pid
        End Get
        Set(ByVal Value As InfoBase)
            _pid = Value
        End Set
    End Property
    ''' <summary>
    ''' 子级ID
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property cid() As InfoBase
        Get
            cid = _cid
        End Get
        Set(ByVal Value As InfoBase)
            _cid = Value
        End Set
    End Property
    ''' <summary>
    ''' 顺序ID
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property indexid() As InfoBase
        Get
            indexid = _indexid
        End Get
        Set(ByVal Value As InfoBase)
            _indexid = Value
        End Set
    End Property
    ''' <summary>
    ''' 本业务状态[Y/N]
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property state() As InfoBase
        Get
            state = _state
        End Get
        Set(ByVal Value As InfoBase)
            _state = Value
        End Set
    End Property
    ''' <summary>
    ''' 所要达到的储值金额
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property cznumber() As InfoBase
        Get
            cznumber = _cznumber
        End Get
        Set(ByVal Value As InfoBase)
            _cznumber = Value
        End Set
    End Property
    ''' <summary>
    ''' 赠送的积分数
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property jfnumber() As InfoBase
        Get
            jfnumber = _jfnumber
        End Get
        Set(ByVal Value As InfoBase)
            _jfnumber = Value
        End Set
    End Property
    ''' <summary>
    ''' 是否成倍赠送
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property iftimes() As InfoBase
        Get
            iftimes = _iftimes
        End Get
        Set(ByVal Value As InfoBase)
            _iftimes = Value
        End Set
    End Property
    ''' <summary>
    ''' 唯一值
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property onlyid() As InfoBase
        Get
            onlyid = _onlyid
        End Get
        Set(ByVal Value As InfoBase)
            _onlyid = Value
        End Set
    End Property
    ''' <summary>
    ''' 更新日期
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property chgdate() As InfoBase
        Get
            chgdate = _chgdate
        End Get
        Set(ByVal Value As InfoBase)
            _chgdate = Value
        End Set
    End Property
    ''' <summary>
    ''' 更新时间
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property chgtime() As InfoBase
        Get
            chgtime = _chgtime
        End Get
        Set(ByVal Value As InfoBase)
            _chgtime = Value
        End Set
    End Property
    ''' <summary>
    ''' 更新模式(N=New,C=Chg)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property chgmode() As InfoBase
        Get
            chgmode = _chgmode
        End Get
        Set(ByVal Value As InfoBase)
            _chgmode = Value
        End Set
    End Property
    ''' <summary>
    ''' 取当前的日期及时间
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetDateTime()
        ' DateTime.Now is read once so that the date and time parts come from the same instant;
        ' two separate reads could straddle midnight and pair a new date with an old time.
        Dim dNow As DateTime = DateTime.Now
        _chgdate.value = Format(dNow, "yyyy-MM-dd")
        _chgtime.value = Format(dNow, "HH:mm:ss")
        ' Clearing isChanged after writing keeps the timestamp from counting as an edit to either
        ' field.
        _chgdate.isChanged = False
        _chgtime.isChanged = False
    End Sub

#End Region

#Region "  生成唯一值onlyid 的字符串  "
    ''' <summary>
    ''' Rebuilds onlyid by concatenating the current values of the key fields named by GetOnlyId, in
    ''' that order and with no separator. Example: id "A1", cid "B2", indexid 3 gives "A1B23". A key
    ''' name that matches no property, or a key value that is Nothing, makes the ToString call fail.
    ''' </summary>
    Public Sub SetOnlyId()
        Dim strOnly As String = GetOnlyId()
        Dim aryOnly As String() = strOnly.Split(","c)
        Dim stmp As String
        ' Reset first because the loop appends with +=; without it the new key would be added onto
        ' the previous one.
        _onlyid.value = ""
        For Each stmp In aryOnly
            _onlyid.value += Me.getValue(stmp).ToString
        Next
    End Sub
#End Region

#Region "--- New ---"
    Public Sub New()
        _id = New InfoBase("id", "id", "", "自身的ID")
        _pid = New InfoBase("pid", "pid", "", "父级ID")
        _cid = New InfoBase("cid", "cid", "", "子级ID")
        ' indexid, cznumber and jfnumber start as the integer 0, while every other field starts as
        ' a string.
        _indexid = New InfoBase("indexid", "indexid", 0, "顺序ID")
        _state = New InfoBase("state", "state", "", "本业务状态[Y/N]")
        _cznumber = New InfoBase("cznumber", "cznumber", 0, "所要达到的储值金额")
        _jfnumber = New InfoBase("jfnumber", "jfnumber", 0, "赠送的积分数")
        _iftimes = New InfoBase("iftimes", "iftimes", "", "是否成倍赠送")
        _onlyid = New InfoBase("onlyid", "onlyid", "", "唯一值")
        _chgdate = New InfoBase("chgdate", "chgdate", "2000-01-01", "更新日期")
        _chgtime = New InfoBase("chgtime", "chgtime", "00:00:00", "更新时间")
        _chgmode = New InfoBase("chgmode", "chgmode", "N", "更新模式(N=New,C=Chg)")
        ' Called last so that every field exists before it is hooked.
        AddEvent()
    End Sub

    ''' <summary>
    ''' Uses the same defaults as the parameterless constructor; passing True also stamps chgdate
    ''' and chgtime with the current moment.
    ''' </summary>
    Public Sub New(ByVal dDate As Boolean)
        _id = New InfoBase("id", "id", "", "自身的ID")
        _pid = New InfoBase("pid", "pid", "", "父级ID")
        _cid = New InfoBase("cid", "cid", "", "子级ID")
        _indexid = New InfoBase("indexid", "indexid", 0, "顺序ID")
        _state = New InfoBase("state", "state", "", "本业务状态[Y/N]")
        _cznumber = New InfoBase("cznumber", "cznumber", 0, "所要达到的储值金额")
        _jfnumber = New InfoBase("jfnumber", "jfnumber", 0, "赠送的积分数")
        _iftimes = New InfoBase("iftimes", "iftimes", "", "是否成倍赠送")
        _onlyid = New InfoBase("onlyid", "onlyid", "", "唯一值")
        _chgdate = New InfoBase("chgdate", "chgdate", "2000-01-01", "更新日期")
        _chgtime = New InfoBase("chgtime", "chgtime", "00:00:00", "更新时间")
        _chgmode = New InfoBase("chgmode", "chgmode", "N", "更新模式(N=New,C=Chg)")
        ' Runs before AddEvent, so the stamping cannot reach listeners of this record's events.
        If dDate = True Then SetDateTime()
        AddEvent()
    End Sub
#End Region

    Public Function TableName() As String
        ' The surrounding spaces let callers place the name directly between other SQL words, as
        ' CheckString does.
        Return " yw_jeczjf "
    End Function

#Region "--- Clone ---"
    Public Function clone() As yw_jeczjfInfo
        ' Copies by serializing the whole object graph to memory and reading it back, which yields
        ' new InfoBase objects rather than shared references.
        Dim MStream As New MemoryStream()
        Dim BFormatter As New BinaryFormatter(Nothing, _
                    New StreamingContext(StreamingContextStates.Clone))

        BFormatter.Serialize(MStream, Me)
        ' The stream must be rewound after writing, because deserializing from the end position
        ' would find no data.
        MStream.Seek(0, SeekOrigin.Begin)

        clone = CType(BFormatter.Deserialize(MStream), yw_jeczjfInfo)
        MStream.Close()
    End Function
#End Region

#Region " Get one value by private Name  @getValue"
    ''' <summary>
    ''' Each of these wrappers picks one InfoBase member through getValueS; for example,
    ''' getOldValue("ID") returns the old value of the id field.
    ''' </summary>
    Public Function getValue(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.Value)
    End Function
    Public Function getOldValue(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.OldValue)
    End Function
    Public Function getValueDescriptor(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.Descriptor)
    End Function
    Public Function getValueVisible(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.Visible)
    End Function
    Public Function getValueFieldName(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.FieldName)
    End Function
    Public Function getValueIsChanged(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.IsChanged)
    End Function
    Public Function getValueType(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.ValueType)
    End Function
    ''' <summary>
    ''' Matches sName against the public property names without regard to case, so "CZNUMBER" and
    ''' "cznumber" find the same field. Returns Nothing when no property matches. It also returns
    ''' Nothing when GetValueOne is outside the seven enum values, because the Select Case has no
    ''' Else and the loop runs on to the end.
    ''' </summary>
    Public Function getValueS(ByVal sName As String, ByVal GetValueOne As ValueOne) As Object
        Dim p As Reflection.PropertyInfo
        Dim CInfo As InfoBase
        For Each p In Me.GetType.GetProperties
            If UCase(p.Name) = UCase(sName) Then
                CInfo = CType(p.GetValue(Me, Nothing), InfoBase)
                Select Case GetValueOne
                    Case ValueOne.Value : Return CInfo.value
                    Case ValueOne.OldValue : Return CInfo.oldvalue
                    Case ValueOne.ValueType : Return CInfo.valueType()
                    Case ValueOne.Descriptor : Return CInfo.Descriptor
                    Case ValueOne.FieldName : Return CInfo.fieldName
                    Case ValueOne.Visible : Return CInfo.visible
                    Case ValueOne.IsChanged : Return CInfo.isChanged
                End Select
            End If
        Next
        Return Nothing
    End Function
#End Region

#Region "  生成insert 的字符串  @InsertString "
    ''' <summary>
    ''' 生成insert 的字符串
    ''' </summary>
    ''' <param name="sOnlyidList">唯一建值的列表  如：id,eid >> where id=@id and eid=@eid </param>
    ''' <param name="sNoInsert">不添加的字段列表  sNoUpDate="eid" ,"cname,ename",</param>
    ''' <param name="dAutoOnlyid">是否自动产生唯一ID </param>
    ''' <param name="dAutoChgDate">自动更新日期时间 </param>
    ''' <returns>b=cname,c=name where</returns>
    ''' <remarks></remarks>
    Public Function InsertString(ByVal sOnlyidList As String, ByVal sNoInsert As String, _
                                 Optional ByVal dAutoOnlyid As Boolean = True, _
                                 Optional ByVal dAutoChgDate As Boolean = True) As String
        ' Stamping and key generation both happen before MakeDbInsert reads the object; with the
        ' defaults, each call changes chgdate, chgtime and onlyid.
        If dAutoChgDate = True Then SetDateTime()
        If dAutoOnlyid = True Then SetOnlyId()
        Return MakeDbInsert(Me, Nothing, sOnlyidList, sNoInsert)
    End Function
    ''' <summary>
    ''' Differs from the first overload only in passing sOnlyId on to MakeDbInsert instead of
    ''' Nothing.
    ''' </summary>
    Public Function InsertString(ByVal sOnlyId As String, ByVal sOnlyidList As String, _
                                 ByVal sNoInsert As String, _
                                 Optional ByVal dAutoOnlyid As Boolean = True, _
                                 Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate = True Then SetDateTime()
        If dAutoOnlyid = True Then SetOnlyId()
        Return MakeDbInsert(Me, sOnlyId, sOnlyidList, sNoInsert)
    End Function
#End Region

#Region "  生成update 的字符串  @UpdateString "
    ''' <summary>
    ''' 生成update 的字符串 
    ''' </summary>
    ''' <param name="sUpdateString">想要更新后的值，默认直接取的this.值</param>
    ''' <param name="sWhereFieldList">作为条件的字段列表  如：id,eid >> where id=@id and eid=@eid </param>
    ''' <param name="sNoUpDate">如果发生更新不更新的字段列表  如：作为条件的字段 </param>
    ''' <param name="sWhere">想直接写WHERE 条件</param>
    ''' <param name="dAutoOnlyid">是否自动产生唯一ID </param>
    ''' <param name="dAutoChgDate">自动更新日期时间 </param>
    ''' <returns>b=cname,c=name where id='10'</returns>
    ''' <remarks></remarks>
    Public Function UpdateString(ByVal sUpdateString As String, ByVal sWhereFieldList As String, ByVal sNoUpDate As String, ByVal sWhere As String, _
                                 Optional ByVal dAutoOnlyid As Boolean = True, _
                                 Optional ByVal dAutoChgDate As Boolean = True) As String
        ' Has the same side effects as InsertString: unless the flags are False, the object is
        ' stamped and onlyid is rebuilt before MakeDbUpdate reads it.
        If dAutoChgDate = True Then SetDateTime()
        If dAutoOnlyid = True Then SetOnlyId()
        Return MakeDbUpdate(Me, sUpdateString, sWhereFieldList, sNoUpDate, sWhere)
    End Function
    ''' <summary>
    ''' 生成update 的字符串 
    ''' </summary>
    ''' <param name="sWhereFieldList">作为条件的字段列表  如：id,eid >> where id=@id and eid=@eid </param>
    ''' <param name="sNoUpDate">如果发生更新不更新的字段列表  如：作为条件的字段 </param>
    ''' <param name="dAutoOnlyid">是否自动产生唯一ID </param>
    ''' <param name="dAutoChgDate">自动更新日期时间 </param>
    ''' <returns>b=cname,c=name where id='10'</returns>
    ''' <remarks></remarks>
    Public Function UpdateString(ByVal sWhereFieldList As String, ByVal sNoUpDate As String, _
                                 Optional ByVal dAutoOnlyid As Boolean = True, _
                                 Optional ByVal dAutoChgDate As Boolean = True) As String
        ' Passes Nothing for both the explicit update values and the explicit where text, so
        ' MakeDbUpdate works from sWhereFieldList and sNoUpDate alone.
        If dAutoChgDate = True Then SetDateTime()
        If dAutoOnlyid = True Then SetOnlyId()
        Return MakeDbUpdate(Me, Nothing, sWhereFieldList, sNoUpDate, Nothing)
    End Function
#End Region

#Region "  生成delete 的字符串  @DeleteString "
    ''' <summary>
    ''' 生成delete 的字符串
    ''' </summary>
    ''' <param name="sWhere">delete where 之后的值 如果为空 则删除整个表</param>
    ''' <returns>Delete from xy_dba....  where</returns>
    ''' <remarks></remarks>
    Public Function DeleteString(ByVal sWhere) As String
        ' sWhere has no declared type, so it arrives as Object and is handled late-bound. A
        ' condition gets " Where " only if it is non-empty and does not already contain WHERE in
        ' any letter case. Example: "id='1'" yields "Delete from yw_jeczjf  Where id='1'", while
        ' "" yields "Delete from yw_jeczjf ", which has no condition and removes every row.
        If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
            DeleteString = " Where " + sWhere
        Else
            DeleteString = sWhere
        End If
        DeleteString = "Delete from yw_jeczjf " & DeleteString

    End Function
#End Region

#Region "--- Public Method GetOneString--"
    ''' <summary>
    ''' 返回一条记录的SQL字符串
    ''' </summary>
    ''' <param name="sSelect">一行记录 ：如 * 或 id,name </param>
    ''' <param name="sWhere">Where 之后的内容 如果为空则记录中的所有记录，
    ''' 通常应该加个条件。</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetOneString(ByVal sSelect As String, ByVal sWhere As String) As String
        Return GetOne(sSelect, sWhere, Nothing, Nothing)
    End Function
    ''' <summary>
    ''' Passing Nothing as sWhere makes GetOne build its condition from sFieldList and sValueList
    ''' through GetSelectWhere.
    ''' </summary>
    Public Function GetOneString(ByVal sSelect As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Return GetOne(sSelect, Nothing, sFieldList, sValueList)
    End Function
#End Region

#Region "--- Public Method GetMoreString--"
    ''' <summary>
    ''' 返回记录的SQL字符串
    ''' </summary>
    ''' <param name="sSelect">一行记录 ：如 * 或 id,name </param>
    ''' <param name="sWhere">Where 之后的内容 如果为空则记录中的所有记录，
    ''' 通常应该加个条件。</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetMoreString(ByVal sSelect As String, ByVal sWhere As String) As String
        Return GetMore(sSelect, sWhere, Nothing, Nothing)
    End Function
    Public Function GetMoreString(ByVal sSelect As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Return GetMore(sSelect, Nothing, sFieldList, sValueList)
    End Function
#End Region

#Region "--- private Method GetOne ---"
    ''' <summary>
    ''' 返回一条记录的SQL字符串，
    ''' </summary>
    ''' <param name="sSelect">一行记录 ：如 * 或 id,name </param>
    ''' <param name="sWhere">Where 之后的内容 如果为空则记录中的所有记录，
    ''' 通常应该加个条件。</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetOne(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim sKeyValues As String = ""
        Try
            ' The route depends on Nothing, not on emptiness: an empty string skips GetSelectWhere
            ' and produces a query with no condition at all.
            If sWhere Is Nothing Then
                sKeyValues = GetSelectWhere(sFieldList, sValueList)
            Else

                ' Handles WHERE as DeleteString does: a bare condition is prefixed, and one that
                ' already contains WHERE is used as given.
                If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
                    sKeyValues = " Where " + sWhere
                Else
                    sKeyValues = sWhere
                End If
            End If
            ' Top 1 limits the result to a single row.
            GetOne = "Select Top 1 " & sSelect & " from yw_jeczjf " & sKeyValues
        Catch ex As Exception
            ' Any failure, including one inside GetSelectWhere, is rethrown as
            ' ApplicationException with the original kept as the inner exception.
            Throw New ApplicationException(ex.Message, ex)
        Finally
        End Try
    End Function
#End Region

#Region "--- private Method GetMore ---"
    ''' <summary>
    ''' 返回记录的SQL字符串，
    ''' </summary>
    ''' <param name="sSelect">一行记录 ：如 * 或 id,name </param>
    ''' <param name="sWhere">Where 之后的内容 如果为空则记录中的所有记录，
    ''' 通常应该加个条件。</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetMore(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim sKeyValues As String = ""
        Try
            If sWhere Is Nothing Then
                sKeyValues = GetSelectWhere(sFieldList, sValueList)
            Else
                If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
                    sKeyValues = " Where " + sWhere
                Else
                    sKeyValues = sWhere
                End If
            End If
            ' Differs from GetOne only in leaving out Top 1, so every matching row is returned.
            GetMore = "Select  " & sSelect & " from yw_jeczjf " & sKeyValues
        Catch ex As Exception
            Throw New ApplicationException(ex.Message, ex)
        Finally
        End Try
    End Function
#End Region


    ''' <summary>
    ''' Loads this same instance from the row and returns Me, not a new object. Columns are matched
    ''' by lower-cased name against the property names, so "ID" finds id. Columns with no property
    ''' are skipped, and fields with no column keep their earlier values. Returns Nothing if not a
    ''' single column matched.
    ''' </summary>
    Public Function Convert(ByVal dRow As DataRow) As yw_jeczjfInfo
        If dRow Is Nothing Then Return Nothing
        Dim p As Reflection.PropertyInfo
        Dim c As DataColumn
        Dim CInfo As InfoBase
        Dim rtn As Boolean = False
        For Each c In dRow.Table.Columns
            p = Me.GetType.GetProperty(LCase(c.ColumnName))
            If Not p Is Nothing Then
                CInfo = CType(p.GetValue(Me, Nothing), InfoBase)
                ' The value is read by the InfoBase field name rather than by c.ColumnName, so
                ' that field name must also be a column of the row's table; a database null
                ' arrives as DBNull.Value.
                CInfo.value = dRow(CInfo.fieldName)
                ' Setting value and oldvalue to the same value and clearing isChanged makes the
                ' loaded record start with no pending changes.
                CInfo.oldvalue = dRow(CInfo.fieldName)
                CInfo.isChanged = False
                CInfo.visible = True
                rtn = True
            End If
        Next
        If rtn Then
            Return Me
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Items are read late-bound through their name and value members. As with the DataRow overload,
    ''' Me comes back only when an item matched a property.
    ''' </summary>
    Public Function Convert(ByVal Reader As ArrayList) As yw_jeczjfInfo
        If Reader Is Nothing Then Return Nothing
        Dim p As Reflection.PropertyInfo
        Dim CInfo As InfoBase
        Dim i As Integer
        Dim rtn As Boolean = False
        For i = 0 To Reader.Count - 1
            ' GetProperty is case-sensitive, so the name is lower-cased to match the
            ' all-lower-case property names.
            p = Me.GetType.GetProperty(LCase(Reader(i).name))
            If Not p Is Nothing Then
                CInfo = CType(p.GetValue(Me, Nothing), InfoBase)
                CInfo.value = Reader(i).value
                CInfo.oldvalue = Reader(i).value
                CInfo.isChanged = False
                CInfo.visible = True
                rtn = True
            End If
        Next
        If rtn Then
            Return Me
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' 将信息 转换到 DataRow 中
    ''' </summary>
    ''' <param name="_yw_jeczjfInfo"></param>
    ''' <param name="dRow">如果为空则不会转化</param>
    ''' <remarks></remarks>
    Public Sub Convert(ByVal _yw_jeczjfInfo As yw_jeczjfInfo, ByRef dRow As DataRow)
        ' Copies in the other direction. Each column of dRow whose lower-cased name is a property
        ' of _yw_jeczjfInfo receives that field's value after ReturnValue. The info passed in is
        ' read rather than Me, and columns with no matching property are left as they were.
        If dRow Is Nothing Then Return
        Dim p As Reflection.PropertyInfo
        Dim c As DataColumn
        Dim CInfo As InfoBase
        Dim rtn As Boolean = False
        For Each c In dRow.Table.Columns
            p = _yw_jeczjfInfo.GetType.GetProperty(LCase(c.ColumnName))
            If Not p Is Nothing Then
                CInfo = CType(p.GetValue(_yw_jeczjfInfo, Nothing), InfoBase)
                dRow(CInfo.fieldName) = ReturnValue(CInfo.value)
            End If
        Next
    End Sub

    ''' <summary>
    ''' 设置某值，对象中必须包含此值，否则不设置
    ''' </summary>
    ''' <param name="sName">字段名</param>
    ''' <param name="value">对象的值</param>
    ''' <remarks></remarks>
    Public Sub SetValue(ByVal sName As String, ByVal value As Object)
        ' Stops at the first match, ignoring case; an unknown name leaves the record unchanged
        ' without an error. Only value is written, and oldvalue is not touched here.
        Dim p As Reflection.PropertyInfo
        Dim CInfo As InfoBase
        Dim i As Integer
        Dim pArray() As Reflection.PropertyInfo = Me.GetType.GetProperties
        For i = 0 To pArray.Length - 1
            p = pArray(i)
            If UCase(p.Name) = UCase(sName) Then
                CInfo = CType(p.GetValue(Me, Nothing), InfoBase)
                CInfo.value = value
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' 恢复自己的值为最原始的数据库的值，也就是更新前的值
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub AcceptChanges()
        ' Makes the current values the new baseline by copying value into oldvalue for every
        ' property; value itself and isChanged are not changed here.
        Dim p As Reflection.PropertyInfo
        Dim CInfo As InfoBase
        Dim i As Integer
        Dim pArray() As Reflection.PropertyInfo = Me.GetType.GetProperties
        For i = 0 To pArray.Length - 1
            p = pArray(i)
            CInfo = CType(p.GetValue(Me, Nothing), InfoBase)
            CInfo.oldvalue = CInfo.value
        Next
    End Sub

#Region "-- 获取Onlyid and"
    ''' <summary>
    ''' Hands this record and the key list to MakeOnlyidString, whose result CheckString uses as its
    ''' condition.
    ''' </summary>
    Public Function GetOnlyidAnd() As String
        Return MakeOnlyidString(Me, GetOnlyId)
    End Function
#End Region

#Region "--- 是否存在某表中,会自动加入self关联条件 ---"
    ''' <summary>
    ''' Returns True whenever the table is non-null and has at least one row; the contents of the
    ''' rows are not examined.
    ''' </summary>
    Public Function iFExistInTab(ByVal oTab As DataTable) As Boolean
        Dim rtn As Boolean = False
        If oTab Is Nothing Then Return rtn
        If oTab.Rows.Count <= 0 Then Return rtn
        Return True
    End Function
#End Region

#Region "获得检查string  insert/update"
    ''' <summary>
    ''' 获得检查string  insert/update
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CheckString() As String
        ' Builds a probe that returns a single 'Y' when any row satisfies the key condition from
        ' GetOnlyidAnd; the text reads "Select Top 1 'Y' from   yw_jeczjf  Where " followed by
        ' that condition.
        Return "Select Top 1 'Y' from  " & TableName() & " Where " & GetOnlyidAnd()
    End Function
#End Region

#Region "修改已存在的记录"
    Public Function CheckHaveRun() As String
        ' With two string arguments this binds to the second UpdateString overload. The key
        ' field list becomes sWhereFieldList and no field is excluded from the update.
        Return UpdateString(GetOnlyId, "")
    End Function
#End Region

#Region "修改不存在的记录"
    Public Function CheckNoHaveRun() As String
        ' Two strings bind to the first InsertString overload, so the key list becomes sOnlyidList
        ' and sNoInsert is empty; the defaults also stamp the date and time and rebuild onlyid.
        Return InsertString(GetOnlyId(), "")
    End Function
#End Region

#Region "根据MODEL中的唯一ID索引中填充自己的ITEM ID信息"
    ''' <summary>
    ''' Copies values from any object by reflection: each of its public properties that holds an
    ''' InfoBase is passed to SetValue under that InfoBase's name. Properties of other types are
    ''' skipped by TryCast, and names this record lacks are ignored by SetValue.
    ''' </summary>
    Public Sub CopyValuesToMe(ByVal oInfo As Object)
        If oInfo Is Nothing Then Return
        Dim p As Reflection.PropertyInfo
        Dim CInfo As InfoBase
        Dim pArray() As Reflection.PropertyInfo = oInfo.GetType.GetProperties
        For Each p In pArray
            CInfo = TryCast(p.GetValue(oInfo, Nothing), InfoBase)
            If Not CInfo Is Nothing Then
                SetValue(CInfo.name, CInfo.value)
            End If
        Next
    End Sub
#End Region

#Region "--- 唯一键 ---"
    ''' <summary>
    ''' This key list is used by SetOnlyId, GetOnlyidAnd, CheckHaveRun and CheckNoHaveRun; its order
    ''' sets the order in which SetOnlyId concatenates the values.
    ''' </summary>
    Public Function GetOnlyId() As String
        Return "id,cid,indexid"
    End Function
#End Region

End Class
