' Each instance holds one row of the Yw_Group table as twenty named InfoBase fields, and the class
' builds SQL text for that table. The constructors create the fields with defaults, then wire each
' field's change events to the instance's own events. Values reach the fields from a DataRow, a
' name/value list or another object by matching property names through reflection, and getValueS
' and SetValue read and write them the same way. The insert and update builders first stamp the
' change date and time and rebuild onlyid from the key fields ywtype, pid and id, then hand the
' instance to SharedTools to produce the statement.
Imports System
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Runtime.Serialization
Imports System.Reflection

<Serializable()> _
Public Class Yw_GroupInfo

    Private _pid As InfoBase

    Private _ywtype As InfoBase

    Private _id As InfoBase

    Private _cid As InfoBase

    Private _indexid As InfoBase

    Private _state As InfoBase

    Private _name As InfoBase

    Private _ms As InfoBase

    Private _type As InfoBase

    Private _ywlevel As InfoBase

    Private _ny1 As InfoBase

    Private _ny2 As InfoBase

    Private _time1 As InfoBase

    Private _time2 As InfoBase

    Private _newdate As InfoBase

    Private _newtime As InfoBase

    Private _onlyid As InfoBase

    Private _chgdate As InfoBase

    Private _chgtime As InfoBase

    Private _chgmode As InfoBase

#Region "Common Events"
    ''' <summary>
    ''' Marked NonSerialized, so handlers attached from outside are not carried into a copy made by
    ''' clone or by other binary serialization.
    ''' </summary>
    <NonSerialized()> Public Event ValueChanging(ByVal FieldName As String, ByVal value As Object)

    <NonSerialized()> Public Event ValueChanged(ByVal FieldName As String, ByVal value As Object)

    ''' <summary>
    ''' Reflects over every public property and subscribes to those whose value is a non-Nothing
    ''' InfoBase, so any field change is re-raised by this object. It has to run after all the
    ''' fields are built, because a property that is still Nothing is skipped.
    ''' </summary>
    Private Sub AddEvent()
        Dim oInfo As InfoBase = Nothing
        Dim pi As PropertyInfo
        For Each pi In Me.GetType().GetProperties()
            oInfo = TryCast(pi.GetValue(Me, Nothing), InfoBase)
            If Not oInfo Is Nothing Then
                AddHandler oInfo.ValueChanging, AddressOf VChanging
                AddHandler oInfo.ValueChanged, AddressOf VChanged
            End If
        Next
    End Sub

    ''' <summary>
    ''' Forwards an InfoBase change notice unchanged, passing on the field name and value that the
    ''' field itself supplied.
    ''' </summary>
    Private Sub VChanging(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanging(FieldName, value)
    End Sub

    Private Sub VChanged(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanged(FieldName, value)
    End Sub
#End Region
#Region "Fields"
    ''' <summary>
    ''' Every getter hands out the stored InfoBase itself, so callers change values in place. A
    ''' field object set through a setter is not wired to the instance events, because AddEvent runs
    ''' only in the constructors.
    ''' </summary>
    Public Property pid() As InfoBase
        Get
            Return _pid
        End Get
        Set(ByVal value As InfoBase)
            _pid = value
        End Set
    End Property

    Public Property ywtype() As InfoBase
        Get
            Return _ywtype
        End Get
        Set(ByVal value As InfoBase)
            _ywtype = value
        End Set
    End Property

    Public Property id() As InfoBase
        Get
            Return _id
        End Get
        Set(ByVal value As InfoBase)
            _id = value
        End Set
    End Property

    Public Property cid() As InfoBase
        Get
            Return _cid
        End Get
        Set(ByVal value As InfoBase)
            _cid = value
        End Set
    End Property

    Public Property indexid() As InfoBase
        Get
            Return _indexid
        End Get
        Set(ByVal value As InfoBase)
            _indexid = value
        End Set
    End Property

    Public Property state() As InfoBase
        Get
            Return _state
        End Get
        Set(ByVal value As InfoBase)
            _state = value
        End Set
    End Property

    Public Property name() As InfoBase
        Get
            Return _name
        End Get
        Set(ByVal value As InfoBase)
            _name = value
        End Set
    End Property

    Public Property ms() As InfoBase
        Get
            Return _ms
        End Get
        Set(ByVal value As InfoBase)
            _ms = value
        End Set
    End Property

    Public Property type() As InfoBase
        Get
            Return _type
        End Get
        Set(ByVal value As InfoBase)
            _type = value
        End Set
    End Property

    Public Property ywlevel() As InfoBase
        Get
            Return _ywlevel
        End Get
        Set(ByVal value As InfoBase)
            _ywlevel = value
        End Set
    End Property

    Public Property ny1() As InfoBase
        Get
            Return _ny1
        End Get
        Set(ByVal value As InfoBase)
            _ny1 = value
        End Set
    End Property

    Public Property ny2() As InfoBase
        Get
            Return _ny2
        End Get
        Set(ByVal value As InfoBase)
            _ny2 = value
        End Set
    End Property

    Public Property time1() As InfoBase
        Get
            Return _time1
        End Get
        Set(ByVal value As InfoBase)
            _time1 = value
        End Set
    End Property

    Public Property time2() As InfoBase
        Get
            Return _time2
        End Get
        Set(ByVal value As InfoBase)
            _time2 = value
        End Set
    End Property

    Public Property newdate() As InfoBase
        Get
            Return _newdate
        End Get
        Set(ByVal value As InfoBase)
            _newdate = value
        End Set
    End Property

    Public Property newtime() As InfoBase
        Get
            Return _newtime
        End Get
        Set(ByVal value As InfoBase)
            _newtime = value
        End Set
    End Property

    Public Property onlyid() As InfoBase
        Get
            Return _onlyid
        End Get
        Set(ByVal value As InfoBase)
            _onlyid = value
        End Set
    End Property

    Public Property chgdate() As InfoBase
        Get
            Return _chgdate
        End Get
        Set(ByVal value As InfoBase)
            _chgdate = value
        End Set
    End Property

    Public Property chgtime() As InfoBase
        Get
            Return _chgtime
        End Get
        Set(ByVal value As InfoBase)
            _chgtime = value
        End Set
    End Property

    Public Property chgmode() As InfoBase
        Get
            Return _chgmode
        End Get
        Set(ByVal value As InfoBase)
            _chgmode = value
        End Set
    End Property

#End Region

    '====Run after New
    Public Sub SetDateTime()
        ' Both strings come from one DateTime.Now reading, so the date and time agree even across
        ' midnight. For example, 2024-03-05 14:07:09 gives "2024-03-05" and "14:07:09".
        Dim dNow As DateTime = DateTime.Now
        _chgdate.value = Format(dNow, "yyyy-MM-dd")
        _chgtime.value = Format(dNow, "HH:mm:ss")
        ' Clears the change flags after stamping, so the automatic timestamp does not count as a
        ' field edit.
        _chgdate.isChanged = False
        _chgtime.isChanged = False
    End Sub

    ''' <summary>
    ''' Rebuilds onlyid by joining the values of the key fields in GetOnlyId order with no
    ''' separator. For example, ywtype "Z", pid "3" and id "7" give "Z37". Each key value must be
    ''' non-Nothing, or ToString fails.
    ''' </summary>
    Public Sub SetOnlyId()
        Dim sString As String = GetOnlyId()
        Dim vList() As String = sString.Split(",".ToCharArray)
        Dim sField As String
        ' Resets the field first, because the loop appends and would otherwise add to the previous
        ' key.
        _onlyid.value = ""
        For Each sField In vList
            _onlyid.value += getValue(sField).ToString()
        Next
    End Sub

    ''' <summary>
    ''' Leaves chgdate and chgtime at their fixed defaults of 2000-01-01 and 00:00:00. Only
    ''' New(True) stamps the current moment.
    ''' </summary>
    Public Sub New()
'  use sub New(Byval dDate as boolean) Instead...
        _pid = New InfoBase("pid", "pid", "", "父级ID")
        _ywtype = New InfoBase("ywtype", "ywtype", "Z", "ywtype")
        _id = New InfoBase("id", "id", "", "自身的ID")
        _cid = New InfoBase("cid", "cid", "", "子级ID")
        _indexid = New InfoBase("indexid", "indexid", 0, "顺序ID")
        _state = New InfoBase("state", "state", "", "会员业务的状态")
        _name = New InfoBase("name", "name", "", "会员业务的名称")
        _ms = New InfoBase("ms", "ms", "", "本条会员业务组的描述")
        _type = New InfoBase("type", "type", "无", "自己所属的类型[Base=基础|Sub=")
        _ywlevel = New InfoBase("ywlevel", "ywlevel", 0, "级别,本业务的级别[基级为0....1")
        ' The ny1/ny2 and time1/time2 defaults run from the lowest to the highest string of each
        ' pattern, so an untouched pair covers every date or time written in that pattern.
        _ny1 = New InfoBase("ny1", "ny1", "0000-00-00", "ny1")
        _ny2 = New InfoBase("ny2", "ny2", "9999-99-99", "ny2")
        _time1 = New InfoBase("time1", "time1", "00:00:00", "time1")
        _time2 = New InfoBase("time2", "time2", "24:00:00", "time2")
        _newdate = New InfoBase("newdate", "newdate", "", "第一次添加时的日期")
        _newtime = New InfoBase("newtime", "newtime", "", "第一次添加时的时间")
        _onlyid = New InfoBase("onlyid", "onlyid", "", "唯一值")
        _chgdate = New InfoBase("chgdate", "chgdate", "2000-01-01", "更新日期")
        _chgtime = New InfoBase("chgtime", "chgtime", "00:00:00", "更新时间")
        _chgmode = New InfoBase("chgmode", "chgmode", "N", "更新模式(N=New,C=Chg)")
        AddEvent()
    End Sub

    ''' <summary>
    ''' Builds the same defaults as New(). When dDate is True it also stamps chgdate and chgtime
    ''' before the events are wired, so that stamping raises nothing through this object.
    ''' </summary>
    Public Sub New(ByVal dDate As Boolean)
        _pid = New InfoBase("pid", "pid", "", "父级ID")
        _ywtype = New InfoBase("ywtype", "ywtype", "Z", "ywtype")
        _id = New InfoBase("id", "id", "", "自身的ID")
        _cid = New InfoBase("cid", "cid", "", "子级ID")
        _indexid = New InfoBase("indexid", "indexid", 0, "顺序ID")
        _state = New InfoBase("state", "state", "", "会员业务的状态")
        _name = New InfoBase("name", "name", "", "会员业务的名称")
        _ms = New InfoBase("ms", "ms", "", "本条会员业务组的描述")
        _type = New InfoBase("type", "type", "无", "自己所属的类型[Base=基础|Sub=")
        _ywlevel = New InfoBase("ywlevel", "ywlevel", 0, "级别,本业务的级别[基级为0....1")
        _ny1 = New InfoBase("ny1", "ny1", "0000-00-00", "ny1")
        _ny2 = New InfoBase("ny2", "ny2", "9999-99-99", "ny2")
        _time1 = New InfoBase("time1", "time1", "00:00:00", "time1")
        _time2 = New InfoBase("time2", "time2", "24:00:00", "time2")
        _newdate = New InfoBase("newdate", "newdate", "", "第一次添加时的日期")
        _newtime = New InfoBase("newtime", "newtime", "", "第一次添加时的时间")
        _onlyid = New InfoBase("onlyid", "onlyid", "", "唯一值")
        _chgdate = New InfoBase("chgdate", "chgdate", "2000-01-01", "更新日期")
        _chgtime = New InfoBase("chgtime", "chgtime", "00:00:00", "更新时间")
        _chgmode = New InfoBase("chgmode", "chgmode", "N", "更新模式(N=New,C=Chg)")
        If (dDate) Then
            SetDateTime()
        End If
        AddEvent()
    End Sub
    Public Function TableName() As String
        ' The padding spaces let callers join the name straight into SQL text, as CheckString
        ' does.
        Return " Yw_Group "
    End Function
    ''' <summary>
    ''' Clones this instance.
    ''' </summary>
    ''' <returns>returns Yw_GroupInfo</returns>
    Public Function clone() As Yw_GroupInfo
        ' Makes a deep copy by binary serializing to memory and reading it back. Every InfoBase
        ' must be serializable, or Serialize throws. The copy is built without running a
        ' constructor.
        Dim ms As New MemoryStream()
        Dim cc As New StreamingContext(StreamingContextStates.Clone)
        Dim bf As New BinaryFormatter(Nothing, cc)
        bf.Serialize(ms, Me)
        ' Rewinds the stream, because Deserialize reads from the current position, which sits at
        ' the end after Serialize.
        ms.Seek(0, SeekOrigin.Begin)
        Dim ret As Yw_GroupInfo = DirectCast(bf.Deserialize(ms), Yw_GroupInfo)
        ms.Close()
        Return ret
    End Function

#Region "Get Value"
    ''' <summary>
    ''' Selects which InfoBase member getValueS returns, and the getValue wrappers below pick one
    ''' each.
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
    Public Function getValue(ByVal sName As String) As Object
        Return getValueS(sName,ValueOne.Value)
    End Function
    Public Function getOldValue(ByVal sName As String) As Object
        Return getValueS(sName,ValueOne.OldValue)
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
    ''' Scans the public properties linearly and compares names through UCase, so "NAME" and "name"
    ''' both match. It returns the requested member of the first match, and returns Nothing when no
    ''' property has that name.
    ''' </summary>
    Public Function getValueS(ByVal sName As String, ByVal GetValueOne as ValueOne) As Object
        Dim pi As PropertyInfo
        For Each pi In Me.GetType().GetProperties()
            If UCase(pi.Name) = UCase(sName) Then
                Dim i As InfoBase = DirectCast(pi.GetValue(Me, Nothing), InfoBase)

                Select Case GetValueOne
                    case ValueOne.Value
                        Return i.value
                    case ValueOne.OldValue
                        Return i.oldvalue
                    case ValueOne.ValueType
                        Return i.valueType
                    case ValueOne.Descriptor
                        Return i.Descriptor
                    case ValueOne.FieldName
                        Return i.fieldName
                    case ValueOne.Visible
                        Return i.visible
                    case ValueOne.IsChanged
                        Return i.isChanged
                End Select
            End If
        Next
        Return Nothing
    End Function

#End Region

    '====SQL Sub
    Public Function InsertString(ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        ' Stamping and the key rebuild run before MakeDbInsert receives Me, so the generated text
        ' carries the fresh chgdate, chgtime and onlyid. Passing False for either flag keeps the
        ' current values.
        If (dAutoChgDate = True) Then
            SetDateTime()
        End If
        If (dAutoOnlyid = True) Then
            SetOnlyId()
        End If
        Return SharedTools.MakeDbInsert(Me,Nothing,sOnlyidList,sNoInsert)
    End Function

    ' sOnlyId 格式为"id=n id2= n2" 等若要设置多个条件,用空格分开
    Public Function InsertString(ByVal sOnlyId As String, ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If (dAutoChgDate = True) Then
            SetDateTime()
        End If
        If (dAutoOnlyid = True) Then
            SetOnlyId()
        End If
        ' Identical to the overload above, except that the caller's sOnlyId condition text is
        ' passed to MakeDbInsert instead of Nothing.
        Return SharedTools.MakeDbInsert(Me,sOnlyId,sOnlyidList,sNoInsert)
    End Function

    Public Function UpdateString(ByVal sUpdateString As String, ByVal sWhereFieldList As String, ByVal sNoUpDate As String, ByVal sWhere As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If (dAutoChgDate = True) Then
            SetDateTime()
        End If
        If (dAutoOnlyid = True) Then
            SetOnlyId()
        End If
        ' Same stamping and key steps as the inserts. The caller's update text and where clause
        ' are passed through unchanged.
        Return SharedTools.MakeDbUpdate(Me, sUpdateString, sWhereFieldList, sNoUpDate, sWhere)
    End Function

    Public Function UpdateString(ByVal sWhereFieldList As String, ByVal sNoUpDate As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If (dAutoChgDate = True) Then
            SetDateTime()
        End If
        If (dAutoOnlyid = True) Then
            SetOnlyId()
        End If
        ' Passes Nothing for both the update text and the where clause, so the statement is built
        ' only from the field list and the exclusion list.
        Return SharedTools.MakeDbUpdate(Me, Nothing, sWhereFieldList, sNoUpDate, Nothing)
    End Function


    Public Function DeleteString(ByVal sWhere As Object) As String
        Dim sNowWhere As String
        ' Adds " Where " only to a non-empty clause that does not already contain WHERE in any
        ' case. For example, "id='5'" gives "Delete from Yw_Group  Where id='5'". An empty clause
        ' produces a delete with no condition at all.
        If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
            sNowWhere = " Where " + sWhere
        Else
            sNowWhere = sWhere
        End If
        Return "Delete from Yw_Group " & sNowWhere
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

    ''' <summary>
    ''' A non-Nothing sWhere takes precedence. Otherwise SharedTools builds the condition from the
    ''' paired field and value lists. Any exception is rethrown as an ApplicationException that
    ''' keeps the original as the inner exception.
    ''' </summary>
    Private Function GetOne(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim sNowWhere As String
        sNowWhere = ""
        Try
            If sWhere Is Nothing Then
                sNowWhere = SharedTools.GetSelectWhere(sFieldList, sValueList)
            Else
                If UCase(sWhere).Contains("WHERE") = False And sWhere <> "" Then
                    sNowWhere = " Where " + sWhere
                Else
                    sNowWhere = sWhere
                End If
            End If
            ' "Top 1" limits the result to a single row, which is the only difference from
            ' GetMore.
            Return "Select Top 1 " & sSelect & " from Yw_Group " & sNowWhere
        Catch e As Exception
            Throw New ApplicationException(e.Message, e)
        Finally
        End Try
    End Function

    Private Function GetMore(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim sNowWhere As String
        sNowWhere = ""
        Try
            If sWhere Is Nothing Then
                sNowWhere = SharedTools.GetSelectWhere(sFieldList, sValueList)
            Else
                If UCase(sWhere).Contains("WHERE") = False And sWhere <> "" Then
                    sNowWhere = " Where " + sWhere
                Else
                    sNowWhere = sWhere
                End If
            End If
            Return "Select  " & sSelect & " from Yw_Group " & sNowWhere
        Catch e As Exception
            Throw New ApplicationException(e.Message, e)
        Finally
        End Try
    End Function
    ' ====== 数据转换
    Public Function Convert(ByVal dRow As DataRow) As Yw_GroupInfo
        If (dRow Is Nothing) Then
            Return Nothing
        End If
        Dim dFind As Boolean = False
        Dim oColumn As DataColumn
        Dim oInfo As InfoBase
        Dim pi As PropertyInfo

        For Each oColumn In dRow.Table.Columns
            ' Column names are lowercased because the property names are all lowercase and
            ' GetProperty matches case-sensitively by default. For example, column "Name" finds
            ' property name.
            pi = Me.GetType().GetProperty(LCase(oColumn.ColumnName))
            If pi IsNot Nothing Then
                oInfo = DirectCast(pi.GetValue(Me, Nothing), InfoBase)
                ' The row is read by the field's fieldName rather than by the column name, so the
                ' two must name the same column. Value and oldvalue are set together so the loaded
                ' row starts out unchanged.
                oInfo.value = dRow(oInfo.fieldName)
                oInfo.oldvalue = dRow(oInfo.fieldName)
                oInfo.isChanged = False
                oInfo.visible = True
                dFind = True
            End If
        Next

        If (dFind = True) Then
            Return Me
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Follows the same matching and loading rules as the DataRow overload, using each item's name
    ''' and value members.
    ''' </summary>
    Public Function Convert(ByVal Reader As ArrayList) As Yw_GroupInfo
        If Reader Is Nothing Then
            Return Nothing
        End If
        Dim dFind As Boolean = False
        Dim oInfo As InfoBase
        Dim pi As PropertyInfo
        Dim i As Integer

        For i = 0 To Reader.Count - 1
            ' Each item is read late-bound and must expose name and value.
            pi = Me.GetType().GetProperty(LCase(Reader(i).name))
            If pi IsNot Nothing Then
                oInfo = DirectCast(pi.GetValue(Me, Nothing), InfoBase)
                oInfo.value = Reader(i).value
                oInfo.oldvalue = Reader(i).value
                oInfo.isChanged = False
                oInfo.visible = True
                dFind = True
            End If
        Next

        If (dFind) Then
            Return Me
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Copies from the given instance into the row, not from Me. The row is written by each
    ''' matching field's fieldName, with the value first passed through SharedTools.ReturnValue.
    ''' </summary>
    Public Sub Convert(ByVal _Yw_GroupInfo As Yw_GroupInfo, ByRef dRow As DataRow)
        If (dRow Is Nothing) Then
            Exit Sub
        End If
        Dim dFind As Boolean = False
        Dim oColumn As DataColumn
        Dim oInfo As InfoBase
        Dim pi As PropertyInfo

        For Each oColumn In dRow.Table.Columns
            pi = _Yw_GroupInfo.GetType().GetProperty(LCase(oColumn.ColumnName))
            If pi IsNot Nothing Then
                oInfo = DirectCast(pi.GetValue(_Yw_GroupInfo, Nothing), InfoBase)
                dRow(oInfo.fieldName) = SharedTools.ReturnValue(oInfo.value)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Uses the same case-insensitive lookup as getValueS. Only the first matching field is set,
    ''' and an unknown name is silently ignored.
    ''' </summary>
    Public Sub SetValue(ByVal sName As String, ByVal value As Object)
        Dim pi As PropertyInfo
        For Each pi In Me.GetType().GetProperties()
            If UCase(pi.Name) = UCase(sName) Then
                Dim i As InfoBase = DirectCast(pi.GetValue(Me, Nothing), InfoBase)
                i.value = value
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Makes the current values the baseline by copying value into oldvalue on every field. The
    ''' cast assumes every public property holds an InfoBase, which all twenty here do.
    ''' </summary>
    Public Sub AcceptChanges()
        Dim pi As PropertyInfo
        For Each pi In Me.GetType().GetProperties()
            Dim i As InfoBase = DirectCast(pi.GetValue(Me, Nothing), InfoBase)
            i.oldvalue = i.value
        Next
    End Sub
    Public Function GetOnlyidAnd() As String
        Return SharedTools.MakeOnlyidString(Me, GetOnlyId())
    End Function

    ''' <summary>
    ''' Returns True only when the table exists and has at least one row. The row contents are not
    ''' examined.
    ''' </summary>
    Public Function iFExistInTab(ByVal oTab As DataTable) As Boolean
        Dim bbool As Boolean = False
        If (oTab Is Nothing) Then
            Return bbool
        End If
        If (oTab.Rows.Count <= 0) Then
            Return bbool
        End If
        Return True
    End Function
    Public Function CheckString() As String
        ' Produces a query that returns 'Y' when a row with this instance's key values exists. The
        ' condition comes from SharedTools.MakeOnlyidString over the GetOnlyId fields.
        Return "Select Top 1 'Y' from  " & TableName() & " Where " & GetOnlyidAnd()
    End Function
    ' update 语句  如果有记录 的操作
    Public Function CheckHaveRun() As String
        ' Builds the update for use when CheckString found the row, passing the key list as the
        ' where field list, an empty exclusion list and automatic onlyid.
        Return UpdateString(GetOnlyId(), "", True)
    End Function
    ' insert 语句  如果没有记录 的操作
    Public Function CheckNoHaveRun() As String
        ' Builds the insert for use when CheckString found no row, passing the same key list and
        ' an empty list.
        Return InsertString(GetOnlyId(), "", True)
    End Function

    ''' <summary>
    ''' Accepts any object. Each of its properties whose value is an InfoBase is copied by that
    ''' field's name into the matching field here, so names with no counterpart and properties of
    ''' other types are skipped.
    ''' </summary>
    Public Sub CopyValuesToMe(ByVal oInfo As Object)
        If (oInfo Is Nothing) Then
            Exit Sub
        End If

        Dim phs As PropertyInfo() = oInfo.GetType().GetProperties()
        Dim i As Integer
        Dim oBaseInfo As InfoBase
        For i = 0 To phs.Length - 1
            oBaseInfo = TryCast(phs(i).GetValue(oInfo, Nothing), InfoBase)
            If oBaseInfo IsNot Nothing Then
                SetValue(oBaseInfo.name, oBaseInfo.value)
            End If
        Next

    End Sub

    '本表的主键，自身修改等不可能修改的字段
    Public Function GetOnlyId() As String
        ' The order matters: SetOnlyId joins the values in this order, and CheckString,
        ' CheckHaveRun and CheckNoHaveRun all use this same list.
        Return "ywtype,pid,id"
    End Function

End Class
