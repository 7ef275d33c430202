Imports System.IO
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary
''' <summary>
''' Marked serializable because clone copies the object through BinaryFormatter; each InfoBase held
''' in the fields must be serializable as well for that to succeed.
''' </summary>
<Serializable()> _
Public Class sms_groupInfo
    ''' <summary>
    ''' Selects which attribute of a field's InfoBase getValueS returns; each getValue... wrapper
    ''' below passes one member.
    ''' </summary>
    Public Enum ValueOne
        Value
        OldValue
        ValueType
        IsChanged
        FieldName
        Visible
        Descriptor
    End Enum


    '字段 -------------------------------
    '组合编号
    Private _pid As InfoBase
    '内码
    Private _id As InfoBase
    '状态
    Private _state As InfoBase
    '群组名称
    Private _name As InfoBase
    '群成员
    Private _ms As InfoBase
    '唯一索引串
    Private _onlyid As InfoBase
    '修改日期
    Private _chgdate As InfoBase
    '修改时间
    Private _chgtime As InfoBase
    '修改类型
    Private _chgmode As InfoBase


    ''' <summary>
    ''' The event backing fields are left out of serialization, so subscribers of an instance are
    ''' not carried into a clone or a serialized copy.
    ''' </summary>
    <NonSerialized()> _
    Public Event ValueChanging(ByVal FieldName As String, ByVal value As Object)
    <NonSerialized()> _
    Public Event ValueChanged(ByVal FieldName As String, ByVal value As Object)

    ''' <summary>
    ''' Walks the public properties, all of which return InfoBase here, and forwards each field's
    ''' own ValueChanging and ValueChanged through VChanging and VChanged. A listener then
    ''' subscribes once on the group object and receives the field name with the value. Only the
    ''' InfoBase objects present when this runs are hooked up; one assigned later through a property
    ''' setter is not.
    ''' </summary>
    Private Sub AddEvent()
        Dim obj As InfoBase = Nothing
        For Each pro As System.Reflection.PropertyInfo In Me.GetType.GetProperties
            ' TryCast yields Nothing for a property whose value is not an InfoBase or is unset,
            ' and such properties are skipped.
            obj = TryCast(pro.GetValue(Me, Nothing), InfoBase)
            If Not obj Is Nothing Then
                AddHandler obj.ValueChanging, AddressOf VChanging
                AddHandler obj.ValueChanged, AddressOf VChanged
            End If

        Next
    End Sub
    Private Sub VChanging(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanging(FieldName, value)
    End Sub
    Private Sub VChanged(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanged(FieldName, value)
    End Sub
    Public Property pid() As InfoBase
        Get
            Return _pid
        End Get
        Set(ByVal Value As InfoBase)
            _pid = Value
        End Set
    End Property
    Public Property id() As InfoBase
        Get
            Return _id
        End Get
        Set(ByVal Value As InfoBase)
            _id = Value
        End Set
    End Property
    Public Property state() As InfoBase
        Get
            Return _state
        End Get
        Set(ByVal Value As InfoBase)
            _state = Value
        End Set
    End Property
    Public Property name() As InfoBase
        Get
            Return _name
        End Get
        Set(ByVal Value As InfoBase)
            _name = Value
        End Set
    End Property
    Public Property ms() As InfoBase
        Get
            Return _ms
        End Get
        Set(ByVal Value As InfoBase)
            _ms = Value
        End Set
    End Property
    Public Property onlyid() As InfoBase
        Get
            Return _onlyid
        End Get
        Set(ByVal Value As InfoBase)
            _onlyid = Value
        End Set
    End Property
    Public Property chgdate() As InfoBase
        Get
            Return _chgdate
        End Get
        Set(ByVal Value As InfoBase)
            _chgdate = Value
        End Set
    End Property
    Public Property chgtime() As InfoBase
        Get
            Return _chgtime
        End Get
        Set(ByVal Value As InfoBase)
            _chgtime = Value
        End Set
    End Property

    Public Property chgmode() As InfoBase
        Get
            Return _chgmode
        End Get
        Set(ByVal Value As InfoBase)
            _chgmode = Value
        End Set
    End Property

    ''' <summary>
    ''' Takes one DateTime.Now reading so the date and time parts agree. Both isChanged flags are
    ''' cleared afterwards, so the stamp does not count as an edit by that flag.
    ''' </summary>
    Public Sub SetDateTime()
        Dim dNow As DateTime = DateTime.Now
        _chgdate.value = Format(dNow, "yyyy-MM-dd")
        _chgtime.value = Format(dNow, "HH:mm:ss")
        _chgdate.isChanged = False
        _chgtime.isChanged = False
    End Sub
    ''' <summary>
    ''' Concatenates, with no separator, the text of each field named in GetOnlyId, in that order:
    ''' pid "A1" and id "7" give onlyid "A17". Each listed name must match a property, since
    ''' getValue returns Nothing for an unknown name.
    ''' </summary>
    Public Sub SetOnlyId()
        Dim sId As String = GetOnlyId()
        Dim arr() As String
        Dim sField As String
        arr = sId.Split(","c)
        ' Reset first because the loop appends to the existing value.
        _onlyid.value = ""
        For Each sField In arr
            _onlyid.value += getValue(sField).ToString
        Next
    End Sub
    ''' <summary>
    ''' Creates one InfoBase per column; chgdate and chgtime get the placeholders 2000-01-01 and
    ''' 00:00:00, the others empty strings. AddEvent has to run last, after every field exists, or
    ''' there would be nothing to attach the forwarding handlers to.
    ''' </summary>
    Public Sub New()
        _pid = New InfoBase("pid", "pid", "", "pid")
        _id = New InfoBase("id", "id", "", "id")
        _state = New InfoBase("state", "state", "", "state")
        _name = New InfoBase("name", "name", "", "name")
        _ms = New InfoBase("ms", "ms", "", "ms")
        _onlyid = New InfoBase("onlyid", "onlyid", "", "onlyid")
        _chgdate = New InfoBase("chgdate", "chgdate", "2000-01-01", "chgdate")
        _chgtime = New InfoBase("chgtime", "chgtime", "00:00:00", "chgtime")
        _chgmode = New InfoBase("chgmode", "chgmode", "", "chgmode")

        AddEvent()
    End Sub
    ''' <summary>
    ''' Same field setup as New(). Passing True also stamps the current date and time. This happens
    ''' before AddEvent, so any change events it causes are not forwarded.
    ''' </summary>
    Public Sub New(ByVal dDate As Boolean)
        _pid = New InfoBase("pid", "pid", "", "pid")
        _id = New InfoBase("id", "id", "", "id")
        _state = New InfoBase("state", "state", "", "state")
        _name = New InfoBase("name", "name", "", "name")
        _ms = New InfoBase("ms", "ms", "", "ms")
        _onlyid = New InfoBase("onlyid", "onlyid", "", "onlyid")
        _chgdate = New InfoBase("chgdate", "chgdate", "2000-01-01", "chgdate")
        _chgtime = New InfoBase("chgtime", "chgtime", "00:00:00", "chgtime")
        _chgmode = New InfoBase("chgmode", "chgmode", "", "chgmode")


        If dDate Then
            SetDateTime()
        End If
        AddEvent()
    End Sub
    ''' <summary>
    ''' The name is padded with spaces so callers such as CheckString can concatenate it directly
    ''' between keywords.
    ''' </summary>
    Public Function TableName() As String
        Return " sms_group "
    End Function
    ''' <summary>
    ''' Deep copy made by serializing into a memory stream and reading it back with the Clone
    ''' streaming context; the copy gets its own InfoBase objects. Deserialization does not run New,
    ''' so AddEvent is not run for the copy and its fields' events are not forwarded.
    ''' </summary>
    Public Function clone() As sms_groupInfo
        Dim strSteam As New System.IO.MemoryStream()
        Dim sc As New StreamingContext(StreamingContextStates.Clone)

        Dim BF As New BinaryFormatter(Nothing, sc)
        BF.Serialize(strSteam, Me)
        ' Rewind to the start; otherwise Deserialize would begin reading at the end of the written
        ' data.
        strSteam.Seek(0, SeekOrigin.Begin)
        Dim oNew As sms_groupInfo = BF.Deserialize(strSteam)
        strSteam.Close()
        Return oNew
    End Function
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
    ''' Matches sName against property names case-insensitively, so "PID" and "pid" both reach pid,
    ''' then returns the InfoBase attribute chosen by GetValueOne. Returns Nothing when no property
    ''' matches, which a caller cannot tell apart from a stored Nothing.
    ''' </summary>
    Public Function getValueS(ByVal sName As String, ByVal GetValueOne As ValueOne) As Object
        Dim obj As InfoBase
        For Each pro As System.Reflection.PropertyInfo In Me.GetType.GetProperties
            If UCase(pro.Name) = UCase(sName) Then
                obj = CType(pro.GetValue(Me, Nothing), InfoBase)
                Select Case GetValueOne
                    Case ValueOne.Value
                        Return obj.value
                    Case ValueOne.OldValue
                        Return obj.oldvalue
                    Case ValueOne.ValueType
                        Return obj.valueType

                    Case ValueOne.Descriptor
                        Return obj.Descriptor
                    Case ValueOne.FieldName
                        Return obj.fieldName
                    Case ValueOne.Visible
                        Return obj.visible

                    Case ValueOne.IsChanged
                        Return obj.isChanged
                End Select
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Refreshes the timestamp and the unique index string (both on by default) before
    ''' SharedTools.MakeDbInsert builds the statement, so the insert carries current values. This
    ''' overload passes Nothing as the only-id argument.
    ''' </summary>
    Public Function InsertString(ByVal sOnlyidList As String, ByVal sNoInsert As String, _
                           Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then
            SetDateTime()
        End If
        If dAutoOnlyid Then
            SetOnlyId()
        End If
        Return SharedTools.MakeDbInsert(Me, Nothing, sOnlyidList, sNoInsert)

    End Function
    ''' <summary>
    ''' Same as the overload above but hands sOnlyId through to MakeDbInsert.
    ''' </summary>
    Public Function InsertString(ByVal sOnlyId As String, ByVal sOnlyidList As String, ByVal sNoInsert As String, _
                           Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then
            SetDateTime()
        End If
        If dAutoOnlyid Then
            SetOnlyId()
        End If
        Return SharedTools.MakeDbInsert(Me, sOnlyId, sOnlyidList, sNoInsert)

    End Function

    ''' <summary>
    ''' Refreshes timestamp and onlyid first, as InsertString does. Then passes the caller's update
    ''' string, field list, excluded fields and where clause through to SharedTools.MakeDbUpdate.
    ''' </summary>
    Public Function UpdateString(ByVal sUpdateString As String, ByVal sWhereFieldList As String, ByVal sNoUpDate As String, ByVal sWhere As String, _
                                 Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then
            SetDateTime()
        End If
        If dAutoOnlyid Then
            SetOnlyId()
        End If
        Return SharedTools.MakeDbUpdate(Me, sUpdateString, sWhereFieldList, sNoUpDate, sWhere)

    End Function
    ''' <summary>
    ''' Short form: MakeDbUpdate receives Nothing for both the update string and the where clause.
    ''' </summary>
    Public Function UpdateString(ByVal sWhereFieldList As String, ByVal sNoUpDate As String, _
                           Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then
            SetDateTime()
        End If
        If dAutoOnlyid Then
            SetOnlyId()
        End If
        Return SharedTools.MakeDbUpdate(Me, Nothing, sWhereFieldList, sNoUpDate, Nothing)

    End Function

    ''' <summary>
    ''' sWhere is untyped, so any object can arrive and is handled late-bound. A non-empty condition
    ''' without the word WHERE gets " Where " prepended: "pid='1'" gives "Delete from sms_group
    ''' Where pid='1'". An empty string leaves the statement with no condition. Text already
    ''' containing WHERE anywhere, even inside a value, is used unchanged.
    ''' </summary>
    Public Function DeleteString(ByVal sWhere) As String
        Dim strWhere As String
        '--保证接受的参数是合法的(不是ByVal sWhere as string，就不知道它到底是不是)-
        If Not (UCase(sWhere).Contains("WHERE")) And sWhere <> "" Then
            strWhere = " Where " + sWhere
        Else
            strWhere = sWhere
        End If
        '------------------------------------
        Return "Delete from " & "sms_group " & strWhere
    End Function
    ''' <summary>
    ''' Two overloads: one takes a ready where text, the other takes parallel field and value lists,
    ''' which GetOne hands to SharedTools.GetSelectWhere.
    ''' </summary>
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

    ''' <summary>
    ''' Builds "Select Top 1 &lt;sSelect&gt; from sms_group &lt;where&gt;". A Nothing sWhere selects
    ''' the list-based path; otherwise the same WHERE-prefix rule as DeleteString applies. Any
    ''' exception is rethrown as ApplicationException with the same message and the original as
    ''' inner exception.
    ''' </summary>
    Private Function GetOne(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String

        Dim strWhere As String = ""
        Try

            If sWhere Is Nothing Then
                strWhere = SharedTools.GetSelectWhere(sFieldList, sValueList)
            Else
                '--保证接受的参数是合法的(不是ByVal sWhere as string，就不知道它到底是不是)-
                If Not (UCase(sWhere).Contains("WHERE")) And sWhere <> "" Then
                    strWhere = " Where " + sWhere
                Else
                    strWhere = sWhere
                End If
                '-----------------------------------------------------------------------------------

            End If

            Return "Select Top 1 " + sSelect + " from sms_group " + strWhere

        Catch ex As Exception
            Throw New ApplicationException(ex.Message, ex)
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Same as GetOne without Top 1, so every matching row is selected.
    ''' </summary>
    Private Function GetMore(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim strWhere As String = ""
        Try
            If sWhere Is Nothing Then
                strWhere = SharedTools.GetSelectWhere(sFieldList, sValueList)
            Else
                '--保证接受的参数是合法的(不是ByVal sWhere as string，就不知道它到底是不是)-
                If Not (UCase(sWhere).Contains("WHERE")) And sWhere <> "" Then
                    strWhere = " Where " + sWhere
                Else
                    strWhere = sWhere
                End If
                '-----------------------------------------------------------------------------------
            End If
            Return "Select  " + sSelect + " from sms_group " + strWhere
        Catch ex As Exception
            Throw New ApplicationException(ex.Message, ex)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Fills this instance in place rather than creating one. A column matches when its lower-cased
    ''' name equals a property name, so "PID" maps to pid. The value is read through the InfoBase
    ''' fieldName, not the column name, so the two must refer to the same column. Value and oldvalue
    ''' both get the row value and isChanged is cleared, so the object starts unmodified. Returns Me
    ''' when at least one column matched, otherwise Nothing.
    ''' </summary>
    Public Function Convert(ByVal dRow As DataRow) As sms_groupInfo
        If dRow Is Nothing Then
            Return Nothing
        End If

        Dim bReturn As Boolean = False
        For Each column As System.Data.DataColumn In dRow.Table.Columns
            ' GetProperty is case-sensitive by default, hence LCase to fit the all-lowercase
            ' property names.
            Dim pro As System.Reflection.PropertyInfo = Me.GetType.GetProperty(LCase(column.ColumnName))
            If Not pro Is Nothing Then
                Dim obj As InfoBase = CType(pro.GetValue(Me, Nothing), InfoBase)
                obj.value = dRow.Item(obj.fieldName)
                obj.oldvalue = dRow.Item(obj.fieldName)
                obj.isChanged = False
                obj.visible = True
                bReturn = True
            End If
        Next
        If bReturn Then
            Return Me
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Same mapping for a list whose items are read late-bound through their name and value
    ''' members; an item whose name has no property is skipped.
    ''' </summary>
    Public Function Convert(ByVal Reader As ArrayList) As sms_groupInfo
        If Reader Is Nothing Then
            Return Nothing
        End If
        Dim bReturn As Boolean = False
        For i As Integer = 0 To Reader.Count - 1
            Dim pro As System.Reflection.PropertyInfo = Me.GetType.GetProperty(LCase(Reader.Item(i).name))
            If Not pro Is Nothing Then
                Dim obj As InfoBase = CType(pro.GetValue(Me, Nothing), InfoBase)
                obj.value = Reader.Item(i).value
                obj.oldvalue = Reader.Item(i).value
                obj.isChanged = False
                obj.visible = True
                bReturn = True
            End If
        Next
        If bReturn Then
            Return Me
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Reverse direction: writes each matching property's value, passed through
    ''' SharedTools.ReturnValue, into the row by fieldName. Columns without a matching property keep
    ''' their contents.
    ''' </summary>
    Public Sub Convert(ByVal _sms_groupInfo As sms_groupInfo, ByRef dRow As DataRow)
        If dRow Is Nothing Then
            Exit Sub
        End If

        Dim bReturn As Boolean = False
        For Each column As System.Data.DataColumn In dRow.Table.Columns
            Dim pro As System.Reflection.PropertyInfo = _sms_groupInfo.GetType.GetProperty(LCase(column.ColumnName))
            If Not pro Is Nothing Then
                Dim obj As InfoBase = CType(pro.GetValue(_sms_groupInfo, Nothing), InfoBase)

                dRow.Item(obj.fieldName) = SharedTools.ReturnValue(obj.value)

            End If
        Next

    End Sub

    ''' <summary>
    ''' Case-insensitive like getValueS; stops at the first match, and an unknown name is ignored
    ''' silently.
    ''' </summary>
    Public Sub SetValue(ByVal sName As String, ByVal value As Object)
        Dim obj As InfoBase
        For Each pro As System.Reflection.PropertyInfo In Me.GetType.GetProperties
            If UCase(pro.Name) = UCase(sName) Then
                obj = CType(pro.GetValue(Me, Nothing), InfoBase)
                obj.value = value
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Makes the current values the new baseline by copying value into oldvalue for every property;
    ''' isChanged is left as it is.
    ''' </summary>
    Public Sub AcceptChanges()
        Dim obj As InfoBase
        For Each pro As System.Reflection.PropertyInfo In Me.GetType.GetProperties
            obj = CType(pro.GetValue(Me, Nothing), InfoBase)
            obj.oldvalue = obj.value
        Next
    End Sub
    ''' <summary>
    ''' Passes this object and the key list "pid,id" to SharedTools.MakeOnlyidString; CheckString
    ''' places the result after Where.
    ''' </summary>
    Public Function GetOnlyidAnd() As String
        Return SharedTools.MakeOnlyidString(Me, GetOnlyId())

    End Function
    ''' <summary>
    ''' Reports only whether the table exists and has at least one row; this object's own values are
    ''' not compared against the rows.
    ''' </summary>
    Public Function iFExistInTab(ByVal oTab As DataTable) As Boolean
        Dim bReturn As Boolean = False
        If oTab Is Nothing Then
            Return bReturn
        End If

        If oTab.Rows.Count <= 0 Then
            Return bReturn
        End If

        Return True
    End Function
    ''' <summary>
    ''' Produces a query yielding one 'Y' row when sms_group has a row matching the key condition
    ''' built by GetOnlyidAnd.
    ''' </summary>
    Public Function CheckString() As String
        Return "Select Top 1 'Y' from  " & TableName() & " Where " & GetOnlyidAnd()

    End Function


    ''' <summary>
    ''' Calls the short UpdateString with sWhereFieldList "pid,id" and nothing excluded, so
    ''' timestamp and onlyid are refreshed before the statement is built.
    ''' </summary>
    Public Function CheckHaveRun() As String
        Return UpdateString(GetOnlyId(), "")
    End Function
    ''' <summary>
    ''' A two-string call resolves to the first InsertString overload, with "pid,id" as sOnlyidList
    ''' and nothing excluded.
    ''' </summary>
    Public Function CheckNoHaveRun() As String
        Return InsertString(GetOnlyId(), "")

    End Function


    ''' <summary>
    ''' Accepts any object. Each of its properties that holds an InfoBase is copied by that
    ''' InfoBase's name into the matching property here through SetValue. Only value is copied, not
    ''' oldvalue or flags, and names without a match are skipped.
    ''' </summary>
    Public Sub CopyValuesToMe(ByVal oInfo As Object)
        Dim obj As InfoBase
        If oInfo Is Nothing Then
            Exit Sub
        End If
        For Each pro As System.Reflection.PropertyInfo In oInfo.GetType.GetProperties
            obj = TryCast(pro.GetValue(oInfo, Nothing), InfoBase)
            If Not obj Is Nothing Then
                SetValue(obj.name, obj.value)
            End If
        Next

    End Sub


    ''' <summary>
    ''' Comma-separated key fields. SetOnlyId, GetOnlyidAnd and both check methods read this list,
    ''' so changing it changes the index string and the key condition together.
    ''' </summary>
    Public Function GetOnlyId() As String

        Return "pid,id"

    End Function
 
End Class
