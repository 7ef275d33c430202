' Keeps one row of the Vip_Lw_Lists table as a set of InfoBase objects, one per column, each
' holding the current value, the old value and a changed flag. Rows are loaded by the Convert
' methods from a DataRow or a list of name/value items, and read or written by name through
' getValueS and SetValue, both of which find the property by reflection. The key columns named by
' GetOnlyId drive onlyid, the check query and the key handling of the insert and update texts.
' INSERT and UPDATE text comes from SharedTools, and SELECT and DELETE text is built here. Change
' events from every field are relayed through this object's own two events.
Option Strict Off
Imports System.Data.SqlClient


<Serializable()> _
Public Class Vip_Lw_ListsInfo
    ''' <summary>
    ''' Each InfoBase is built with the column name in three positions and a per-field text third,
    ''' such as "Z" for ywtype, "N" for is_not and chgmode, and date and time text for chgdate and
    ''' chgtime.
    ''' </summary>
    Private _ywgroupid As InfoBase = New InfoBase("ywgroupid", "ywgroupid", "", "ywgroupid")
    ''' <summary>
    ''' ywgroupid
    ''' </summary>         
    Public Property ywgroupid() As InfoBase
        Get
            Return _ywgroupid
        End Get
        Set(ByVal Value As InfoBase)
            _ywgroupid = Value
        End Set
    End Property
    Private _ywtype As InfoBase = New InfoBase("ywtype", "ywtype", "Z", "ywtype")
    ''' <summary>
    ''' ywtype
    ''' </summary>         
    Public Property ywtype() As InfoBase
        Get
            Return _ywtype
        End Get
        Set(ByVal Value As InfoBase)
            _ywtype = Value
        End Set
    End Property
    Private _pid As InfoBase = New InfoBase("pid", "pid", "", "pid")
    ''' <summary>
    ''' pid
    ''' </summary>         
    Public Property pid() As InfoBase
        Get
            Return _pid
        End Get
        Set(ByVal Value As InfoBase)
            _pid = Value
        End Set
    End Property
    Private _id As InfoBase = New InfoBase("id", "id", "", "id")
    ''' <summary>
    ''' id
    ''' </summary>         
    Public Property id() As InfoBase
        Get
            Return _id
        End Get
        Set(ByVal Value As InfoBase)
            _id = Value
        End Set
    End Property
    Private _type As InfoBase = New InfoBase("type", "type", "", "type")
    ''' <summary>
    ''' type
    ''' </summary>         
    Public Property type() As InfoBase
        Get
            Return _type
        End Get
        Set(ByVal Value As InfoBase)
            _type = Value
        End Set
    End Property
    Private _field As InfoBase = New InfoBase("field", "field", "", "field")
    ''' <summary>
    ''' field
    ''' </summary>         
    Public Property field() As InfoBase
        Get
            Return _field
        End Get
        Set(ByVal Value As InfoBase)
            _field = Value
        End Set
    End Property
    Private _value1 As InfoBase = New InfoBase("value1", "value1", "", "value1")
    ''' <summary>
    ''' value1
    ''' </summary>         
    Public Property value1() As InfoBase
        Get
            Return _value1
        End Get
        Set(ByVal Value As InfoBase)
            _value1 = Value
        End Set
    End Property
    Private _is_not As InfoBase = New InfoBase("is_not", "is_not", "N", "is_not")
    ''' <summary>
    ''' is_not
    ''' </summary>         
    Public Property is_not() As InfoBase
        Get
            Return _is_not
        End Get
        Set(ByVal Value As InfoBase)
            _is_not = Value
        End Set
    End Property
    Private _ms As InfoBase = New InfoBase("ms", "ms", "", "ms")
    ''' <summary>
    ''' ms
    ''' </summary>         
    Public Property ms() As InfoBase
        Get
            Return _ms
        End Get
        Set(ByVal Value As InfoBase)
            _ms = Value
        End Set
    End Property
    Private _defaultvalue As InfoBase = New InfoBase("defaultvalue", "defaultvalue", "", "defaultvalue")
    ''' <summary>
    ''' defaultvalue
    ''' </summary>         
    Public Property defaultvalue() As InfoBase
        Get
            Return _defaultvalue
        End Get
        Set(ByVal Value As InfoBase)
            _defaultvalue = Value
        End Set
    End Property
    Private _whouse As InfoBase = New InfoBase("whouse", "whouse", "", "whouse")
    ''' <summary>
    ''' whouse
    ''' </summary>         
    Public Property whouse() As InfoBase
        Get
            Return _whouse
        End Get
        Set(ByVal Value As InfoBase)
            _whouse = Value
        End Set
    End Property
    Private _chgdate As InfoBase = New InfoBase("chgdate", "chgdate", "2000-01-01", "chgdate")
    ''' <summary>
    ''' chgdate
    ''' </summary>         
    Public Property chgdate() As InfoBase
        Get
            Return _chgdate
        End Get
        Set(ByVal Value As InfoBase)
            _chgdate = Value
        End Set
    End Property
    Private _chgtime As InfoBase = New InfoBase("chgtime", "chgtime", "00:00:00", "chgtime")
    ''' <summary>
    ''' chgtime
    ''' </summary>         
    Public Property chgtime() As InfoBase
        Get
            Return _chgtime
        End Get
        Set(ByVal Value As InfoBase)
            _chgtime = Value
        End Set
    End Property
    Private _chgmode As InfoBase = New InfoBase("chgmode", "chgmode", "N", "chgmode")
    ''' <summary>
    ''' chgmode
    ''' </summary>         
    Public Property chgmode() As InfoBase
        Get
            Return _chgmode
        End Get
        Set(ByVal Value As InfoBase)
            _chgmode = Value
        End Set
    End Property
    Private _onlyid As InfoBase = New InfoBase("onlyid", "onlyid", "", "onlyid")
    ''' <summary>
    ''' onlyid
    ''' </summary>         
    Public Property onlyid() As InfoBase
        Get
            Return _onlyid
        End Get
        Set(ByVal Value As InfoBase)
            _onlyid = Value
        End Set
    End Property
    ''' <summary>
    ''' Chooses which part of a field getValueS returns; Value starts at 0 and the rest count up in
    ''' order.
    ''' </summary>
    Enum ValueOne
        Value = 0
        OldValue
        ValueType
        IsChanged
        FieldName
        Visible
        Descriptor
    End Enum

    ''' <summary>
    ''' Both events carry the field name and the new value; they are marked NonSerialized so clone
    ''' does not copy subscribers.
    ''' </summary>
    <NonSerialized()> Public Event ValueChanging(ByVal FieldName As String, ByVal value As Object)
    <NonSerialized()> Public Event ValueChanged(ByVal FieldName As String, ByVal value As Object)


    ''' <summary>
    ''' Finds every public property that holds an InfoBase and relays its change events through
    ''' VChanging and VChanged. Only the constructors call it, so an InfoBase assigned later through
    ''' a property setter is not subscribed, and neither is a copy made by clone, because
    ''' deserialization does not run New.
    ''' </summary>
    Private Sub AddEvent()
        Dim oInfoBase As InfoBase
        oInfoBase = Nothing
        For Each p As System.Reflection.PropertyInfo In Me.GetType.GetProperties
            oInfoBase = TryCast(p.GetValue(Me, Nothing), InfoBase)
            If Not (oInfoBase Is Nothing) Then
                AddHandler oInfoBase.ValueChanging, AddressOf VChanging
                AddHandler oInfoBase.ValueChanged, AddressOf VChanged
            End If
        Next
    End Sub
    Private Sub VChanging(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanging(FieldName, value)
    End Sub
    Private Sub VChanged(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanged(FieldName, value)
    End Sub
    Public Sub SetDateTime()
        ' Date and time come from one read of the clock and are formatted as text, "yyyy-MM-dd" and
        ' 24-hour "HH:mm:ss", the same text shape as the field defaults.
        Dim dNow As DateTime = DateTime.Now
        _chgdate.value = Format(dNow, "yyyy-MM-dd")
        _chgtime.value = Format(dNow, "HH:mm:ss")
        _chgdate.isChanged = False
        _chgtime.isChanged = False
    End Sub
    ''' <summary>
    ''' Joins the key field values from GetOnlyId in their listed order with no separator; for
    ''' example ywgroupid "G1", ywtype "Z", pid "7" and id "3" give onlyid "G1Z73". ToString is
    ''' called on each value, so every key field needs a value that is not Nothing.
    ''' </summary>
    Public Sub SetOnlyId()
        Dim sArrKey() As String = Split(GetOnlyId(), ",")
        Dim fName As String
        ' Reset first, because the loop appends with +=.
        _onlyid.value = ""
        For Each fName In sArrKey
            _onlyid.value += getValue(fName).ToString
        Next
    End Sub

    Public Sub New()
        MyBase.New()
        AddEvent()
    End Sub

    ''' <summary>
    ''' When dDate is True, SetDateTime runs before AddEvent, so changes made to chgdate and chgtime
    ''' at that point are not relayed through this object's events.
    ''' </summary>
    Public Sub New(ByVal dDate As Boolean)
        MyBase.New()
        If dDate Then SetDateTime()
        AddEvent()
    End Sub


    ''' <summary>
    ''' The name is padded with spaces on both sides so it can go straight into concatenated SQL, as
    ''' CheckString does.
    ''' </summary>
    Public Function TableName() As String
        Return " Vip_Lw_Lists "
    End Function

#Region "lonbinfunction"

    ''' <summary>
    ''' Makes a deep copy by running the whole object through a BinaryFormatter in memory and
    ''' reading it back. The Clone streaming context tells the formatter that the copy is made
    ''' inside the same process.
    ''' </summary>
    Public Function clone() As Vip_Lw_ListsInfo
        Dim ms As New System.IO.MemoryStream
        Dim bf As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter(Nothing, New System.Runtime.Serialization.StreamingContext(Runtime.Serialization.StreamingContextStates.Clone))
        bf.Serialize(ms, Me)
        ' Rewinds the stream to the start so that Deserialize reads what Serialize has just
        ' written.
        ms.Seek(0L, System.IO.SeekOrigin.Begin)
        clone = CType(bf.Deserialize(ms), Vip_Lw_ListsInfo)
        ms.Close()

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
    ''' Goes through the public properties and picks the first name that equals sName when both are
    ''' upper-cased, so "PID" and "pid" both find pid. It then returns the part of that InfoBase
    ''' chosen by GetValueOne. An unknown name falls through the loop and returns Nothing.
    ''' </summary>
    Public Function getValueS(ByVal sName As String, ByVal GetValueOne As ValueOne) As Object
        Dim nInfoBase As InfoBase
        For Each p As System.Reflection.PropertyInfo In Me.GetType.GetProperties
            If UCase(p.Name) = UCase(sName) Then
                nInfoBase = p.GetValue(Me, Nothing)
                Select Case GetValueOne
                    Case ValueOne.Value
                        Return nInfoBase.value
                    Case ValueOne.OldValue
                        Return nInfoBase.oldvalue
                    Case ValueOne.ValueType
                        Return nInfoBase.valueType
                    Case ValueOne.Descriptor
                        Return nInfoBase.Descriptor
                    Case ValueOne.FieldName
                        Return nInfoBase.fieldName
                    Case ValueOne.Visible
                        Return nInfoBase.visible
                    Case ValueOne.IsChanged
                        Return nInfoBase.isChanged
                End Select
            End If
        Next
        getValueS = Nothing
    End Function


    ''' <summary>
    ''' Stamps chgdate and chgtime, then rebuilds onlyid, so that both are current in the generated
    ''' INSERT. Either step can be switched off. This overload passes Nothing for sOnlyId.
    ''' </summary>
    Public Function InsertString(ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then SetDateTime()
        If dAutoOnlyid Then SetOnlyId()
        Return SharedTools.MakeDbInsert(Me, Nothing, sOnlyidList, sNoInsert)
    End Function
    Public Function InsertString(ByVal sOnlyId As String, ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then SetDateTime()
        If dAutoOnlyid Then SetOnlyId()
        Return SharedTools.MakeDbInsert(Me, sOnlyId, sOnlyidList, sNoInsert)
    End Function

    ''' <summary>
    ''' Does the same stamping as InsertString before SharedTools builds the UPDATE. This overload
    ''' passes the caller's update text and where clause on to it.
    ''' </summary>
    Public Function UpdateString(ByVal sUpdateString As String, ByVal sWhereFieldList As String, ByVal sNoUpDate As String, ByVal sWhere As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then SetDateTime()
        If dAutoOnlyid Then SetOnlyId()
        Return SharedTools.MakeDbUpdate(Me, sUpdateString, sWhereFieldList, sNoUpDate, sWhere)
    End Function
    ''' <summary>
    ''' Passes Nothing for both the update text and the where clause, leaving SharedTools to work
    ''' from sWhereFieldList.
    ''' </summary>
    Public Function UpdateString(ByVal sWhereFieldList As String, ByVal sNoUpDate As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then SetDateTime()
        If dAutoOnlyid Then SetOnlyId()
        Return SharedTools.MakeDbUpdate(Me, Nothing, sWhereFieldList, sNoUpDate, Nothing)
    End Function


    ''' <summary>
    ''' Adds " Where " only when sWhere is not empty and does not already contain WHERE in any case.
    ''' For example, "id=3" gives "Delete from Vip_Lw_Lists  Where id=3". Because this is a
    ''' substring test, any occurrence of WHERE in the text leaves it unchanged, and an empty sWhere
    ''' yields a DELETE with no condition.
    ''' </summary>
    Public Function DeleteString(ByVal sWhere) As String
        Dim getWhere As String
        If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
            getWhere = " Where " & sWhere
        Else
            getWhere = sWhere
        End If
        Return "Delete from Vip_Lw_Lists " & getWhere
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
    ''' A where text of Nothing means the condition comes from SharedTools.GetSelectWhere over
    ''' matching field and value lists. An empty string is not Nothing, so it produces a query with
    ''' no condition. Any exception is wrapped in an ApplicationException that keeps the original
    ''' message and the inner exception.
    ''' </summary>
    Private Function GetOne(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim getWhere As String = ""
        Try
            If sWhere Is Nothing Then
                getWhere = SharedTools.GetSelectWhere(sFieldList, sValueList)
            Else
                If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
                    getWhere = " Where " & sWhere
                Else
                    getWhere = sWhere
                End If
            End If

            GetOne = "Select Top 1 " & sSelect & " from Vip_Lw_Lists " & getWhere
        Catch ex As Exception
            Throw (New ApplicationException(ex.Message, ex))
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Builds the where clause the same way as GetOne, but with no Top 1, so all matching rows are
    ''' selected.
    ''' </summary>
    Private Function GetMore(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim getWhere As String = ""
        Try
            If sWhere Is Nothing Then
                getWhere = SharedTools.GetSelectWhere(sFieldList, sValueList)
            Else
                If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
                    getWhere = " Where " & sWhere
                Else
                    getWhere = sWhere
                End If
            End If

            GetMore = "Select  " & sSelect & " from Vip_Lw_Lists " & getWhere
        Catch ex As Exception
            Throw (New ApplicationException(ex.Message, ex))
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Fills this instance in place from a DataRow. Each column name is lower-cased to find the
    ''' matching property, since GetProperty compares names exactly and the property names are lower
    ''' case. Value and oldvalue are set to the same cell so the field starts unchanged. The method
    ''' returns Me when at least one column matched, and Nothing when none did.
    ''' </summary>
    Public Function Convert(ByVal dRow As DataRow) As Vip_Lw_ListsInfo
        If dRow Is Nothing Then Return Nothing
        Dim dCol As DataColumn
        Dim dFind As Boolean = False
        Dim nInfoBase As InfoBase
        Dim nPropertyInfo As System.Reflection.PropertyInfo
        For Each dCol In dRow.Table.Columns
            nPropertyInfo = Me.GetType.GetProperty(LCase(dCol.ColumnName))
            If Not nPropertyInfo Is Nothing Then
                nInfoBase = nPropertyInfo.GetValue(Me, Nothing)
                ' The cell is read by the InfoBase's fieldName, not by the column name, so the two
                ' must name the same column.
                nInfoBase.value = dRow(nInfoBase.fieldName)
                nInfoBase.oldvalue = dRow(nInfoBase.fieldName)
                nInfoBase.isChanged = False
                nInfoBase.visible = True
                dFind = True
            End If
        Next
        If dFind Then
            Return Me
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Does the same as the DataRow version, but each element is read late-bound through .name and
    ''' .value, which Option Strict Off allows. An element without those members fails at run time.
    ''' </summary>
    Public Function Convert(ByVal Reader As System.Collections.ArrayList) As Vip_Lw_ListsInfo
        If Reader Is Nothing Then Return Nothing
        Dim dFind As Boolean = False
        Dim nInfoBase As InfoBase
        For i As Integer = 0 To Reader.Count - 1
            Dim nPropertyInfo As System.Reflection.PropertyInfo = Me.GetType.GetProperty(LCase(Reader(i).name))
            If Not nPropertyInfo Is Nothing Then
                nInfoBase = nPropertyInfo.GetValue(Me, Nothing)
                nInfoBase.value = Reader(i).value
                nInfoBase.oldvalue = Reader(i).value
                nInfoBase.isChanged = False
                nInfoBase.visible = True
                dFind = True
            End If
        Next
        If dFind Then
            Return Me
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Copies the values of the given instance, not this one, into the row's matching columns
    ''' through SharedTools.ReturnValue. Columns with no matching property are left as they are, and
    ''' a row of Nothing does nothing.
    ''' </summary>
    Public Sub Convert(ByVal _Vip_Lw_ListsInfo As Vip_Lw_ListsInfo, ByRef dRow As DataRow)
        If dRow Is Nothing Then Exit Sub
        Dim dCol As DataColumn
        Dim dFind As Boolean = False
        Dim nInfoBase As InfoBase
        Dim nPropertyInfo As System.Reflection.PropertyInfo
        For Each dCol In dRow.Table.Columns
            nPropertyInfo = _Vip_Lw_ListsInfo.GetType().GetProperty(LCase(dCol.ColumnName))
            If Not nPropertyInfo Is Nothing Then
                nInfoBase = nPropertyInfo.GetValue(_Vip_Lw_ListsInfo, Nothing)
                dRow(nInfoBase.fieldName) = SharedTools.ReturnValue(nInfoBase.value)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Sets only value, on the first property whose name matches sName regardless of case. An
    ''' unknown name is ignored without error.
    ''' </summary>
    Public Sub SetValue(ByVal sName As String, ByVal value As Object)

        Dim nInfoBase As InfoBase
        For Each p As System.Reflection.PropertyInfo In Me.GetType.GetProperties
            If UCase(p.Name) = UCase(sName) Then
                nInfoBase = p.GetValue(Me, Nothing)
                nInfoBase.value = value
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Makes the current values the new baseline by copying value into oldvalue for every public
    ''' property. This relies on every public property being an InfoBase, because GetValue is not
    ''' checked here.
    ''' </summary>
    Public Sub AcceptChanges()
        Dim nInfoBase As InfoBase
        For Each p As System.Reflection.PropertyInfo In Me.GetType.GetProperties
            nInfoBase = p.GetValue(Me, Nothing)
            nInfoBase.oldvalue = nInfoBase.value
        Next
    End Sub

    Public Function GetOnlyidAnd() As String
        Return SharedTools.MakeOnlyidString(Me, GetOnlyId())
    End Function

    ''' <summary>
    ''' Does not look at this instance. It returns True when the table exists and has at least one
    ''' row.
    ''' </summary>
    Public Function iFExistInTab(ByVal oTab As System.Data.DataTable) As Boolean
        Dim dFind As Boolean = False
        If oTab Is Nothing Then Return dFind
        If oTab.Rows.Count <= 0 Then Return dFind
        Return True
    End Function

    ''' <summary>
    ''' Builds an existence check such as "Select Top 1 'Y' from  Vip_Lw_Lists  Where " followed by
    ''' the key condition that SharedTools makes from the GetOnlyId fields.
    ''' </summary>
    Public Function CheckString() As String
        Return "Select Top 1 'Y' from  " & Me.TableName() & " Where " & GetOnlyidAnd()
    End Function

    Public Function CheckHaveRun() As String
        ' Two string arguments bind to the (sWhereFieldList, sNoUpDate) overload, so the
        ' key field list is passed as the where-field list.
        Return UpdateString(GetOnlyId(), "")
    End Function
    ''' <summary>
    ''' Two string arguments bind to the (sOnlyidList, sNoInsert) overload, so the key field list
    ''' becomes the onlyid list and no field is excluded from the insert.
    ''' </summary>
    Public Function CheckNoHaveRun() As String
        Return InsertString(GetOnlyId(), "")
    End Function

    ''' <summary>
    ''' Accepts any object. Its InfoBase properties are matched to this instance by their name
    ''' member through SetValue, other properties are skipped, and names that are not found here are
    ''' ignored.
    ''' </summary>
    Public Sub CopyValuesToMe(ByVal oInfo As Object)
        If oInfo Is Nothing Then Exit Sub
        Dim nInfoBase As InfoBase
        For Each p As System.Reflection.PropertyInfo In oInfo.GetType.GetProperties
            nInfoBase = TryCast(p.GetValue(oInfo, Nothing), InfoBase)
            If Not (nInfoBase Is Nothing) Then SetValue(nInfoBase.name, nInfoBase.value)
        Next
    End Sub

    ''' <summary>
    ''' The order of this list sets the order in which SetOnlyId joins the key values, so changing
    ''' the order changes every onlyid that is built from it.
    ''' </summary>
    Public Function GetOnlyId() As String
        Return "ywgroupid,ywtype,pid,id"
    End Function
#End Region
End Class
