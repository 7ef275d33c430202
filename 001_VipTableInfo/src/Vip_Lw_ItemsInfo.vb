Imports System
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Runtime.Serialization

''' <summary>
''' Holds one row of the Vip_Lw_Items table as a set of InfoBase-wrapped columns and builds SQL text
''' for it. Reflection over the public properties ties the class together: name lookups, event
''' forwarding, loading from a DataRow or ArrayList, and writing back to a DataRow all enumerate
''' them. The insert and update builders first stamp chgdate/chgtime and rebuild onlyid from the key
''' list that GetOnlyId returns, then pass the object to SharedTools. The select, delete and
''' existence-check strings are put together here. clone makes a deep copy through binary
''' serialization.
''' </summary>
<Serializable()> _
Public Class Vip_Lw_ItemsInfo
    ''' <summary>
    ''' Chooses which InfoBase member getValueS returns. The getValue/getOldValue/getValueXxx
    ''' wrappers each pass one member of this enum.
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
    ''' Raised from the handlers AddEvent attaches to each column's InfoBase, so callers subscribe
    ''' once here rather than to every column. Marked NonSerialized so clone does not copy
    ''' subscribers.
    ''' </summary>
    <NonSerialized()> _
    Public Event ValueChanging(ByVal FieldName As String, ByVal value As Object)
    <NonSerialized()> _
    Public Event ValueChanged(ByVal FieldName As String, ByVal value As Object)

    ''' <summary>
    ''' Walks every public property and hooks the ones holding an InfoBase. Handlers go only onto
    ''' the instances present when this runs, so an InfoBase assigned later through a property
    ''' setter is not forwarded.
    ''' </summary>
    Private Sub AddEvent()
        Dim p As System.Reflection.PropertyInfo, b As InfoBase = Nothing
        For Each p In Me.GetType().GetProperties()
            ' TryCast, not DirectCast, so a public property of another type is skipped instead of
            ' throwing.
            b = TryCast(p.GetValue(Me, Nothing), InfoBase)

            If b IsNot Nothing Then
                AddHandler b.ValueChanging, AddressOf VChanging
                AddHandler b.ValueChanged, AddressOf VChanged
            End If
        Next
    End Sub


    Private Sub VChanging(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanging(FieldName, value)
    End Sub

    Private Sub VChanged(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanged(FieldName, value)
    End Sub


#Region "字段定义部份"
    ''' <summary>
    ''' Each public property wraps one InfoBase. getValueS, SetValue, AcceptChanges and both Convert
    ''' overloads find columns by reflection over these properties, and Convert looks them up by the
    ''' lowercased column name. A new column therefore needs a lowercase property of this same
    ''' shape.
    ''' </summary>
    Private _id As New InfoBase("id", "id", "", "id")
    Public Property id() As InfoBase
        Get
            Return _id
        End Get
        Set(ByVal value As InfoBase)
            _id = value
        End Set
    End Property

    Private _type As New InfoBase("type", "type", "", "type")
    Public Property type() As InfoBase
        Get
            Return _type
        End Get
        Set(ByVal value As InfoBase)
            _type = value
        End Set
    End Property

    Private _field As New InfoBase("field", "field", "", "field")
    Public Property field() As InfoBase
        Get
            Return _field
        End Get
        Set(ByVal value As InfoBase)
            _field = value
        End Set
    End Property

    Private _is_not As New InfoBase("is_not", "is_not", "N", "is_not")
    Public Property is_not() As InfoBase
        Get
            Return _is_not
        End Get
        Set(ByVal value As InfoBase)
            _is_not = value
        End Set
    End Property

    Private _ms As New InfoBase("ms", "ms", "", "ms")
    Public Property ms() As InfoBase
        Get
            Return _ms
        End Get
        Set(ByVal value As InfoBase)
            _ms = value
        End Set
    End Property

    Private _defaultvalue As New InfoBase("defaultvalue", "defaultvalue", "", "defaultvalue")
    Public Property defaultvalue() As InfoBase
        Get
            Return _defaultvalue
        End Get
        Set(ByVal value As InfoBase)
            _defaultvalue = value
        End Set
    End Property

    Private _whouse As New InfoBase("whouse", "whouse", "", "whouse")
    Public Property whouse() As InfoBase
        Get
            Return _whouse
        End Get
        Set(ByVal value As InfoBase)
            _whouse = value
        End Set
    End Property

    Private _backcolor As New InfoBase("backcolor", "backcolor", "black", "backcolor")
    Public Property backcolor() As InfoBase
        Get
            Return _backcolor
        End Get
        Set(ByVal value As InfoBase)
            _backcolor = value
        End Set
    End Property

    Private _focecolor As New InfoBase("focecolor", "focecolor", "white", "focecolor")
    Public Property focecolor() As InfoBase
        Get
            Return _focecolor
        End Get
        Set(ByVal value As InfoBase)
            _focecolor = value
        End Set
    End Property

    Private _chgdate As New InfoBase("chgdate", "chgdate", "2000-01-01", "chgdate")
    Public Property chgdate() As InfoBase
        Get
            Return _chgdate
        End Get
        Set(ByVal value As InfoBase)
            _chgdate = value
        End Set
    End Property

    Private _chgtime As New InfoBase("chgtime", "chgtime", "00:00:00", "chgtime")
    Public Property chgtime() As InfoBase
        Get
            Return _chgtime
        End Get
        Set(ByVal value As InfoBase)
            _chgtime = value
        End Set
    End Property

    Private _chgmode As New InfoBase("chgmode", "chgmode", "N", "chgmode")
    Public Property chgmode() As InfoBase
        Get
            Return _chgmode
        End Get
        Set(ByVal value As InfoBase)
            _chgmode = value
        End Set
    End Property

    Private _onlyid As New InfoBase("onlyid", "onlyid", "", "onlyid")
    Public Property onlyid() As InfoBase
        Get
            Return _onlyid
        End Get
        Set(ByVal value As InfoBase)
            _onlyid = value
        End Set
    End Property

    ''' <summary>
    ''' Writes the current local date and time as text, e.g. "2024-03-05" and "14:07:09". Both use
    ''' one DateTime.Now reading, so the date and time cannot straddle midnight.
    ''' </summary>
    Public Sub SetDateTime()
        Dim dNow As DateTime = DateTime.Now
        _chgdate.value = Format(dNow, "yyyy-MM-dd")
        _chgtime.value = Format(dNow, "HH:mm:ss")
        ' Cleared after the assignment, so these two fields read as unchanged whatever the value
        ' setter did.
        _chgdate.isChanged = False
        _chgtime.isChanged = False
    End Sub

    ''' <summary>
    ''' Rebuilds onlyid by concatenating the ToString of each key field named in GetOnlyId's comma
    ''' list. With the current list "id", an id value of 42 gives onlyid "42". Each listed field
    ''' must hold a non-Nothing value, because ToString is called on it.
    ''' </summary>
    Public Sub SetOnlyId()
        Dim mOnlyId As String = GetOnlyId()

        Dim arr() As String = mOnlyId.Split(","c)
        _onlyid.value = ""
        For Each s As String In arr
            _onlyid.value += getValue(s).ToString()
        Next
    End Sub
#End Region

    Public Sub New()
        AddEvent()
    End Sub

    ''' <summary>
    ''' Passing True stamps chgdate/chgtime before the handlers are attached, so that stamp raises
    ''' no ValueChanging/ValueChanged from this object.
    ''' </summary>
    Public Sub New(ByVal dDate As Boolean)
        If dDate = True Then
            SetDateTime()
        End If

        AddEvent()
    End Sub

#Region "克隆部份"
    ''' <summary>
    ''' The padding spaces let callers concatenate the name directly between SQL keywords, as
    ''' CheckString does.
    ''' </summary>
    Public Function TableName() As String
        Return " Vip_Lw_Items "
    End Function

    ''' <summary>
    ''' A serialize/deserialize round trip copies every InfoBase rather than sharing references with
    ''' the original. BinaryFormatter does not run New on the copy, so AddEvent never runs for it
    ''' and its column changes are not forwarded through its events.
    ''' </summary>
    Public Function clone() As Vip_Lw_ItemsInfo
        Dim Stream As New MemoryStream()
        Dim ctx As New StreamingContext(StreamingContextStates.Clone)
        Dim Formatter As New BinaryFormatter(Nothing, ctx)
        Formatter.Serialize(Stream, Me)

        'after serialisation, move the read position in the stream to the beginning 
        Stream.Seek(0, SeekOrigin.Begin)

        Dim dupObject As Vip_Lw_ItemsInfo = CType(Formatter.Deserialize(Stream), Vip_Lw_ItemsInfo)
        Stream.Close()
        Return dupObject
    End Function
#End Region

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
    ''' Matches the property name case-insensitively, so "ID" and "id" both reach _id. It returns
    ''' Nothing when no property matches. DirectCast assumes every matched public property holds an
    ''' InfoBase.
    ''' </summary>
    Public Function getValueS(ByVal sName As String, ByVal GetValueOne As ValueOne) As Object
        Dim p As System.Reflection.PropertyInfo, b As InfoBase
        For Each p In Me.GetType().GetProperties()
            If UCase(p.Name) = UCase(sName) Then
                b = DirectCast(p.GetValue(Me, Nothing), InfoBase)
                Select Case GetValueOne
                    Case ValueOne.Value
                        Return b.value
                    Case ValueOne.OldValue
                        Return b.oldvalue
                    Case ValueOne.ValueType
                        Return b.valueType
                    Case ValueOne.Descriptor
                        Return b.Descriptor
                    Case ValueOne.FieldName
                        Return b.fieldName
                    Case ValueOne.Visible
                        Return b.visible
                    Case ValueOne.IsChanged
                        Return b.isChanged
                End Select
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Stamps the date/time and rebuilds onlyid before building, so the object itself is changed
    ''' even though only a string is returned. This overload passes Nothing as the explicit only-id
    ''' to MakeDbInsert.
    ''' </summary>
    Public Function InsertString(ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate = True Then
            SetDateTime()
        End If

        If dAutoOnlyid = True Then
            SetOnlyId()
        End If

        Return SharedTools.MakeDbInsert(Me, Nothing, sOnlyidList, sNoInsert)
    End Function

    ''' <summary>
    ''' Same order of steps as the other overload, but it passes the caller's sOnlyId through to
    ''' MakeDbInsert.
    ''' </summary>
    Public Function InsertString(ByVal sOnlyId As String, ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate = True Then
            SetDateTime()
        End If

        If dAutoOnlyid = True Then
            SetOnlyId()
        End If

        Return SharedTools.MakeDbInsert(Me, sOnlyId, sOnlyidList, sNoInsert)
    End Function

    ''' <summary>
    ''' Stamps and rebuilds onlyid first, as the inserts do, then forwards the caller's update text
    ''' and where clause to MakeDbUpdate.
    ''' </summary>
    Public Function UpdateString(ByVal sUpdateString As String, ByVal sWhereFieldList As String, ByVal sNoUpDate As String, ByVal sWhere As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate = True Then
            SetDateTime()
        End If

        If dAutoOnlyid = True Then
            SetOnlyId()
        End If

        Return SharedTools.MakeDbUpdate(Me, sUpdateString, sWhereFieldList, sNoUpDate, sWhere)
    End Function
    ''' <summary>
    ''' Passes Nothing for both the update text and the where clause, leaving MakeDbUpdate to work
    ''' from sWhereFieldList alone.
    ''' </summary>
    Public Function UpdateString(ByVal sWhereFieldList As String, ByVal sNoUpDate As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate = True Then
            SetDateTime()
        End If

        If dAutoOnlyid = True Then
            SetOnlyId()
        End If

        Return SharedTools.MakeDbUpdate(Me, Nothing, sWhereFieldList, sNoUpDate, Nothing)
    End Function

    ''' <summary>
    ''' sWhere is untyped, so it is late-bound. Text already containing "WHERE" in any case is used
    ''' as given, and anything else non-empty is prefixed. For example "id=5" gives "Delete from
    ''' Vip_Lw_Items  Where id=5". An empty string adds no filter at all.
    ''' </summary>
    Public Function DeleteString(ByVal sWhere) As String
        Dim mW As String
        If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
            mW = " Where " + sWhere
        Else
            mW = sWhere
        End If

        Return "Delete from Vip_Lw_Items " & mW
    End Function

#Region "获得一行String"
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
    ''' When sWhere is Nothing, the clause comes from the paired field and value lists. Otherwise
    ''' the same WHERE-prefix rule as DeleteString applies. Any failure is rethrown as
    ''' ApplicationException carrying the original as the inner exception.
    ''' </summary>
    Private Function GetOne(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim mW As String
        mW = ""
        Try
            If (sWhere Is Nothing) Then
                mW = SharedTools.GetSelectWhere(sFieldList, sValueList)
            Else
                If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
                    mW = " Where " + sWhere
                Else
                    mW = sWhere
                End If
            End If

            Dim sR As String
            sR = "Select Top 1 " & sSelect & " from Vip_Lw_Items " & mW
            Return sR
        Catch mError As Exception
            Throw New ApplicationException(mError.Message, mError)
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Identical to GetOne except that it has no Top 1, so every matching row is selected.
    ''' </summary>
    Private Function GetMore(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim mW As String
        mW = ""
        Try
            If (sWhere Is Nothing) Then
                mW = SharedTools.GetSelectWhere(sFieldList, sValueList)
            Else
                If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
                    mW = " Where " + sWhere
                Else
                    mW = sWhere
                End If
            End If

            Dim sR As String
            sR = "Select  " & sSelect & " from Vip_Lw_Items " & mW
            Return sR
        Catch mError As Exception
            Throw New ApplicationException(mError.Message, mError)
        Finally
        End Try
    End Function
#End Region

#Region "将dataRow转换成类"
    ''' <summary>
    ''' Fills this instance in place and returns Me, or Nothing if no column matched a property.
    ''' Column "ID" is lowercased to "id" to find the property, because GetProperty is
    ''' case-sensitive. The value is then read by the InfoBase's fieldName, which must also be a
    ''' column of the row. Value and oldvalue both get the row value, so a loaded object starts
    ''' unchanged.
    ''' </summary>
    Public Function Convert(ByVal dRow As DataRow) As Vip_Lw_ItemsInfo

        If dRow Is Nothing Then
            Return Nothing
        End If

        Dim dFind As Boolean = False
        Dim pf As System.Reflection.PropertyInfo
        Dim fb As Infobase
        Dim _col As DataColumn

        For Each _col In dRow.Table.Columns
            pf = Me.GetType().GetProperty(LCase(_col.ColumnName))
            If Not pf Is Nothing Then
                fb = DirectCast(pf.GetValue(Me, Nothing), Infobase)
                fb.value = dRow(fb.fieldName)
                fb.oldvalue = dRow(fb.fieldName)
                fb.isChanged = False
                ' Every matched column is made visible. Columns absent from the row keep their
                ' previous state.
                fb.visible = True
                dFind = True
            End If
        Next

        If dFind = True Then
            Return Me
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Each element is late-bound: it must expose name and value members or the access throws at
    ''' run time. Matching and the unchanged/visible reset follow the DataRow overload.
    ''' </summary>
    Public Function Convert(ByVal Reader As ArrayList) As Vip_Lw_ItemsInfo
        If Reader Is Nothing Then
            Return Nothing
        End If

        Dim dFind As Boolean = False
        Dim pf As System.Reflection.PropertyInfo
        Dim fb As Infobase

        For i As Integer = 0 To Reader.Count - 1
            pf = Me.GetType().GetProperty(LCase(Reader(i).name))
            If Not pf Is Nothing Then
                fb = DirectCast(pf.GetValue(Me, Nothing), Infobase)
                fb.value = Reader(i).value
                fb.oldvalue = Reader(i).value
                fb.isChanged = False
                fb.visible = True
                dFind = True
            End If
        Next

        If dFind = True Then
            Return Me
        Else
            Return Nothing
        End If
    End Function
#End Region


    ''' <summary>
    ''' The reverse of Convert: it copies the given object's values into the row for every column
    ''' with a matching lowercase property. Each value passes through SharedTools.ReturnValue before
    ''' it is stored.
    ''' </summary>
    Public Sub Convert(ByVal _Vip_Lw_ItemsInfo As Vip_Lw_ItemsInfo, ByRef dRow As DataRow)
        If dRow Is Nothing Then
            Exit Sub
        End If

        Dim dFind As Boolean = False
        Dim _columVS As DataColumn
        For Each _columVS In dRow.Table.Columns
            Dim pf As System.Reflection.PropertyInfo
            Dim fb As Infobase

            pf = _Vip_Lw_ItemsInfo.GetType().GetProperty(LCase(_columVS.ColumnName))
            If Not pf Is Nothing Then
                fb = DirectCast(pf.GetValue(_Vip_Lw_ItemsInfo, Nothing), Infobase)
                dRow(fb.fieldName) = SharedTools.ReturnValue(fb.value)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Case-insensitive match that stops at the first hit. An unknown name is ignored silently.
    ''' </summary>
    Public Sub SetValue(ByVal sName As String, ByVal value As Object)
        Dim p As System.Reflection.PropertyInfo, b As Infobase
        For Each p In Me.GetType().GetProperties()
            If UCase(p.Name) = UCase(sName) Then
                b = DirectCast(p.GetValue(Me, Nothing), Infobase)
                b.value = value
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Makes the current value the baseline for every column. DirectCast means a public property
    ''' that is not an InfoBase would throw here.
    ''' </summary>
    Public Sub AcceptChanges()
        Dim p As System.Reflection.PropertyInfo, b As Infobase
        For Each p In Me.GetType().GetProperties()
            b = DirectCast(p.GetValue(Me, Nothing), Infobase)
            b.oldvalue = b.value
        Next
    End Sub

#Region "获得TrueFalse的字串"
    ''' <summary>
    ''' Builds the key condition from the same key list that SetOnlyId uses, so both follow any
    ''' change to GetOnlyId.
    ''' </summary>
    Public Function GetOnlyidAnd() As String
        Return SharedTools.MakeOnlyidString(Me, GetOnlyId())
    End Function
    ''' <summary>
    ''' True only for a non-null table with at least one row. The row contents are never inspected.
    ''' </summary>
    Public Function iFExistInTab(ByVal oTab As DataTable) As Boolean
        iFExistInTab = False
        If oTab Is Nothing Then
            Exit Function
        End If
        If oTab.Rows.Count <= 0 Then
            Exit Function
        End If
        iFExistInTab = True
    End Function
#End Region

#Region "获得是否存在"
    Public Function CheckString() As String
        ' Produces e.g. "Select Top 1 'Y' from   Vip_Lw_Items  Where " followed by the key
        ' condition. The extra spaces come from TableName's padding.
        CheckString = "Select Top 1 'Y' from  " + TableName() + " Where " + GetOnlyidAnd()
    End Function
#End Region

#Region "获得CheckHaveRun.."
    Public Function CheckHaveRun() As String
        ' Resolves to the four-argument UpdateString overload with the key list as the where-field
        ' list, so it also stamps the date/time and onlyid.
        CheckHaveRun = UpdateString(GetOnlyId, "")
    End Function

    Public Function CheckNoHaveRun() As String
        ' Two string arguments select the first InsertString overload, with the key list as
        ' sOnlyidList and nothing excluded.
        CheckNoHaveRun = InsertString(GetOnlyId, "")
    End Function
#End Region

#Region "TableToClass"
    ''' <summary>
    ''' Accepts any object and copies only its InfoBase properties. Each is matched by the
    ''' InfoBase's name against this class's properties, case-insensitively, through SetValue. Names
    ''' with no counterpart are skipped, and only value is copied, leaving oldvalue untouched.
    ''' </summary>
    Public Sub CopyValuesToMe(ByVal oInfo As Object)


        If oInfo Is Nothing Then
            Exit Sub
        End If


        Dim p As System.Reflection.PropertyInfo, b As InfoBase
        For Each p In oInfo.GetType().GetProperties()
            b = TryCast(p.GetValue(oInfo, Nothing), InfoBase)

            If b IsNot Nothing Then
                SetValue(b.name, b.value)
            End If
        Next


    End Sub

#End Region

    ''' <summary>
    ''' Comma-separated list of key fields. SetOnlyId splits it on commas, and GetOnlyidAnd,
    ''' CheckHaveRun and CheckNoHaveRun all pass it on.
    ''' </summary>
    Public Function GetOnlyId() As String
        Return "id"
    End Function
End Class
