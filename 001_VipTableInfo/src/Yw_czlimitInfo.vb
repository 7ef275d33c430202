''' <summary>
''' Holds one record of the yw_czlimit table as a set of InfoBase holders, one per column, and turns
''' that record into SQL text. Most members find a holder by reflecting over the class's public
''' properties and matching a name without regard to case. The constructors create every holder
''' first and then call AddEvent, which forwards each holder's change events through this object's
''' own ValueChanging and ValueChanged events. The Convert overloads copy values between the holders
''' and a DataRow or a list of name/value items. Before the insert and update builders hand the
''' object to SharedTools, they stamp chgdate and chgtime and rebuild onlyid from the key fields
''' listed by GetOnlyId.
''' </summary>
<Serializable()> Public Class yw_czlimitInfo

    Private _id As InfoBase
    Private _pid As InfoBase
    Private _cid As InfoBase
    Private _indexid As InfoBase
    Private _state As InfoBase
    Private _maxcz As InfoBase
    Private _mincz As InfoBase
    Private _maxxf As InfoBase
    Private _minxf As InfoBase
    Private _onlyid As InfoBase
    Private _chgdate As InfoBase
    Private _chgtime As InfoBase
    Private _chgmode As InfoBase
    <NonSerialized()> Public Event ValueChanging(ByVal FieldName As String, ByVal value As Object)
    <NonSerialized()> Public Event ValueChanged(ByVal FieldName As String, ByVal value As Object)

    ''' <summary>
    ''' Subscribes to the events of whatever InfoBase each public property returns at the moment of
    ''' the call. Properties that are still Nothing are skipped, which is why both constructors call
    ''' this only after every holder exists. A holder assigned later through a property setter is
    ''' not subscribed.
    ''' </summary>
    Private Sub AddEvent()
        Dim oInfo As InfoBase = Nothing
        For Each p As System.Reflection.PropertyInfo In Me.GetType().GetProperties()
            oInfo = TryCast(p.GetValue(Me, Nothing), InfoBase)
            If oInfo IsNot Nothing Then
                AddHandler oInfo.ValueChanging, AddressOf Me.VChanging
                AddHandler oInfo.ValueChanged, AddressOf Me.VChanged
            End If
        Next
    End Sub

    Private Sub VChanging(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanging(FieldName, value)
    End Sub

    Private Sub VChanged(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanged(FieldName, value)
    End Sub

    ''' <summary>
    ''' Matches either the property name or the field's own name, ignoring case. So "MAXCZ" finds
    ''' maxcz.
    ''' </summary>
    Private Shared Function NameMatches(ByVal p As System.Reflection.PropertyInfo, ByVal oTarget As Object, ByVal sName As String) As Boolean
        ' The property name is compared first, so the holder's value is only read when that
        ' comparison fails.
        If UCase(p.Name) = UCase(sName) Then
            Return True
        End If
        Dim oInfo As InfoBase = TryCast(p.GetValue(oTarget, Nothing), InfoBase)
        Return oInfo IsNot Nothing AndAlso UCase(oInfo.name) = UCase(sName)
    End Function

    ''' <summary>
    ''' Returns the first property that NameMatches accepts, or Nothing when none does. Reflection
    ''' does not guarantee the order of GetProperties, so a name that could match two properties has
    ''' no fixed winner.
    ''' </summary>
    Private Shared Function FindProperty(ByVal oTarget As Object, ByVal sName As String) As System.Reflection.PropertyInfo
        For Each p As System.Reflection.PropertyInfo In oTarget.GetType().GetProperties()
            If NameMatches(p, oTarget, sName) Then
                Return p
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Each property hands out the holder itself, not its value. Callers therefore change a field
    ''' through the returned object (for example id.value), and the setter swaps in a whole holder.
    ''' </summary>
    Public Property id() As InfoBase
        Get
            id = _id
        End Get
        Set(ByVal Value As InfoBase)
            _id = value
        End Set
    End Property

    Public Property pid() As InfoBase
        Get
            pid = _pid
        End Get
        Set(ByVal Value As InfoBase)
            _pid = value
        End Set
    End Property

    Public Property cid() As InfoBase
        Get
            cid = _cid
        End Get
        Set(ByVal Value As InfoBase)
            _cid = value
        End Set
    End Property

    Public Property indexid() As InfoBase
        Get
            indexid = _indexid
        End Get
        Set(ByVal Value As InfoBase)
            _indexid = value
        End Set
    End Property

    Public Property state() As InfoBase
        Get
            state = _state
        End Get
        Set(ByVal Value As InfoBase)
            _state = value
        End Set
    End Property

    Public Property maxcz() As InfoBase
        Get
            maxcz = _maxcz
        End Get
        Set(ByVal Value As InfoBase)
            _maxcz = value
        End Set
    End Property

    Public Property mincz() As InfoBase
        Get
            mincz = _mincz
        End Get
        Set(ByVal Value As InfoBase)
            _mincz = value
        End Set
    End Property

    Public Property maxxf() As InfoBase
        Get
            maxxf = _maxxf
        End Get
        Set(ByVal Value As InfoBase)
            _maxxf = value
        End Set
    End Property

    Public Property minxf() As InfoBase
        Get
            minxf = _minxf
        End Get
        Set(ByVal Value As InfoBase)
            _minxf = value
        End Set
    End Property

    Public Property onlyid() As InfoBase
        Get
            onlyid = _onlyid
        End Get
        Set(ByVal Value As InfoBase)
            _onlyid = value
        End Set
    End Property

    Public Property chgdate() As InfoBase
        Get
            chgdate = _chgdate
        End Get
        Set(ByVal Value As InfoBase)
            _chgdate = value
        End Set
    End Property

    Public Property chgtime() As InfoBase
        Get
            chgtime = _chgtime
        End Get
        Set(ByVal Value As InfoBase)
            _chgtime = value
        End Set
    End Property

    Public Property chgmode() As InfoBase
        Get
            chgmode = _chgmode
        End Get
        Set(ByVal Value As InfoBase)
            _chgmode = value
        End Set
    End Property

    ''' <summary>
    ''' Both stamps come from one DateTime.Now reading, so date and time cannot straddle midnight. A
    ''' clock reading of 14:05:09 stores the time as "14:05:09", and the date is stored in the same
    ''' zero-padded year-month-day form as the "2000-01-01" default. isChanged is set back to False
    ''' after the assignments, so the two stamp fields read as unchanged afterwards.
    ''' </summary>
    Public Sub SetDateTime()
        Dim dNow As DateTime = DateTime.Now
        _chgdate.value = Format(dNow, "yyyy-MM-dd")
        _chgtime.value = Format(dNow, "HH:mm:ss")
        _chgdate.isChanged = False
        _chgtime.isChanged = False
    End Sub

    ''' <summary>
    ''' Rebuilds onlyid by joining the current values of the fields named in GetOnlyId, in that
    ''' order, with no separator. For example, id "A1", cid "B" and indexid 3 give "A1B3". onlyid is
    ''' cleared first so that repeated calls do not append to an old key.
    ''' </summary>
    Public Sub SetOnlyId()
        Dim re As String = GetOnlyId()
        Dim sTemp() As String = re.Split(","c)
        Dim ss As String
        _onlyid.value = ""
        For Each ss In sTemp
            _onlyid.value += getValue(ss).ToString
        Next
    End Sub

    ''' <summary>
    ''' All thirteen holders must exist before AddEvent runs. Otherwise their events would not be
    ''' forwarded.
    ''' </summary>
    Sub New()
        _id = New InfoBase("id", "id", "", "自身的ID")
        _pid = New InfoBase("pid", "pid", "", "父级ID")
        _cid = New InfoBase("cid", "cid", "", "子级ID")
        _indexid = New InfoBase("indexid", "indexid", 0, "顺序ID")
        _state = New InfoBase("state", "state", "", "本业务状态[Y/N]")
        _maxcz = New InfoBase("maxcz", "maxcz", 0, "单次最大储值")
        _mincz = New InfoBase("mincz", "mincz", 0, "单次最小储值")
        _maxxf = New InfoBase("maxxf", "maxxf", 0, "单次最大消费")
        _minxf = New InfoBase("minxf", "minxf", 0, "单次最小消费")
        _onlyid = New InfoBase("onlyid", "onlyid", "", "唯一值")
        _chgdate = New InfoBase("chgdate", "chgdate", "2000-01-01", "更新日期")
        _chgtime = New InfoBase("chgtime", "chgtime", "00:00:00", "更新时间")
        _chgmode = New InfoBase("chgmode", "chgmode", "N", "更新模式(N=New,C=Chg)")
        AddEvent()
    End Sub

    ''' <summary>
    ''' When dDate is True, the date and time are stamped before AddEvent wires the events. Any
    ''' events the holders raise during that stamping reach no handler in this class.
    ''' </summary>
    Sub New(ByVal dDate As Boolean)
        _id = New InfoBase("id", "id", "", "自身的ID")
        _pid = New InfoBase("pid", "pid", "", "父级ID")
        _cid = New InfoBase("cid", "cid", "", "子级ID")
        _indexid = New InfoBase("indexid", "indexid", 0, "顺序ID")
        _state = New InfoBase("state", "state", "", "本业务状态[Y/N]")
        _maxcz = New InfoBase("maxcz", "maxcz", 0, "单次最大储值")
        _mincz = New InfoBase("mincz", "mincz", 0, "单次最小储值")
        _maxxf = New InfoBase("maxxf", "maxxf", 0, "单次最大消费")
        _minxf = New InfoBase("minxf", "minxf", 0, "单次最小消费")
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
    ''' The name is padded with spaces on both sides so that callers such as CheckString can
    ''' concatenate it between keywords without adding spaces of their own.
    ''' </summary>
    Public Function TableName() As String
        TableName = " yw_czlimit "
    End Function

    ''' <summary>
    ''' Makes a deep copy by writing the whole object graph into a memory stream with
    ''' BinaryFormatter and reading it back. Every holder is duplicated rather than shared.
    ''' Deserialization does not run Sub New, so the copy's fields come only from the serialized
    ''' state.
    ''' </summary>
    Public Overloads Function clone() As yw_czlimitInfo
        Dim memStr As New IO.MemoryStream
        Dim ras As System.Runtime.Serialization.StreamingContext = New System.Runtime.Serialization.StreamingContext(System.Runtime.Serialization.StreamingContextStates.Clone)
        Dim rbf As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter(Nothing, ras)
        rbf.Serialize(memStr, Me)
        memStr.Seek(0, IO.SeekOrigin.Begin)
        clone = rbf.Deserialize(memStr)
        memStr.Close()
    End Function


    ''' <summary>
    ''' This method and the six getters below differ only in which ValueOne selector they pass to
    ''' getValueS. Each one returns Nothing when no field matches sName.
    ''' </summary>
    Public Overloads Function getValue(ByVal sName As String) As Object
        getValue = getValueS(sName, ValueOne.Value)
    End Function

    Public Overloads Function getOldValue(ByVal sName As String) As Object
        getOldValue = getValueS(sName, ValueOne.OldValue)
    End Function

    Public Overloads Function getValueDescriptor(ByVal sName As String) As Object
        getValueDescriptor = getValueS(sName, ValueOne.Descriptor)
    End Function

    Public Overloads Function getValueVisible(ByVal sName As String) As Object
        getValueVisible = getValueS(sName, ValueOne.Visible)
    End Function

    Public Overloads Function getValueFieldName(ByVal sName As String) As Object
        getValueFieldName = getValueS(sName, ValueOne.FieldName)
    End Function

    Public Overloads Function getValueIsChanged(ByVal sName As String) As Object
        getValueIsChanged = getValueS(sName, ValueOne.IsChanged)
    End Function

    Public Overloads Function getValueType(ByVal sName As String) As Object
        getValueType = getValueS(sName, ValueOne.ValueType)
    End Function

    ''' <summary>
    ''' Scans the properties for the first name match, then uses the selector to choose which part
    ''' of that holder to return. A Nothing result can mean either that no field matched or that the
    ''' selected part is itself Nothing. The cast assumes that the matched property returns an
    ''' InfoBase.
    ''' </summary>
    Public Overloads Function getValueS(ByVal sName As String, ByVal GetValueOne As ValueOne) As Object
        Dim oInfo As InfoBase

        For Each p As System.Reflection.PropertyInfo In Me.GetType().GetProperties()
            If NameMatches(p, Me, sName) Then
                oInfo = CType(p.GetValue(Me, Nothing), InfoBase)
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
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' With the default arguments, each call overwrites chgdate, chgtime and onlyid before
    ''' SharedTools.MakeDbInsert reads the object. This overload passes Nothing for sOnlyId.
    ''' CheckNoHaveRun calls this overload.
    ''' </summary>
    Public Overloads Function InsertString(ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then
            SetDateTime()
        End If
        If dAutoOnlyid Then
            SetOnlyId()
        End If
        Return SharedTools.MakeDbInsert(Me, Nothing, sOnlyidList, sNoInsert)
    End Function
    ''' <summary>
    ''' Same as the overload above, except the caller supplies sOnlyId for MakeDbInsert.
    ''' </summary>
    Public Overloads Function InsertString(ByVal sOnlyId As String, ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then
            SetDateTime()
        End If
        If dAutoOnlyid Then
            SetOnlyId()
        End If
        Return SharedTools.MakeDbInsert(Me, sOnlyId, sOnlyidList, sNoInsert)
    End Function

    ''' <summary>
    ''' Stamps and rebuilds the key exactly as InsertString does, then passes the caller's update
    ''' text and where clause on to SharedTools.MakeDbUpdate.
    ''' </summary>
    Public Overloads Function UpdateString(ByVal sUpdateString As String, ByVal sWhereFieldList As String, ByVal sNoUpDate As String, ByVal sWhere As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then
            SetDateTime()
        End If
        If dAutoOnlyid Then
            SetOnlyId()
        End If
        Return SharedTools.MakeDbUpdate(Me, sUpdateString, sWhereFieldList, sNoUpDate, sWhere)
    End Function

    ''' <summary>
    ''' This overload passes Nothing for both the update text and the where clause, so MakeDbUpdate
    ''' receives only the field lists and the object itself.
    ''' </summary>
    Public Overloads Function UpdateString(ByVal sWhereFieldList As String, ByVal sNoUpDate As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then
            SetDateTime()
        End If
        If dAutoOnlyid Then
            SetOnlyId()
        End If
        Return SharedTools.MakeDbUpdate(Me, Nothing, sWhereFieldList, sNoUpDate, Nothing)
    End Function

    ''' <summary>
    ''' sWhere has no declared type, so any object is accepted and handled late-bound. " Where " is
    ''' added only when the text is non-empty and does not already contain "WHERE" anywhere, in any
    ''' case. For example, "id='1'" becomes "Delete from yw_czlimit  Where id='1'". An empty string
    ''' produces a DELETE with no condition, which applies to every row of the table.
    ''' </summary>
    Public Function DeleteString(ByVal sWhere) As String
        Dim sWheres As String
        If Not (UCase(sWhere).Contains("WHERE")) And sWhere <> "" Then
            sWheres = " Where " + sWhere
        Else
            sWheres = sWhere
        End If
        DeleteString = "Delete from yw_czlimit " + sWheres
    End Function

    ''' <summary>
    ''' Passing sWhere sends GetOne down the literal-clause path. The overload below instead passes
    ''' Nothing for sWhere, which makes GetOne build the clause from the field and value lists.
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
    ''' A Nothing sWhere is the signal to build the condition with SharedTools.GetSelectWhere. Any
    ''' other value, including "", follows the same prefixing rule as DeleteString. "Top 1" is SQL
    ''' Server syntax that limits the query to one row. Any failure is rethrown as an
    ''' ApplicationException, with the original kept as the inner exception.
    ''' </summary>
    Private Function GetOne(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim sWheres As String = ""
        Try
            If sWhere Is Nothing Then
                sWheres = SharedTools.GetSelectWhere(sFieldList, sValueList)
            Else
                If Not (UCase(sWhere).Contains("WHERE")) And sWhere <> "" Then
                    sWheres = " Where " + sWhere
                Else
                    sWheres = sWhere
                End If
            End If
            GetOne = "Select Top 1 " + sSelect + " from yw_czlimit " + sWheres
        Catch ex As Exception
            Throw New ApplicationException(ex.Message, ex)
        Finally

        End Try
    End Function
    ''' <summary>
    ''' Same clause handling as GetOne, but without Top 1, so every matching row is selected.
    ''' </summary>
    Private Function GetMore(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim sWheres As String = ""
        Try
            If sWhere Is Nothing Then
                sWheres = SharedTools.GetSelectWhere(sFieldList, sValueList)
            Else
                If Not (UCase(sWhere).Contains("WHERE")) And sWhere <> "" Then
                    sWheres = " Where " + sWhere
                Else
                    sWheres = sWhere
                End If
            End If
            GetMore = "Select  " + sSelect + " from yw_czlimit " + sWheres
        Catch ex As Exception
            Throw New ApplicationException(ex.Message, ex)
        Finally
        End Try
    End Function


    ''' <summary>
    ''' Loads this same instance rather than a new one. Each column whose lower-cased name finds a
    ''' property sets that holder's value and oldvalue to the row's value, clears isChanged and
    ''' makes the holder visible. The row is read by the holder's fieldName rather than by the
    ''' column name, so the two must refer to the same column. The method returns Nothing when no
    ''' column matched any field.
    ''' </summary>
    Public Function Convert(ByVal dRow As System.Data.DataRow) As yw_czlimitInfo
        Dim dc As DataColumn
        Dim bHaveOne As Boolean
        If dRow Is Nothing Then
            Convert = Nothing
            Exit Function
        End If
        bHaveOne = False
        For Each dc In dRow.Table.Columns
            Dim p As System.Reflection.PropertyInfo = FindProperty(Me, LCase(dc.ColumnName))
            If p IsNot Nothing Then
                Dim oInfo As InfoBase = CType(p.GetValue(Me, Nothing), InfoBase)
                oInfo.value = dRow.Item(oInfo.fieldName)
                oInfo.oldvalue = dRow.Item(oInfo.fieldName)
                oInfo.isChanged = False
                oInfo.visible = True
                bHaveOne = True
            End If
        Next
        If bHaveOne Then
            Convert = Me
        Else
            Convert = Nothing
        End If
    End Function

    ''' <summary>
    ''' Works the same way as the DataRow overload, but each item in the list is read late-bound
    ''' through its name and value members. Any item type that exposes those two members is
    ''' accepted.
    ''' </summary>
    Public Function Convert(ByVal Reader As ArrayList) As yw_czlimitInfo
        Dim loop1 As Integer
        If Reader Is Nothing Then
            Convert = Nothing
            Exit Function
        End If
        Dim bHaveOne As Boolean = False
        For loop1 = 0 To Reader.Count - 1
            Dim p As System.Reflection.PropertyInfo = FindProperty(Me, LCase(Reader(loop1).name))
            If p IsNot Nothing Then
                Dim oInfo As InfoBase = CType(p.GetValue(Me, Nothing), InfoBase)
                oInfo.value = Reader(loop1).value
                oInfo.oldvalue = Reader(loop1).value
                oInfo.isChanged = False
                oInfo.visible = True
                bHaveOne = True
            End If
        Next
        If bHaveOne Then
            Convert = Me
        Else
            Convert = Nothing
        End If
    End Function

    ''' <summary>
    ''' Copies in the opposite direction, from the given record into dRow. Each value passes through
    ''' SharedTools.ReturnValue on the way. Columns that match no field are left untouched, and a
    ''' Nothing row is ignored.
    ''' </summary>
    Public Sub Convert(ByVal _yw_czlimitInfo As yw_czlimitInfo, ByRef dRow As System.Data.DataRow)
        Dim dc As DataColumn
        If dRow Is Nothing Then Exit Sub
        For Each dc In dRow.Table.Columns
            Dim p As System.Reflection.PropertyInfo = FindProperty(_yw_czlimitInfo, LCase(dc.ColumnName))
            If p IsNot Nothing Then
                Dim oInfo As InfoBase = CType(p.GetValue(_yw_czlimitInfo, Nothing), InfoBase)
                dRow.Item(oInfo.fieldName) = SharedTools.ReturnValue(oInfo.value)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Changes only the value of the first matching holder. oldvalue is not touched, and an unknown
    ''' name is ignored without an error.
    ''' </summary>
    Public Overloads Sub SetValue(ByVal sName As String, ByVal value As Object)
        Dim oInfo As InfoBase
        For Each p As System.Reflection.PropertyInfo In Me.GetType().GetProperties()
            If NameMatches(p, Me, sName) Then
                oInfo = CType(p.GetValue(Me, Nothing), InfoBase)
                oInfo.value = value
                Exit Sub
            End If
        Next
    End Sub
    ''' <summary>
    ''' Casts every public property to InfoBase, which holds because every public property of this
    ''' class is an InfoBase. isChanged is left as it is. Only oldvalue is brought level with value.
    ''' </summary>
    Public Overloads Sub AcceptChanges()
        Dim oInfo As InfoBase
        For Each p As System.Reflection.PropertyInfo In Me.GetType().GetProperties()
            oInfo = CType(p.GetValue(Me, Nothing), InfoBase)
            oInfo.oldvalue = oInfo.value
        Next
    End Sub
    Public Function GetOnlyidAnd() As String
        Return SharedTools.MakeOnlyidString(Me, GetOnlyId())
    End Function
    ''' <summary>
    ''' Reports True exactly when the table exists and has at least one row. The row contents are
    ''' not compared with this record.
    ''' </summary>
    Public Function iFExistInTab(ByVal oTab As DataTable) As Boolean
        Dim bRe As Boolean = False
        If oTab Is Nothing Then
            Return bRe
        End If
        If oTab.Rows.Count <= 0 Then
            Return bRe
        End If
        Return True
    End Function
    ''' <summary>
    ''' Builds a probe query that returns 'Y' when a row matches the key condition from
    ''' GetOnlyidAnd. For example: "Select Top 1 'Y' from   yw_czlimit  Where " followed by that
    ''' condition.
    ''' </summary>
    Public Function CheckString() As String
        CheckString = "Select Top 1 'Y' from  " + TableName() + " Where " + GetOnlyidAnd()
    End Function
    Public Function CheckHaveRun() As String
        ' This resolves to the UpdateString(sWhereFieldList, sNoUpDate, ...) overload, passing the
        ' key field list and no excluded fields.
        Return UpdateString(GetOnlyId(), "", True, True)
    End Function
    Public Function CheckNoHaveRun() As String
        ' With (String, String, Boolean, Boolean) this call binds to the InsertString(sOnlyidList,
        ' sNoInsert, ...) overload. The key field list becomes sOnlyidList, and no fields are
        ' excluded from the insert.
        Return InsertString(GetOnlyId(), "", True, True)
    End Function

    ''' <summary>
    ''' The source can be of any type. Each of its public properties that holds an InfoBase is
    ''' copied by that holder's name into the matching field here through SetValue. Only values are
    ''' copied, and names with no counterpart in this class are skipped.
    ''' </summary>
    Public Sub CopyValuesToMe(ByVal oInfo As Object)
        Dim oValue As InfoBase
        If oInfo Is Nothing Then Exit Sub
        For Each p As System.Reflection.PropertyInfo In oInfo.GetType().GetProperties()
            oValue = TryCast(p.GetValue(oInfo, Nothing), InfoBase)
            If oValue IsNot Nothing Then
                SetValue(oValue.name, oValue.value)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Comma-separated list of the key fields. SetOnlyId, GetOnlyidAnd, CheckHaveRun and
    ''' CheckNoHaveRun all rely on this list, so changing it changes the onlyid value and the key
    ''' condition in every one of them.
    ''' </summary>
    Public Function GetOnlyId() As String
        Return "id,cid,indexid"
    End Function

    ''' <summary>
    ''' Chooses which part of a holder getValueS returns. A value outside these seven cases matches
    ''' no branch, and getValueS then returns Nothing.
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
