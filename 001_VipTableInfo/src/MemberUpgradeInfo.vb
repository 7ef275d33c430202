''' <summary>
''' Holds one row of the yw_czsj table as eleven InfoBase-wrapped columns and builds SQL text for
''' that row. Reflection over the public properties ties the class together: AddEvent, getValueS,
''' SetValue, AcceptChanges, CopyValuesToMe and the Convert overloads all find a column by matching
''' a property name, so every public property has to return an InfoBase. Changes raised by the
''' InfoBase objects are passed on through this class's own ValueChanging and ValueChanged events.
''' Before insert or update text is built, SetDateTime stamps chgdate and chgtime, and SetOnlyId
''' rebuilds onlyid from the key fields named by GetOnlyId. SharedTools then assembles the statement
''' from those values.
''' </summary>
<Serializable()> Public Class MemberUpgradeInfo
  Private _id As InfoBase
  Private _pid As InfoBase
  Private _cid As InfoBase
  Private _indexid As InfoBase
  Private _state As InfoBase
  Private _czze As InfoBase
  Private _ywbz As InfoBase
  Private _onlyid As InfoBase
  Private _chgdate As InfoBase
  Private _chgtime As InfoBase
  Private _chgmode As InfoBase
  ''' <summary>
  ''' Selects which InfoBase member getValueS returns, so one lookup routine serves all the
  ''' getValue... wrappers.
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

    ''' <summary>
    ''' These are marked NonSerialized, so a copy made by clone starts with no subscribers on these
    ''' two events.
    ''' </summary>
    <NonSerialized()> Public Event ValueChanging(ByVal FieldName As String, ByVal value As Object)
    <NonSerialized()> Public Event ValueChanged(ByVal FieldName As String, ByVal value As Object)

    ''' <summary>
    ''' Walks every public property and subscribes to each one that currently returns an InfoBase.
    ''' It must run after all the fields are assigned, because a property still returning Nothing
    ''' fails TryCast and is skipped without any error.
    ''' </summary>
    Private Sub AddEvent()
        Dim _Info As InfoBase = Nothing

        Dim aP As Reflection.PropertyInfo
        For Each aP In Me.GetType.GetProperties
            _Info = TryCast(aP.GetValue(Me, Nothing), InfoBase)
            If _Info IsNot Nothing Then
                AddHandler _Info.ValueChanging, AddressOf VChanging
                AddHandler _Info.ValueChanged, AddressOf VChanged
            End If
        Next

    End Sub

    ''' <summary>
    ''' Passes the column's field name and new value on unchanged, so a listener can subscribe once
    ''' on this object instead of on each InfoBase.
    ''' </summary>
    Private Sub VChanging(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanging(FieldName, value)
    End Sub

    Private Sub VChanged(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanged(FieldName, value)
    End Sub

    Public Property id() As InfoBase
        Get

            Return _id
        End Get
        Set(ByVal Value As InfoBase)

            _id = Value

        End Set
    End Property
    Public Property pid() As InfoBase
        Get

            Return _pid
        End Get
        Set(ByVal Value As InfoBase)

            _pid = Value

        End Set
    End Property
    Public Property cid() As InfoBase
        Get

            Return _cid
        End Get
        Set(ByVal Value As InfoBase)

            _cid = Value

        End Set
    End Property
    Public Property indexid() As InfoBase
        Get

            Return _indexid
        End Get
        Set(ByVal Value As InfoBase)

            _indexid = Value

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
    Public Property czze() As InfoBase
        Get

            Return _czze
        End Get
        Set(ByVal Value As InfoBase)

            _czze = Value

        End Set
    End Property
    Public Property ywbz() As InfoBase
        Get

            Return _ywbz
        End Get
        Set(ByVal Value As InfoBase)

            _ywbz = Value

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
    ''' Both stamps come from one DateTime.Now reading, so the date and the time cannot straddle
    ''' midnight. The isChanged flags are set to False after the assignment, which leaves both stamp
    ''' columns unflagged.
    ''' </summary>
    Public Sub SetDateTime()
        Dim dNow As DateTime = DateTime.Now
        _chgdate.value = Format(dNow, "yyyy-MM-dd")
        _chgtime.value = Format(dNow, "HH:mm:ss")
        _chgdate.isChanged = False
        _chgtime.isChanged = False
    End Sub
    ''' <summary>
    ''' Clears onlyid, then appends the ToString of each key field in GetOnlyId order with no
    ''' separator. For example, id "A1", cid "C2" and indexid 3 give "A1C23".
    ''' </summary>
    Public Sub SetOnlyId()
        Dim aGroup As String() = GetOnlyId.Split(New Char() {","c})
        Dim aOne As String
        _onlyid.value = ""

        For Each aOne In aGroup
            _onlyid.value += getValue(aOne).ToString
        Next
    End Sub
    ''' <summary>
    ''' Every column starts from a default value, such as 0 for indexid and czze, "2000-01-01" and
    ''' "00:00:00" for the stamps, and "N" for chgmode. AddEvent runs last, once all the fields
    ''' exist.
    ''' </summary>
    Public Sub New()

        _id = New InfoBase("id", "id", "", "自身的ID")
        _pid = New InfoBase("pid", "pid", "", "父级ID")
        _cid = New InfoBase("cid", "cid", "", "子级ID")
        _indexid = New InfoBase("indexid", "indexid", 0, "顺序ID")
        _state = New InfoBase("state", "state", "", "本业务状态[Y/N]")
        _czze = New InfoBase("czze", "czze", 0, "升级所需的储值总额")
        _ywbz = New InfoBase("ywbz", "ywbz", "", "所升级的到的会员类型标识(业务")
        _onlyid = New InfoBase("onlyid", "onlyid", "", "唯一值")
        _chgdate = New InfoBase("chgdate", "chgdate", "2000-01-01", "更新日期")
        _chgtime = New InfoBase("chgtime", "chgtime", "00:00:00", "更新时间")
        _chgmode = New InfoBase("chgmode", "chgmode", "N", "更新模式(N=New,C=Chg)")
        AddEvent()

    End Sub

    ''' <summary>
    ''' Passing True stamps the current date and time straight away. Passing False keeps the same
    ''' defaults as the parameterless constructor.
    ''' </summary>
    Public Sub New(ByVal dDate As Boolean)

        _id = New InfoBase("id", "id", "", "自身的ID")
        _pid = New InfoBase("pid", "pid", "", "父级ID")
        _cid = New InfoBase("cid", "cid", "", "子级ID")
        _indexid = New InfoBase("indexid", "indexid", 0, "顺序ID")
        _state = New InfoBase("state", "state", "", "本业务状态[Y/N]")
        _czze = New InfoBase("czze", "czze", 0, "升级所需的储值总额")
        _ywbz = New InfoBase("ywbz", "ywbz", "", "所升级的到的会员类型标识(业务")
        _onlyid = New InfoBase("onlyid", "onlyid", "", "唯一值")
        _chgdate = New InfoBase("chgdate", "chgdate", "2000-01-01", "更新日期")
        _chgtime = New InfoBase("chgtime", "chgtime", "00:00:00", "更新时间")
        _chgmode = New InfoBase("chgmode", "chgmode", "N", "更新模式(N=New,C=Chg)")

        If dDate Then
            SetDateTime()
        End If
        AddEvent()

    End Sub
    ''' <summary>
    ''' The table name is padded with spaces so it can be dropped directly between SQL keywords, as
    ''' CheckString does.
    ''' </summary>
    Public Function TableName() As String
        Return " yw_czsj "
    End Function
    ''' <summary>
    ''' Makes a deep copy by round-tripping through BinaryFormatter in memory. Every InfoBase field
    ''' is serialized along with the object, so the copy's columns are separate objects.
    ''' Deserialization does not run a constructor, so AddEvent is not called on the copy.
    ''' </summary>
    Public Function clone() As MemberUpgradeInfo
        Dim ms As New IO.MemoryStream
        Dim sc As New Runtime.Serialization.StreamingContext(Runtime.Serialization.StreamingContextStates.Clone)
        Dim bf As New Runtime.Serialization.Formatters.Binary.BinaryFormatter(Nothing, sc)
        bf.Serialize(ms, Me)
        ms.Seek(0, IO.SeekOrigin.Begin)
        clone = DirectCast(bf.Deserialize(ms), MemberUpgradeInfo)
        ms.Close()
    End Function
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
    ''' Scans the properties linearly and compares names case-insensitively, so "CID" finds cid. If
    ''' no property matches, it returns Nothing rather than throwing.
    ''' </summary>
    Public Function getValueS(ByVal sName As String, ByVal GetValueOne As ValueOne)
        Dim aP As System.Reflection.PropertyInfo
        Dim aOne As InfoBase

        For Each aP In Me.GetType.GetProperties
            If UCase(aP.Name) = UCase(sName) Then
                aOne = aP.GetValue(Me, Nothing)
                Select Case GetValueOne
                    Case ValueOne.Value
                        Return aOne.value
                    Case ValueOne.OldValue
                        Return aOne.oldvalue
                    Case ValueOne.ValueType
                        Return aOne.valueType
                    Case ValueOne.Descriptor
                        Return aOne.Descriptor
                    Case ValueOne.FieldName
                        Return aOne.fieldName
                    Case ValueOne.Visible
                        Return aOne.visible
                    Case ValueOne.IsChanged
                        Return aOne.isChanged
                End Select
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Stamps the date first, then rebuilds onlyid, so the generated text reflects both. No
    ''' explicit onlyid value is passed to SharedTools here, unlike the overload below.
    ''' </summary>
    Public Function InsertString(ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then
            SetDateTime()
        End If
        If dAutoOnlyid Then
            SetOnlyId()
        End If
        Return SharedTools.MakeDbInsert(Me, Nothing, sOnlyidList, sNoInsert)
    End Function
    ''' <summary>
    ''' Works the same as the overload above, but forwards sOnlyId to MakeDbInsert.
    ''' </summary>
    Public Function InsertString(ByVal sOnlyId As String, ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then
            SetDateTime()
        End If
        If dAutoOnlyid Then
            SetOnlyId()
        End If
        Return SharedTools.MakeDbInsert(Me, sOnlyId, sOnlyidList, sNoInsert)
    End Function
    ''' <summary>
    ''' Stamps and key rebuilding happen first, as with the insert overloads. The caller's update
    ''' text and where clause go to MakeDbUpdate unchanged.
    ''' </summary>
    Public Function UpdateString(ByVal sUpdateString As String, ByVal sWhereFieldList As String, ByVal sNoUpDate As String, ByVal sWhere As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then
            SetDateTime()
        End If
        If dAutoOnlyid Then
            SetOnlyId()
        End If
        Return SharedTools.MakeDbUpdate(Me, sUpdateString, sWhereFieldList, sNoUpDate, sWhere)
    End Function
    ''' <summary>
    ''' Passes Nothing for both the update text and the where clause, so MakeDbUpdate works only
    ''' from the field lists.
    ''' </summary>
    Public Function UpdateString(ByVal sWhereFieldList As String, ByVal sNoUpDate As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then
            SetDateTime()
        End If
        If dAutoOnlyid Then
            SetOnlyId()
        End If
        Return SharedTools.MakeDbUpdate(Me, Nothing, sWhereFieldList, sNoUpDate, Nothing)
    End Function

    ''' <summary>
    ''' sWhere has no declared type. A non-empty condition without the word WHERE (any case) gets "
    ''' Where " added in front, so "id='1'" becomes "Delete from yw_czsj  Where id='1'". Text that
    ''' already contains WHERE is appended as given. An empty string produces a delete with no
    ''' condition.
    ''' </summary>
    Public Function DeleteString(ByVal sWhere) As String

        Dim sResult As String
        If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
            sResult = " Where " + sWhere
        Else
            sResult = sWhere
        End If
        Return "Delete from yw_czsj " & sResult

    End Function
    ''' <summary>
    ''' The caller supplies the where text directly.
    ''' </summary>
    Public Function GetOneString(ByVal sSelect As String, ByVal sWhere As String) As String
        Return GetOne(sSelect, sWhere, Nothing, Nothing)

    End Function
    ''' <summary>
    ''' The where clause is built by SharedTools.GetSelectWhere from the paired field and value
    ''' lists.
    ''' </summary>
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
    ''' A Nothing sWhere is what sends the call to GetSelectWhere. An empty string does not; it adds
    ''' no condition at all. Any exception is rethrown as an ApplicationException with the same
    ''' message and the original as its inner exception.
    ''' </summary>
    Private Function GetOne(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim sResult As String = ""
        Try
            If sWhere Is Nothing Then
                sResult = SharedTools.GetSelectWhere(sFieldList, sValueList)
            Else
                If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
                    sResult = " Where " + sWhere
                Else
                    sResult = sWhere
                End If
            End If

            ' Top 1 limits the result to a single row. This is the only difference from GetMore.
            GetOne = "Select Top 1 " + sSelect + " from yw_czsj " + sResult
        Catch e As Exception
            Throw New ApplicationException(e.Message, e)
        Finally
        End Try

    End Function
    ''' <summary>
    ''' Follows the same where-building rules as GetOne but selects every matching row.
    ''' </summary>
    Private Function GetMore(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String

        Dim sResult As String = ""
        Try
            If sWhere Is Nothing Then
                sResult = SharedTools.GetSelectWhere(sFieldList, sValueList)
            Else
                If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
                    sResult = " Where " + sWhere
                Else
                    sResult = sWhere
                End If
            End If
            GetMore = "Select  " + sSelect + " from yw_czsj " + sResult
        Catch e As Exception
            Throw New ApplicationException(e.Message, e)
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Fills this instance in place and returns it. Column names are lowercased to match the
    ''' all-lowercase property names, so column "CZZE" maps to czze. Columns with no matching
    ''' property are ignored. If no column matches, the result is Nothing, although this object is
    ''' still the same.
    ''' </summary>
    Public Function Convert(ByVal dRow As System.Data.DataRow) As MemberUpgradeInfo
        If dRow Is Nothing Then
            Return Nothing
        End If
        Dim aColumn As DataColumn
        Dim _hasOne As Boolean = False
        Dim _Info As InfoBase
        Dim dP As System.Reflection.PropertyInfo
        For Each aColumn In dRow.Table.Columns
            dP = Me.GetType().GetProperty(LCase(aColumn.ColumnName))
            If dP IsNot Nothing Then
                _Info = CType(dP.GetValue(Me, Nothing), InfoBase)
                ' Setting oldvalue equal to value and clearing isChanged makes the loaded row
                ' count as the unchanged baseline.
                _Info.value = dRow(_Info.fieldName)
                _Info.oldvalue = dRow(_Info.fieldName)
                _Info.isChanged = False
                _Info.visible = True
                _hasOne = True
            End If
        Next
        If _hasOne Then
            Return Me
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Each element is read late-bound through its name and value members. The matching and
    ''' baseline rules are the same as in the DataRow overload.
    ''' </summary>
    Public Function Convert(ByVal Reader As ArrayList) As MemberUpgradeInfo
        If Reader Is Nothing Then
            Return Nothing
        End If
        Dim i As Integer
        Dim _Info As InfoBase
        Dim _hasOne As Boolean = False
        Dim dP As System.Reflection.PropertyInfo

        For i = 0 To Reader.Count - 1
            dP = Me.GetType().GetProperty(LCase(Reader(i).name))
            If dP IsNot Nothing Then
                _Info = CType(dP.GetValue(Me, Nothing), InfoBase)
                _Info.value = Reader(i).value
                _Info.oldvalue = Reader(i).value
                _Info.isChanged = False
                _Info.visible = True
                _hasOne = True
            End If
        Next
        If _hasOne Then

            Return Me
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Copies values in the opposite direction, from the given object into dRow, only for columns
    ''' that match a property. Each value passes through SharedTools.ReturnValue, and other columns
    ''' keep their contents.
    ''' </summary>
    Public Sub Convert(ByVal _yw_czsjInfo As MemberUpgradeInfo, ByRef dRow As System.Data.DataRow)
        If dRow Is Nothing Then
            Exit Sub
        End If
        Dim aColumn As DataColumn
        Dim _hasOne As Boolean = False
        Dim _Info As InfoBase
        Dim dP As System.Reflection.PropertyInfo

        For Each aColumn In dRow.Table.Columns
            dP = _yw_czsjInfo.GetType().GetProperty(LCase(aColumn.ColumnName))
            If dP IsNot Nothing Then
                _Info = CType(dP.GetValue(_yw_czsjInfo, Nothing), InfoBase)
                dRow(_Info.fieldName) = SharedTools.ReturnValue(_Info.value)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Only the first case-insensitive property match is set. An unknown name changes nothing and
    ''' raises no error.
    ''' </summary>
    Public Sub SetValue(ByVal sName As String, ByVal value As Object)

        Dim aP As System.Reflection.PropertyInfo
        Dim aOne As InfoBase
        For Each aP In Me.GetType.GetProperties
            If UCase(aP.Name) = UCase(sName) Then
                aOne = aP.GetValue(Me, Nothing)
                aOne.value = value
                Exit Sub
            End If
        Next
    End Sub
    ''' <summary>
    ''' Copies value into oldvalue for every property, so it relies on each public property being an
    ''' InfoBase. isChanged is not touched here.
    ''' </summary>
    Public Sub AcceptChanges()
        Dim aP As System.Reflection.PropertyInfo
        Dim aOne As InfoBase
        For Each aP In Me.GetType.GetProperties
            aOne = aP.GetValue(Me, Nothing)
            aOne.oldvalue = aOne.value
        Next
    End Sub

    ''' <summary>
    ''' The condition is built by SharedTools from this object and the key list "id,cid,indexid".
    ''' </summary>
    Public Function GetOnlyidAnd() As String

        Return SharedTools.MakeOnlyidString(Me, GetOnlyId())

    End Function

    ''' <summary>
    ''' Returns True only for a non-null table with at least one row. This matches reading the
    ''' result of CheckString.
    ''' </summary>
    Public Function iFExistInTab(ByVal oTab As DataTable) As Boolean

        iFExistInTab = False
        If oTab Is Nothing Then
            Exit Function
        End If
        If oTab.Rows.Count <= 0 Then
            Exit Function
        End If
        Return True

    End Function

    ''' <summary>
    ''' The statement returns a single 'Y' row when a record with the same key fields exists. Pair
    ''' it with iFExistInTab to decide between CheckHaveRun and CheckNoHaveRun.
    ''' </summary>
    Public Function CheckString() As String

        Return "Select Top 1 'Y' from  " + TableName() + " Where " + GetOnlyidAnd()

    End Function

    ''' <summary>
    ''' Uses the key list as the where fields and excludes no columns. It goes through the short
    ''' UpdateString overload, so the stamps and onlyid are refreshed first.
    ''' </summary>
    Public Function CheckHaveRun() As String

        Return UpdateString(GetOnlyId(), "")

    End Function

    ''' <summary>
    ''' With two string arguments, this call binds to the first InsertString overload: the key list
    ''' becomes sOnlyidList, and nothing is excluded.
    ''' </summary>
    Public Function CheckNoHaveRun() As String

        Return InsertString(GetOnlyId(), "")

    End Function

    ''' <summary>
    ''' The source can be any object. Each of its properties that holds an InfoBase is copied by
    ''' that InfoBase's name through SetValue, so names this class lacks are skipped without error.
    ''' </summary>
    Public Sub CopyValuesToMe(ByVal oInfo As Object)

        If oInfo Is Nothing Then Exit Sub

        Dim aP As System.Reflection.PropertyInfo
        Dim aOne As InfoBase
        For Each aP In oInfo.GetType.GetProperties
            aOne = TryCast(aP.GetValue(oInfo, Nothing), InfoBase)
            If aOne IsNot Nothing Then
                SetValue(aOne.name, aOne.value)
            End If
        Next

    End Sub
    ''' <summary>
    ''' This one list defines the record key for SetOnlyId, GetOnlyidAnd, CheckHaveRun and
    ''' CheckNoHaveRun, so changing it changes all four together.
    ''' </summary>
    Public Function GetOnlyId() As String
        Return "id,cid,indexid"
    End Function

End Class
