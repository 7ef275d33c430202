' sms_ywInfo holds one sms_yw record as thirteen InfoBase objects, each carrying a value, an old
' value, a change flag and other attributes. Reflection over the class's public properties gives
' access by name, so a text name reaches its InfoBase without a per-field switch. Rows come in
' through the Convert overloads, are edited through SetValue or the properties, and go out as SQL
' text built by concatenation or by the SharedTools helpers. Before building insert or update
' text, chgdate and chgtime are stamped with the current time and onlyid is rebuilt from pid and
' id, unless the caller turns that off. The constructors create every InfoBase and then subscribe
' to them, and all later members depend on those objects.
Imports System.Reflection
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Runtime.Serialization
Imports System.IO

''' <summary>
''' clone deep-copies through BinaryFormatter. Every field, including each InfoBase, must stay
''' serializable. Handlers attached to the events are left out of the copy.
''' </summary>
<Serializable()>
Public Class sms_ywInfo
    <NonSerialized()> Public Event ValueChanging(ByVal FieldName As String, ByVal value As Object)
    <NonSerialized()> Public Event ValueChanged(ByVal FieldName As String, ByVal value As Object)
    ''' <summary>
    ''' Selects which InfoBase attribute getValueS returns; the public getValue… wrappers each pass
    ''' one member.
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
    ''' Subscribes to the events of each InfoBase that a public property currently returns;
    ''' properties returning Nothing are skipped by the TryCast. Only objects present at this moment
    ''' are wired, so an InfoBase assigned later through a setter raises nothing on this object.
    ''' </summary>
    Private Sub AddEvent()
        Dim info As InfoBase = Nothing
        For Each Played As PropertyInfo In Me.GetType().GetProperties()
            info = TryCast(Played.GetValue(Me, Nothing), InfoBase)
            If info IsNot Nothing Then
                AddHandler info.ValueChanging, New InfoBase.ValueChangingEventHandler(AddressOf VChanging)
                AddHandler info.ValueChanged, New InfoBase.ValueChangedEventHandler(AddressOf VChanged)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Relays a field-level event unchanged, so listeners on sms_ywInfo hear changes to any of its
    ''' fields with that field's name.
    ''' </summary>
    Private Sub VChanging(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanging(FieldName, value)
    End Sub
    Private Sub VChanged(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanged(FieldName, value)
    End Sub
    ''' <summary>
    ''' Every public property of this class returns an InfoBase, and the reflection loops in
    ''' getValueS and AcceptChanges DirectCast each one; a public property of another type would
    ''' make those casts throw.
    ''' </summary>
    Private _pid As InfoBase
    Public Property pid() As InfoBase
        Get
            Return Me._pid
        End Get
        Set(ByVal Value As InfoBase)
            Me._pid = Value
        End Set
    End Property
    Private _id As InfoBase
    Public Property id() As InfoBase
        Get
            Return Me._id
        End Get
        Set(ByVal Value As InfoBase)
            Me._id = Value
        End Set
    End Property
    Private _cid As InfoBase
    Public Property cid() As InfoBase
        Get
            Return Me._cid
        End Get
        Set(ByVal Value As InfoBase)
            Me._cid = Value
        End Set
    End Property
    Private _indexid As InfoBase
    Public Property indexid() As InfoBase
        Get
            Return Me._indexid
        End Get
        Set(ByVal Value As InfoBase)
            Me._indexid = Value
        End Set
    End Property
    Private _state As InfoBase
    Public Property state() As InfoBase
        Get
            Return Me._state
        End Get
        Set(ByVal Value As InfoBase)
            Me._state = Value
        End Set
    End Property
    Private _type As InfoBase
    Public Property type() As InfoBase
        Get
            Return Me._type
        End Get
        Set(ByVal Value As InfoBase)
            Me._type = Value
        End Set
    End Property
    Private _modeid As InfoBase
    Public Property modeid() As InfoBase
        Get
            Return Me._modeid
        End Get
        Set(ByVal Value As InfoBase)
            Me._modeid = Value
        End Set
    End Property
    Private _senddata As InfoBase
    Public Property senddata() As InfoBase
        Get
            Return Me._senddata
        End Get
        Set(ByVal Value As InfoBase)
            Me._senddata = Value
        End Set
    End Property
    Private _sendtime As InfoBase
    Public Property sendtime() As InfoBase
        Get
            Return Me._sendtime
        End Get
        Set(ByVal Value As InfoBase)
            Me._sendtime = Value
        End Set
    End Property
    Private _onlyid As InfoBase
    Public Property onlyid() As InfoBase
        Get
            Return Me._onlyid
        End Get
        Set(ByVal Value As InfoBase)
            Me._onlyid = Value
        End Set
    End Property
    Private _chgdate As InfoBase
    Public Property chgdate() As InfoBase
        Get
            Return Me._chgdate
        End Get
        Set(ByVal Value As InfoBase)
            Me._chgdate = Value
        End Set
    End Property
    Private _chgtime As InfoBase
    Public Property chgtime() As InfoBase
        Get
            Return Me._chgtime
        End Get
        Set(ByVal Value As InfoBase)
            Me._chgtime = Value
        End Set
    End Property
    Private _chgmode As InfoBase
    Public Property chgmode() As InfoBase
        Get
            Return Me._chgmode
        End Get
        Set(ByVal Value As InfoBase)
            Me._chgmode = Value
        End Set
    End Property

    ''' <summary>
    ''' Both fields take one DateTime.Now reading, so date and time describe the same instant. The
    ''' flags are cleared after assignment, so these two fields report as unchanged whatever the
    ''' value setter did to them.
    ''' </summary>
    Public Sub SetDateTime()
        Dim dNow As DateTime = DateTime.Now
        _chgdate.value = Format(dNow, "yyyy-MM-dd")
        _chgtime.value = Format(dNow, "HH:mm:ss")
        _chgdate.isChanged = False
        _chgtime.isChanged = False
    End Sub
    ''' <summary>
    ''' Concatenates the values of the fields listed by GetOnlyId, in list order and with no
    ''' separator. For example, pid "A" and id "7" give onlyid "A7".
    ''' </summary>
    Public Sub SetOnlyId()
        Dim sOnly As String = GetOnlyId()
        Dim aOnly As String()
        aOnly = sOnly.Split(","c)
        ' Reset first because the loop below appends to the current value.
        _onlyid.value = ""
        For Each so As String In aOnly
            _onlyid.value += getValue(so).ToString
        Next
    End Sub

    ''' <summary>
    ''' Creates each field with its default value. chgdate, chgtime and chgmode start with fixed
    ''' defaults rather than the current time, and indexid starts numeric 0 while the others start
    ''' as empty strings.
    ''' </summary>
    Public Sub New()
        _pid = New InfoBase("pid", "pid", "", "父级ID")
        _id = New InfoBase("id", "id", "", "自身的ID")
        _cid = New InfoBase("cid", "cid", "", "子级ID")
        _indexid = New InfoBase("indexid", "indexid", 0, "顺序ID")
        _state = New InfoBase("state", "state", "", "本业务状态[Y/N]")
        _type = New InfoBase("type", "type", "", "短信类型[生日短信.消费短信,储")
        _modeid = New InfoBase("modeid", "modeid", "", "modeid")
        _senddata = New InfoBase("senddata", "senddata", "", "循环周期[1,2,3,4,5,6,7,8,9,10")
        _sendtime = New InfoBase("sendtime", "sendtime", "", "开始似时间")
        _onlyid = New InfoBase("onlyid", "onlyid", "", "唯一值")
        _chgdate = New InfoBase("chgdate", "chgdate", "2000-01-01", "更新日期")
        _chgtime = New InfoBase("chgtime", "chgtime", "00:00:00", "更新时间")
        _chgmode = New InfoBase("chgmode", "chgmode", "N", "更新模式(N=New,C=Chg)")
        AddEvent()
    End Sub
    ''' <summary>
    ''' Passing True stamps the current date and time instead of keeping the chgdate and chgtime
    ''' defaults.
    ''' </summary>
    Public Sub New(ByVal dDate As Boolean)
        _pid = New InfoBase("pid", "pid", "", "父级ID")
        _id = New InfoBase("id", "id", "", "自身的ID")
        _cid = New InfoBase("cid", "cid", "", "子级ID")
        _indexid = New InfoBase("indexid", "indexid", 0, "顺序ID")
        _state = New InfoBase("state", "state", "", "本业务状态[Y/N]")
        _type = New InfoBase("type", "type", "", "短信类型[生日短信.消费短信,储")
        _modeid = New InfoBase("modeid", "modeid", "", "modeid")
        _senddata = New InfoBase("senddata", "senddata", "", "循环周期[1,2,3,4,5,6,7,8,9,10")
        _sendtime = New InfoBase("sendtime", "sendtime", "", "开始似时间")
        _onlyid = New InfoBase("onlyid", "onlyid", "", "唯一值")
        _chgdate = New InfoBase("chgdate", "chgdate", "2000-01-01", "更新日期")
        _chgtime = New InfoBase("chgtime", "chgtime", "00:00:00", "更新时间")
        _chgmode = New InfoBase("chgmode", "chgmode", "N", "更新模式(N=New,C=Chg)")
        ' Stamping runs before AddEvent, so these assignments raise nothing through this object's
        ' events.
        If dDate Then
            SetDateTime()
        End If
        AddEvent()
    End Sub
    ''' <summary>
    ''' The padding spaces let the result be concatenated directly between SQL keywords, as
    ''' CheckString does.
    ''' </summary>
    Public Function TableName() As String
        Return " sms_yw "
    End Function
    Public Function clone() As sms_ywInfo
        Dim m_Stream As New MemoryStream()
        Dim Formatter As New BinaryFormatter(DirectCast(Nothing, ISurrogateSelector), New StreamingContext(StreamingContextStates.Clone))
        Formatter.Serialize(m_Stream, Me)
        ' The stream must be rewound to its start before Deserialize can read back what Serialize
        ' just wrote.
        m_Stream.Seek(0, SeekOrigin.Begin)
        clone = DirectCast(Formatter.Deserialize(m_Stream), sms_ywInfo)
        m_Stream.Close()
    End Function
    ''' <summary>
    ''' The wrappers below differ only in the ValueOne member they pass to getValueS.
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
    ''' Properties are matched case-insensitively through UCase, so "PID" and "pid" reach the same
    ''' field.
    ''' </summary>
    Public Function getValueS(ByVal sName As String, ByVal GetValueOne As ValueOne) As Object
        Dim oP As PropertyInfo
        For Each oP In Me.GetType().GetProperties()
            If UCase(oP.Name) = UCase(sName) Then
                Dim oV As InfoBase = DirectCast(oP.GetValue(Me, Nothing), InfoBase)
                Select Case GetValueOne
                    Case ValueOne.Value
                        Return oV.value
                    Case ValueOne.OldValue
                        Return oV.OldValue
                    Case ValueOne.ValueType
                        Return oV.valueType
                    Case ValueOne.Descriptor
                        Return oV.Descriptor
                    Case ValueOne.FieldName
                        Return oV.fieldName
                    Case ValueOne.Visible
                        Return oV.visible
                    Case ValueOne.IsChanged
                        Return oV.isChanged
                End Select
            End If
        Next
        ' Reached when no property name matches sName, so an unknown name yields Nothing instead
        ' of an error.
        Return Nothing
    End Function

    '得到插入的语句
    Public Function InsertString(ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        ' The current time is stamped before onlyid is rebuilt, and both happen before the insert
        ' text is generated, so the statement contains the refreshed values.
        If dAutoChgDate Then
            SetDateTime()
        End If
        If dAutoOnlyid Then
            SetOnlyId()
        End If
        ' This overload passes Nothing where the other overload passes an explicit sOnlyId.
        Return SharedTools.MakeDbInsert(Me, Nothing, sOnlyidList, sNoInsert)
    End Function
    '得到插入的语句
    Public Function InsertString(ByVal sOnlyId As String, ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then
            SetDateTime()
        End If
        If dAutoOnlyid Then
            SetOnlyId()
        End If
        Return SharedTools.MakeDbInsert(Me, sOnlyId, sOnlyidList, sNoInsert)
    End Function
    Public Function UpdateString(ByVal sUpdateString As String, ByVal sWhereFieldList As String, ByVal sNoUpDate As String, ByVal sWhere As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        ' Refreshes the values in the same order as the insert builders, before the update text is
        ' generated.
        If dAutoChgDate Then
            SetDateTime()
        End If
        If dAutoOnlyid Then
            SetOnlyId()
        End If
        ' Passes the caller's update text and where clause through to MakeDbUpdate.
        Return SharedTools.MakeDbUpdate(Me, sUpdateString, sWhereFieldList, sNoUpDate, sWhere)
    End Function
    Public Function UpdateString(ByVal sWhereFieldList As String, ByVal sNoUpDate As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then
            SetDateTime()
        End If
        If dAutoOnlyid Then
            SetOnlyId()
        End If
        ' Passes Nothing for both the update text and the where clause, so MakeDbUpdate builds
        ' from the field lists alone.
        Return SharedTools.MakeDbUpdate(Me, Nothing, sWhereFieldList, sNoUpDate, Nothing)
    End Function
    '删除语句
    Public Function DeleteString(ByVal sWhere) As String
        Dim sReWhere As String
        ' Adds the keyword only when the text lacks WHERE in any letter case and is not empty. For
        ' example, "id='5'" becomes " Where id='5'", while an empty string leaves the statement
        ' with no filter.
        If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
            sReWhere = " Where " + sWhere
        Else
            sReWhere = sWhere
        End If
        Return "Delete from sms_yw " & sReWhere
    End Function
    Public Function GetOneString(ByVal sSelect As String, ByVal sWhere As String) As String
        Return GetOne(sSelect, sWhere, Nothing, Nothing)
    End Function
    Public Function GetOneString(ByVal sSelect As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Return GetOne(sSelect, Nothing, sFieldList, sValueList)
    End Function
    Public Function GetMoreString(ByVal sSelect As String, ByVal sWhere As String) As String
        Return GetMore(sSelect, sWhere, Nothing, Nothing)
    End Function
    Public Function GetMoreString(ByVal sSelect As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Return GetMore(sSelect, Nothing, sFieldList, sValueList)
    End Function
    Private Function GetOne(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim sReWhere As String = ""
        Try
            ' A Nothing sWhere switches to building the condition from the parallel field and
            ' value lists. An empty string still takes the literal branch and produces no
            ' condition.
            If sWhere Is Nothing Then
                sReWhere = SharedTools.GetSelectWhere(sFieldList, sValueList)
            Else
                If UCase(sWhere).Contains("WHERE") = False And sWhere <> "" Then
                    sReWhere = " Where " & sWhere
                Else
                    sReWhere = sWhere
                End If
            End If
            ' Top 1 limits the result to a single row. GetMore builds the same text without that
            ' limit.
            Return "Select Top 1 " & sSelect & " from sms_yw " & sReWhere
        Catch ex As Exception
            ' Rethrows as ApplicationException, keeping the original message and the original
            ' exception as the inner one.
            Throw New ApplicationException(ex.Message, ex)
        Finally
        End Try
    End Function
    Private Function GetMore(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim sReWhere As String = ""
        Try
            If sWhere Is Nothing Then
                sReWhere = SharedTools.GetSelectWhere(sFieldList, sValueList)
            Else
                If UCase(sWhere).Contains("WHERE") = False And sWhere <> "" Then
                    sReWhere = " Where " & sWhere
                Else
                    sReWhere = sWhere
                End If
            End If
            Return "Select  " & sSelect & " from sms_yw " & sReWhere
        Catch ex As Exception
            Throw New ApplicationException(ex.Message, ex)
        Finally
        End Try
    End Function
    '将行赋值到本信息中 
    Public Function Convert(ByVal dRow As DataRow) As sms_ywInfo

        ' A Nothing row gives Nothing, the same result as a row whose columns match no field.
        If dRow Is Nothing Then
            Return Nothing
        End If

        Dim dFind As Boolean
        dFind = False
        For Each field As DataColumn In dRow.Table.Columns
            ' GetProperty is case-sensitive by default, so the column name is lower-cased to match
            ' the lower-case property names. A column with no matching property is ignored.
            Dim oProperty As PropertyInfo = Me.GetType().GetProperty(LCase(field.ColumnName))
            If oProperty IsNot Nothing Then
                Dim ovalue As InfoBase = DirectCast(oProperty.GetValue(Me, Nothing), InfoBase)
                ' Value and OldValue get the same cell, and the flags are reset, so freshly loaded
                ' fields count as unchanged.
                ovalue.value = dRow(ovalue.fieldName)
                ovalue.OldValue = dRow(ovalue.fieldName)
                ovalue.isChanged = False
                ovalue.visible = True
                dFind = True
            End If
        Next
        ' Returns this same instance, filled in place, when at least one column matched.
        If dFind Then
            Return Me
        Else
            Return Nothing
        End If

    End Function
    '将数据记录赋值到本信息
    Public Function Convert(ByVal Reader As ArrayList) As sms_ywInfo

        If Reader Is Nothing Then
            Return Nothing
        End If
        Dim dFind As Boolean
        dFind = False
        ' Each item is late-bound and must expose name and value.
        For k As Integer = 0 To Reader.Count - 1
            ' The items are late-bound, so an item without name or value members fails only at run
            ' time.
            Dim oProperty As PropertyInfo = Me.GetType().GetProperty(LCase(Reader(k).name))
            If oProperty IsNot Nothing Then
                Dim ovalue As InfoBase = DirectCast(oProperty.GetValue(Me, Nothing), InfoBase)
                ovalue.value = Reader(k).value
                ovalue.OldValue = Reader(k).value
                ovalue.isChanged = False
                ovalue.visible = True
                dFind = True
            End If
        Next
        ' Returns this instance when at least one item named a field, and Nothing otherwise.
        If dFind Then
            Return Me
        Else
            Return Nothing
        End If

    End Function
    Public Sub Convert(ByVal _sms_ywInfo As sms_ywInfo, ByRef dRow As DataRow)

        ' Nothing is written when the row is Nothing. Otherwise only columns whose lower-cased
        ' name matches a property receive a value.
        If dRow Is Nothing Then
            Exit Sub
        End If

        For Each field As DataColumn In dRow.Table.Columns

            Dim oProperty As PropertyInfo = _sms_ywInfo.GetType().GetProperty(LCase(field.ColumnName))
            If oProperty IsNot Nothing Then
                Dim ovalue As InfoBase = DirectCast(oProperty.GetValue(_sms_ywInfo, Nothing), InfoBase)
                ' The value is taken from the passed info object, not from Me, and goes through
                ' SharedTools.ReturnValue before it is stored in the row.
                dRow(ovalue.fieldName) = SharedTools.ReturnValue(ovalue.value)
            End If
        Next
    End Sub
    '设置单个的值
    Public Sub SetValue(ByVal sName As String, ByVal value As Object)
        Dim oP As PropertyInfo
        For Each oP In Me.GetType().GetProperties()
            ' Uses the same case-insensitive match as getValueS. An unknown name changes nothing
            ' and raises no error.
            If UCase(oP.Name) = UCase(sName) Then
                Dim oV As InfoBase = DirectCast(oP.GetValue(Me, Nothing), InfoBase)
                oV.value = value
                ' Property names are unique, so the search stops at the first match.
                Exit For
            End If
        Next
    End Sub
    '将更新的设置为不更新
    Public Sub AcceptChanges()
        ' Only copies value into OldValue; isChanged and the other attributes are left as they
        ' are.
        For Each oP As PropertyInfo In Me.GetType().GetProperties()
            Dim oV As InfoBase = DirectCast(oP.GetValue(Me, Nothing), InfoBase)
            oV.OldValue = oV.value
        Next
    End Sub
    Public Function GetOnlyidAnd() As String
        ' The key list from GetOnlyId ("pid,id") is passed to SharedTools.MakeOnlyidString, which
        ' builds the key condition from this record.
        Return SharedTools.MakeOnlyidString(Me, GetOnlyId())
    End Function
    ''' <summary>
    ''' Ignores this record's values. The result is True only when the table exists and has at least
    ''' one row.
    ''' </summary>
    Public Function iFExistInTab(ByVal oTab As DataTable) As Boolean
        Dim [iF] As Boolean = False

        If oTab Is Nothing Then
            Return [iF]
        End If

        If oTab.Rows.Count <= 0 Then
            Return [iF]
        End If

        Return True

    End Function
    Public Function CheckString() As String
        ' Builds a query that returns 'Y' when a row with this record's key already exists.
        Return "Select Top 1 'Y' from  " & TableName() & " Where " & GetOnlyidAnd()
    End Function

    Public Function CheckHaveRun() As String
        ' Calls the four-argument overload: the key list from GetOnlyId becomes the where field
        ' list, and no field is excluded from the update.
        Return UpdateString(GetOnlyId(), "", True, True)
    End Function
    Public Function CheckNoHaveRun() As String
        ' With two strings and two Booleans, overload resolution picks the overload without
        ' sOnlyId, so the key list becomes sOnlyidList and no field is excluded.
        Return InsertString(GetOnlyId(), "", True, True)
    End Function
    Public Sub CopyValuesToMe(ByVal oInfo As Object)
        If oInfo Is Nothing Then
            Exit Sub
        End If
        Dim oP As PropertyInfo
        ' The source can be any object; only its properties that return an InfoBase are copied.
        For Each oP In oInfo.GetType().GetProperties()
            Dim oV As InfoBase = TryCast(oP.GetValue(oInfo, Nothing), InfoBase)
            If oV IsNot Nothing Then
                ' The value is matched by the source InfoBase's name, so fields this record lacks
                ' are silently skipped.
                SetValue(oV.name, oV.value)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Comma-separated key field names, read by SetOnlyId, GetOnlyidAnd and the CheckHaveRun and
    ''' CheckNoHaveRun builders.
    ''' </summary>
    Public Function GetOnlyId() As String
        Return "pid,id"
    End Function
End Class
