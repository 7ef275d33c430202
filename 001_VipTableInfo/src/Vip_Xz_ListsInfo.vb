''' <summary>
''' Holds one row of the Vip_Xz_Lists table as a set of InfoBase cells, each exposed through a
''' public property, and builds SQL text against that table. Reflection over the public properties
''' drives most members. AddEvent subscribes to each cell's change events and re-raises them,
''' getValueS and SetValue find a cell by property name without regard to case, and the Convert
''' overloads copy values between the cells and a DataRow or an ArrayList. The Insert and Update
''' builders first stamp chgdate and chgtime and rebuild onlyid from the key columns listed by
''' GetOnlyId, then pass the instance to SharedTools. AcceptChanges and getValueS cast with
''' DirectCast, so they rely on every public property being of type InfoBase.
''' </summary>
<System.Serializable()> _
Public Class Vip_Xz_ListsInfo

    ''' <summary>
    ''' Raised whenever any subscribed cell raises its own ValueChanging; the field name and value
    ''' are passed through unchanged, so a listener on this object sees edits to every cell.
    ''' </summary>
    <NonSerialized()> Public Event ValueChanging(ByVal FieldName As String, ByVal value As Object)
    <NonSerialized()> Public Event ValueChanged(ByVal FieldName As String, ByVal value As Object)
    ''' <summary>
    ''' Runs only from the constructors, so it subscribes the cells present at construction; a cell
    ''' assigned later through a property setter gets no handler from here.
    ''' </summary>
    Private Sub AddEvent()
        For Each p As System.Reflection.PropertyInfo In Me.GetType.GetProperties
            ' TryCast skips any property that is not an InfoBase or whose value is Nothing,
            ' instead of throwing.
            Dim aInfoBase As InfoBase = TryCast(p.GetValue(Me, Nothing), InfoBase)
            If aInfoBase IsNot Nothing Then
                AddHandler aInfoBase.ValueChanging, AddressOf VChanging
                AddHandler aInfoBase.ValueChanged, AddressOf VChanged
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
    ''' Property names double as lookup keys, and Convert uses GetProperty with the lower-cased
    ''' column name, which matches case-sensitively by default, so each property must stay all lower
    ''' case to be matched.
    ''' </summary>
    Private _ywgroupid As InfoBase = New InfoBase("ywgroupid", "ywgroupid", "", "ywgroupid")
    Private _ywtype As InfoBase = New InfoBase("ywtype", "ywtype", "Z", "ywtype")
    Private _pid As InfoBase = New InfoBase("pid", "pid", "", "pid")
    Private _id As InfoBase = New InfoBase("id", "id", "", "id")
    Private _type As InfoBase = New InfoBase("type", "type", "", "type")
    Private _field As InfoBase = New InfoBase("field", "field", "", "field")
    Private _value1 As InfoBase = New InfoBase("value1", "value1", "", "value1")
    Private _is_not As InfoBase = New InfoBase("is_not", "is_not", "N", "is_not")
    Private _ms As InfoBase = New InfoBase("ms", "ms", "", "ms")
    Private _defaultvalue As InfoBase = New InfoBase("defaultvalue", "defaultvalue", "", "defaultvalue")
    Private _whouse As InfoBase = New InfoBase("whouse", "whouse", "", "whouse")
    Private _chgdate As InfoBase = New InfoBase("chgdate", "chgdate", "2000-01-01", "chgdate")
    Private _chgtime As InfoBase = New InfoBase("chgtime", "chgtime", "00:00:00", "chgtime")
    Private _chgmode As InfoBase = New InfoBase("chgmode", "chgmode", "N", "chgmode")
    Private _onlyid As InfoBase = New InfoBase("onlyid", "onlyid", "", "onlyid")

    ''' <summary>
    ''' Each property exposes its backing cell directly, so callers normally change the cell's value
    ''' in place rather than replacing the cell.
    ''' </summary>
    Public Property ywgroupid() As InfoBase
        Get
            Return _ywgroupid
        End Get
        Set(ByVal value As InfoBase)
            _ywgroupid = value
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
    Public Property pid() As InfoBase
        Get
            Return _pid
        End Get
        Set(ByVal value As InfoBase)
            _pid = value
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
    Public Property [type]() As InfoBase
        Get
            Return _type
        End Get
        Set(ByVal value As InfoBase)
            _type = value
        End Set
    End Property
    Public Property field() As InfoBase
        Get
            Return _field
        End Get
        Set(ByVal value As InfoBase)
            _field = value
        End Set
    End Property
    Public Property value1() As InfoBase
        Get
            Return _value1
        End Get
        Set(ByVal value As InfoBase)
            _value1 = value
        End Set
    End Property
    Public Property is_not() As InfoBase
        Get
            Return _is_not
        End Get
        Set(ByVal value As InfoBase)
            _is_not = value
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
    Public Property defaultvalue() As InfoBase
        Get
            Return _defaultvalue
        End Get
        Set(ByVal value As InfoBase)
            _defaultvalue = value
        End Set
    End Property
    Public Property whouse() As InfoBase
        Get
            Return _whouse
        End Get
        Set(ByVal value As InfoBase)
            _whouse = value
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
    Public Property onlyid() As InfoBase
        Get
            Return _onlyid
        End Get
        Set(ByVal value As InfoBase)
            _onlyid = value
        End Set
    End Property

    ''' <summary>
    ''' Both strings come from a single DateTime.Now reading, so the date and the time cannot
    ''' straddle midnight.
    ''' </summary>
    Sub SetDateTime()
        Dim dNow As DateTime = DateTime.Now
        _chgdate.value = Format(dNow, "yyyy-MM-dd")
        _chgtime.value = Format(dNow, "HH:mm:ss")
        ' Clearing IsChanged keeps the automatic stamp from counting as an edit, even though the
        ' values were just written.
        _chgdate.IsChanged = False
        _chgtime.IsChanged = False
    End Sub
    ''' <summary>
    ''' Concatenates the current values of the key columns named by GetOnlyId, in that order and
    ''' with no separator; ywgroupid "A1", ywtype "Z", pid "7" and id "12" give "A1Z712".
    ''' </summary>
    Sub SetOnlyId()
        Dim sList As String() = GetOnlyId.Split(","c)
        Dim sTemp As String
        ' Resetting first keeps repeated calls from appending onto the previous result.
        _onlyid.value = ""
        For Each sTemp In sList
            ' A key cell whose value is Nothing makes ToString throw here.
            _onlyid.value += getValue(sTemp).ToString
        Next
    End Sub
    ''' <summary>
    ''' chgdate and chgtime keep their initial cell values because no stamp is taken.
    ''' </summary>
    Public Sub New()

        AddEvent()
    End Sub
    Public Sub New(ByVal dDate As Boolean)
        ' True stamps the current date and time before the events are wired.
        If dDate Then SetDateTime()
        AddEvent()
    End Sub
    Public Function TableName() As String
        ' The spaces around the name let callers such as CheckString concatenate it without adding
        ' their own.
        Return " Vip_Xz_Lists "
    End Function
    Public Function clone() As Vip_Xz_ListsInfo
        Dim oStream As System.IO.MemoryStream = New System.IO.MemoryStream
        ' This is a deep copy through serialization. Every object reachable from the instance,
        ' except subscribers to its events, must be serializable or Serialize throws.
        Dim fmt As System.Runtime.Serialization.IFormatter = New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter(Nothing, New System.Runtime.Serialization.StreamingContext(System.Runtime.Serialization.StreamingContextStates.Clone))
        fmt.Serialize(oStream, Me)
        ' Rewinding is needed because Serialize leaves the position at the end, where Deserialize
        ' would find nothing to read.
        oStream.Seek(0, IO.SeekOrigin.Begin)
        Dim t As Vip_Xz_ListsInfo = CType(fmt.Deserialize(oStream), Vip_Xz_ListsInfo)
        oStream.Close()
        Return t
    End Function
    ''' <summary>
    ''' These wrappers all go through getValueS and differ only in which part of the cell they read.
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
    ''' Scans every public property on each call. A name that matches nothing returns Nothing, just
    ''' as a cell holding Nothing does, so the caller cannot tell the two cases apart.
    ''' </summary>
    Public Function getValueS(ByVal sName As String, ByVal GetValueOne As ValueOne) As Object

        For Each p As System.Reflection.PropertyInfo In Me.GetType.GetProperties
            If UCase(p.Name) = UCase(sName) Then
                Dim aInfoBase As InfoBase = DirectCast(p.GetValue(Me, Nothing), InfoBase)
                Select Case GetValueOne
                    Case ValueOne.Value
                        Return aInfoBase.value
                    Case ValueOne.OldValue
                        Return aInfoBase.oldvalue
                    Case ValueOne.ValueType
                        Return aInfoBase.valueType
                    Case ValueOne.Descriptor
                        Return aInfoBase.Descriptor
                    Case ValueOne.FieldName
                        Return aInfoBase.fieldName
                    Case ValueOne.Visible
                        Return aInfoBase.visible

                    Case ValueOne.IsChanged
                        Return aInfoBase.isChanged
                End Select
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' The stamp and onlyid are set before MakeDbInsert reads the instance, so the generated text
    ''' already carries them; this overload passes Nothing in place of an explicit only-id.
    ''' </summary>
    Public Function InsertString(ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then Call SetDateTime()
        If dAutoOnlyid Then Call SetOnlyId()
        InsertString = SharedTools.MakeDbInsert(Me, Nothing, sOnlyidList, sNoInsert)
    End Function
    ''' <summary>
    ''' Same as the overload above, but passes the caller's sOnlyId through to MakeDbInsert.
    ''' </summary>
    Public Function InsertString(ByVal sOnlyId As String, ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String

        If dAutoChgDate Then Call SetDateTime()
        If dAutoOnlyid Then Call SetOnlyId()
        InsertString = SharedTools.MakeDbInsert(Me, sOnlyId, sOnlyidList, sNoInsert)
    End Function
    ''' <summary>
    ''' With both flags at their defaults, chgdate, chgtime and onlyid are refreshed before
    ''' SharedTools builds the statement.
    ''' </summary>
    Public Function UpdateString(ByVal sUpdateString As String, ByVal sWhereFieldList As String, ByVal sNoUpDate As String, ByVal sWhere As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then Call SetDateTime()
        If dAutoOnlyid Then Call SetOnlyId()
        UpdateString = SharedTools.MakeDbUpdate(Me, sUpdateString, sWhereFieldList, sNoUpDate, sWhere)
    End Function
    ''' <summary>
    ''' Passes Nothing for both the update text and the where text, leaving SharedTools to build
    ''' them from the field lists.
    ''' </summary>
    Public Function UpdateString(ByVal sWhereFieldList As String, ByVal sNoUpDate As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then Call SetDateTime()
        If dAutoOnlyid Then Call SetOnlyId()
        UpdateString = SharedTools.MakeDbUpdate(Me, Nothing, sWhereFieldList, sNoUpDate, Nothing)
    End Function
    Public Function DeleteString(ByVal sWhere) As String
        Dim WhereString As String
        ' Any occurrence of WHERE, in any case, suppresses the prefix: "id='5'" becomes " Where
        ' id='5'", while "ms='somewhere'" is used as it stands. An empty string adds no clause, so
        ' the statement covers every row.
        If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
            WhereString = " Where " + sWhere
        Else
            WhereString = sWhere
        End If
        DeleteString = "Delete from Vip_Xz_Lists " & WhereString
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
    ''' A sWhere of Nothing selects the field-list path, while an empty string takes the raw-text
    ''' path and yields no condition.
    ''' </summary>
    Private Function GetOne(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim WhereString As String = ""

        Try
            If sWhere Is Nothing Then
                WhereString = SharedTools.GetSelectWhere(sFieldList, sValueList)
            Else
                If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
                    WhereString = " Where " & sWhere
                Else
                    WhereString = sWhere
                End If
            End If

            ' TOP 1 limits the result to a single row in SQL Server syntax.
            GetOne = "Select Top 1 " & sSelect & " from Vip_Xz_Lists " & WhereString

        Catch ex As Exception
            ' Every failure is rethrown as ApplicationException with the same message and the
            ' original exception kept as the inner one.
            Throw New ApplicationException(ex.Message, ex)
        Finally

        End Try
    End Function
    Private Function GetMore(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim WhereString As String = ""

        Try
            If sWhere Is Nothing Then
                WhereString = SharedTools.GetSelectWhere(sFieldList, sValueList)
            Else
                If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
                    WhereString = " Where " & sWhere
                Else
                    WhereString = sWhere
                End If
            End If

            ' Unlike GetOne, this adds no row limit, so every row that matches is returned.
            GetMore = "Select  " & sSelect & " from Vip_Xz_Lists " & WhereString

        Catch ex As Exception
            Throw New ApplicationException(ex.Message, ex)
        Finally

        End Try
    End Function
    ''' <summary>
    ''' Fills this instance in place and returns it. A column named "ID" becomes "id" and matches
    ''' the id property. The result is Nothing when the row is Nothing or when no column matched any
    ''' property.
    ''' </summary>
    Public Function Convert(ByVal dRow As System.Data.DataRow) As Vip_Xz_ListsInfo
        If dRow Is Nothing Then Return Nothing
        Dim bConvert As Boolean = False
        For Each dc As System.Data.DataColumn In dRow.Table.Columns
            Dim p As System.Reflection.PropertyInfo = Me.GetType.GetProperty(LCase(dc.ColumnName))
            If p IsNot Nothing Then
                Dim aInfoBase As InfoBase = DirectCast(p.GetValue(Me, Nothing), InfoBase)
                ' Reads by the cell's fieldName rather than by the column in the loop, so both
                ' must name the same column in the row's table.
                aInfoBase.value = dRow(aInfoBase.fieldName)
                ' Setting oldvalue equal to value and clearing isChanged makes the loaded row the
                ' unchanged starting point for later edits.
                aInfoBase.oldvalue = dRow(aInfoBase.fieldName)
                aInfoBase.isChanged = False
                aInfoBase.visible = True
                bConvert = True
            End If
        Next


        If bConvert Then Return Me
        Return Nothing
    End Function

    Public Function Convert(ByVal Reader As System.Collections.ArrayList) As Vip_Xz_ListsInfo
        If Reader Is Nothing Then Return Nothing

        Dim bConvert As Boolean = False
        For i As Integer = 0 To Reader.Count - 1

            ' Each item is read late-bound through name and value members, so every element must
            ' expose both or the call fails at run time.
            Dim p As System.Reflection.PropertyInfo = Me.GetType.GetProperty(LCase(Reader.Item(i).name))
            If p IsNot Nothing Then
                Dim aInfoBase As InfoBase = DirectCast(p.GetValue(Me, Nothing), InfoBase)
                aInfoBase.value = Reader.Item(i).value
                aInfoBase.oldvalue = Reader.Item(i).value
                aInfoBase.isChanged = False
                aInfoBase.visible = True
                bConvert = True

            End If
        Next


        If bConvert Then Return Me
        Return Nothing
    End Function

    ''' <summary>
    ''' Copies values from the given instance, not from this one, into the row's matching columns,
    ''' with each value passed through SharedTools.ReturnValue first.
    ''' </summary>
    Public Sub Convert(ByVal _Vip_Xz_ListsInfo As Vip_Xz_ListsInfo, ByRef dRow As System.Data.DataRow)
        If dRow Is Nothing Then Exit Sub
        Dim bConvert As Boolean = False
        For Each dc As System.Data.DataColumn In dRow.Table.Columns

            Dim p As System.Reflection.PropertyInfo = _Vip_Xz_ListsInfo.GetType.GetProperty(LCase(dc.ColumnName))
            If p IsNot Nothing Then
                Dim aInfoBase As InfoBase = DirectCast(p.GetValue(_Vip_Xz_ListsInfo, Nothing), InfoBase)
                dRow(aInfoBase.fieldName) = SharedTools.ReturnValue(aInfoBase.value)

            End If
        Next

    End Sub
    ''' <summary>
    ''' Only the first property that matches is set; an unknown name is ignored silently.
    ''' </summary>
    Public Sub SetValue(ByVal sName As String, ByVal value As Object)
        For Each p As System.Reflection.PropertyInfo In Me.GetType.GetProperties
            If UCase(p.Name) = UCase(sName) Then
                Dim aInfoBase As InfoBase = DirectCast(p.GetValue(Me, Nothing), InfoBase)
                aInfoBase.value = value
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Makes the current values the new baseline for getOldValue; isChanged is left as it was.
    ''' </summary>
    Public Sub AcceptChanges()
        For Each p As System.Reflection.PropertyInfo In Me.GetType.GetProperties
            Dim aInfoBase As InfoBase = DirectCast(p.GetValue(Me, Nothing), InfoBase)
            aInfoBase.oldvalue = aInfoBase.value
        Next
    End Sub

    Public Function GetOnlyidAnd() As String
        Return SharedTools.MakeOnlyidString(Me, GetOnlyId)
    End Function
    ''' <summary>
    ''' True when the table exists and holds at least one row; the values of this instance are not
    ''' examined.
    ''' </summary>
    Public Function iFExistInTab(ByVal oTab As DataTable) As Boolean
        Dim ReturnValue As Boolean = False
        If oTab Is Nothing Then Return ReturnValue
        If oTab.Rows.Count <= 0 Then Return ReturnValue
        Return True
    End Function
    ''' <summary>
    ''' A probe that returns 'Y' when a row with the same key values exists; its result decides
    ''' between CheckHaveRun and CheckNoHaveRun.
    ''' </summary>
    Public Function CheckString() As String
        Return "Select Top 1 'Y' from  " & TableName() & " Where " & GetOnlyidAnd()
    End Function
    Public Function CheckHaveRun() As String
        ' Uses the key columns as the where-field list and an empty exclusion list, with the stamp
        ' and onlyid refreshed first.
        Return Me.UpdateString(GetOnlyId(), "", True, True)
    End Function
    Public Function CheckNoHaveRun() As String
        ' Builds the insert for the case where the CheckString probe found no row, passing the key
        ' column list as sOnlyidList.
        Return Me.InsertString(GetOnlyId, "", True, True)
    End Function
    ''' <summary>
    ''' Accepts any object and matches its cells by the InfoBase name, not by property name. Only
    ''' value is copied, and names this class lacks are dropped by SetValue.
    ''' </summary>
    Public Sub CopyValuesToMe(ByVal oInfo As Object)
        If oInfo Is Nothing Then Exit Sub
        For Each p As System.Reflection.PropertyInfo In oInfo.GetType.GetProperties
            Dim aInfoBase As InfoBase = TryCast(p.GetValue(oInfo, Nothing), InfoBase)
            If aInfoBase IsNot Nothing Then
                SetValue(aInfoBase.name, aInfoBase.value)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Selects which part of a cell getValueS returns.
    ''' </summary>
    Enum ValueOne As Integer
        Value
        OldValue
        ValueType
        IsChanged
        FieldName
        Visible
        Descriptor
    End Enum
    ''' <summary>
    ''' The order of this list sets the order in which SetOnlyId concatenates the key values.
    ''' </summary>
    Public Function GetOnlyId() As String
        Return "ywgroupid,ywtype,pid,id"
    End Function
End Class
