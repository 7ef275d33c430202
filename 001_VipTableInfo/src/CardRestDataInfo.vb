Imports System
Imports System.Data
Imports system.IO
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Data.SqlClient

''' <summary>
''' Holds one CardRestData record as a set of InfoBase field objects and builds SQL text for that
''' table. Each field object exposes a current and old value, a type, a field name, visibility and a
''' change flag. Callers fill the record from a DataRow or a name/value list through Convert, or by
''' name through SetValue and CopyValuesToMe, and read members back through getValueS and its
''' wrappers, all of which find a field by scanning the public properties with reflection. By
''' default the Insert and Update builders first restamp chgdate/chgtime and rebuild onlyid from the
''' key fields named by GetOnlyId, then pass the record to shared builders. Change events from each
''' field are forwarded to this object's own events once AddEvent has wired them during
''' construction.
''' </summary>
<Serializable()> _
    Public Class CardRestDataInfo

    ''' <summary>
    ''' Chooses which InfoBase member getValueS returns for a named field; the wrapper functions
    ''' below each pass one of these.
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

    Private _id As InfoBase


    Public Property id() As InfoBase
        Get
            Return _id
        End Get
        Set(ByVal Value As InfoBase)
            _id = Value
        End Set
    End Property


    Private _unit As InfoBase


    Public Property unit() As InfoBase
        Get
            Return _unit
        End Get
        Set(ByVal Value As InfoBase)
            _unit = Value
        End Set
    End Property


    Private _job As InfoBase


    Public Property job() As InfoBase
        Get
            Return _job
        End Get
        Set(ByVal Value As InfoBase)
            _job = Value
        End Set
    End Property


    Private _jobzc As InfoBase


    Public Property jobzc() As InfoBase
        Get
            Return _jobzc
        End Get
        Set(ByVal Value As InfoBase)
            _jobzc = Value
        End Set
    End Property


    Private _focal As InfoBase


    Public Property focal() As InfoBase
        Get
            Return _focal
        End Get
        Set(ByVal Value As InfoBase)
            _focal = Value
        End Set
    End Property


    Private _jsr As InfoBase


    Public Property jsr() As InfoBase
        Get
            Return _jsr
        End Get
        Set(ByVal Value As InfoBase)
            _jsr = Value
        End Set
    End Property


    Private _zjid As InfoBase


    Public Property zjid() As InfoBase
        Get
            Return _zjid
        End Get
        Set(ByVal Value As InfoBase)
            _zjid = Value
        End Set
    End Property


    Private _zjstyle As InfoBase


    Public Property zjstyle() As InfoBase
        Get
            Return _zjstyle
        End Get
        Set(ByVal Value As InfoBase)
            _zjstyle = Value
        End Set
    End Property


    Private _onlyid As InfoBase


    Public Property onlyid() As InfoBase
        Get
            Return _onlyid
        End Get
        Set(ByVal Value As InfoBase)
            _onlyid = Value
        End Set
    End Property


    Private _chgdate As InfoBase


    Public Property chgdate() As InfoBase
        Get
            Return _chgdate
        End Get
        Set(ByVal Value As InfoBase)
            _chgdate = Value
        End Set
    End Property


    Private _chgtime As InfoBase


    Public Property chgtime() As InfoBase
        Get
            Return _chgtime
        End Get
        Set(ByVal Value As InfoBase)
            _chgtime = Value
        End Set
    End Property


    Private _chgmode As InfoBase


    Public Property chgmode() As InfoBase
        Get
            Return _chgmode
        End Get
        Set(ByVal Value As InfoBase)
            _chgmode = Value
        End Set
    End Property

    ''' <summary>
    ''' Both events carry the field name and value exactly as the individual InfoBase raised them,
    ''' so one subscriber here sees changes to every field.
    ''' </summary>
    Public Delegate Sub ValueChangingEventHandler(ByVal FieldName As String, ByVal value As Object)
    Public Delegate Sub ValueChangedEventHandler(ByVal FieldName As String, ByVal value As Object)

    ''' <summary>
    ''' Marked NonSerialized so that subscribers are not written out by clone or any other binary
    ''' serialization.
    ''' </summary>
    <NonSerialized()> _
    Public Event ValueChanging As ValueChangingEventHandler
    <NonSerialized()> _
    Public Event ValueChanged As ValueChangedEventHandler

    ''' <summary>
    ''' Reads every public property and subscribes to the events of each one that is an InfoBase. It
    ''' must run after all backing fields are created, because a property still holding Nothing
    ''' fails the TryCast and gets no handler.
    ''' </summary>
    Private Sub AddEvent()
        Dim One As InfoBase = Nothing
        For Each pInfo As Reflection.PropertyInfo In Me.GetType.GetProperties
            One = TryCast(pInfo.GetValue(Me, Nothing), InfoBase)
            If Not One Is Nothing Then
                AddHandler One.ValueChanging, AddressOf VChanging
                AddHandler One.ValueChanged, AddressOf VChanged
            End If
        Next
    End Sub

    ''' <summary>
    ''' Forwarding handler shared by all fields; it relays the field name, which tells subscribers
    ''' which field is changing.
    ''' </summary>
    Private Sub VChanging(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanging(FieldName, value)
    End Sub

    Private Sub VChanged(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanged(FieldName, value)
    End Sub


    Public Sub New()

        ' Every field starts with an empty default except chgdate and chgtime, so a fresh record
        ' already has well-formed date and time text.
        _id = New InfoBase("id", "id", "", "id")
        _unit = New InfoBase("unit", "unit", "", "所在单位")
        _job = New InfoBase("job", "job", "", "职位")
        _jobzc = New InfoBase("jobzc", "jobzc", "", "职称")
        _focal = New InfoBase("focal", "focal", "", "focal")
        _jsr = New InfoBase("jsr", "jsr", "", "介绍人")
        _zjid = New InfoBase("zjid", "zjid", "", "证件ID")
        _zjstyle = New InfoBase("zjstyle", "zjstyle", "", "证件类别")
        _onlyid = New InfoBase("onlyid", "onlyid", "", "onlyid")
        _chgdate = New InfoBase("chgdate", "chgdate", "2000-01-01", "chgdate")
        _chgtime = New InfoBase("chgtime", "chgtime", "00:00:00", "chgtime")
        _chgmode = New InfoBase("chgmode", "chgmode", "", "chgmode")

        ' Runs last so that all twelve field objects exist when their events are hooked.
        AddEvent()
    End Sub

    ''' <summary>
    ''' Same setup as New(), but when dDate is True the change stamps are set to the current time
    ''' before the events are wired, so the stamping raises no forwarded events.
    ''' </summary>
    Public Sub New(ByVal dDate As Boolean)
        _id = New InfoBase("id", "id", "", "id")
        _unit = New InfoBase("unit", "unit", "", "所在单位")
        _job = New InfoBase("job", "job", "", "职位")
        _jobzc = New InfoBase("jobzc", "jobzc", "", "职称")
        _focal = New InfoBase("focal", "focal", "", "focal")
        _jsr = New InfoBase("jsr", "jsr", "", "介绍人")
        _zjid = New InfoBase("zjid", "zjid", "", "证件ID")
        _zjstyle = New InfoBase("zjstyle", "zjstyle", "", "证件类别")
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
    ''' Stamps chgdate and chgtime from a single DateTime.Now read, so the two always agree. For
    ''' example, 2:05:09 PM gives chgtime "14:05:09" because HH is 24-hour.
    ''' </summary>
    Public Sub SetDateTime()
        Dim dNow As DateTime = DateTime.Now
        _chgdate.value = Format(dNow, "yyyy-MM-dd")
        _chgtime.value = Format(dNow, "HH:mm:ss")
        ' Clears the change flags after assignment, which leaves the automatic stamps marked as
        ' unchanged.
        _chgdate.isChanged = False
        _chgtime.isChanged = False
    End Sub

    ''' <summary>
    ''' Rebuilds onlyid by splitting GetOnlyId on commas and concatenating each named field's
    ''' current value with no separator. With the list "id" and id = "A1", onlyid becomes "A1". A
    ''' list "id,unit" with unit = "U2" would give "A1U2".
    ''' </summary>
    Public Sub SetOnlyId()
        Dim Onlyid As String = GetOnlyId()
        Dim sList() As String = Onlyid.Split(",")
        Dim One As String
        ' Reset first because the loop appends, so repeated calls do not accumulate old keys.
        _onlyid.value = ""
        For Each One In sList
            _onlyid.value += getValue(One).ToString()
        Next
    End Sub

    ''' <summary>
    ''' Padded with spaces so it can be concatenated straight into SQL text, as CheckString does.
    ''' </summary>
    Public Function TableName() As String
        Return " CardRestData "
    End Function

    ''' <summary>
    ''' Deep copy through a binary serialize/deserialize round trip, so the copy gets its own
    ''' InfoBase objects. BinaryFormatter does not run New on the copy, so AddEvent is not run for
    ''' it, and event subscribers are not carried over.
    ''' </summary>
    Public Function clone() As CardRestDataInfo
        Dim ms As New MemoryStream()
        Dim sc As New StreamingContext(StreamingContextStates.Clone)
        Dim bf As New BinaryFormatter(Nothing, sc)
        bf.Serialize(ms, Me)
        ms.Seek(0, SeekOrigin.Begin)
        clone = CType(bf.Deserialize(ms), CardRestDataInfo)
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
    ''' Matches sName against property names case-insensitively, so "UNIT" finds unit, and returns
    ''' the requested member of the first match. An unknown name returns Nothing.
    ''' </summary>
    Public Function getValueS(ByVal sName As String, ByVal GetValueOne As ValueOne) As Object

        Dim One As InfoBase
        For Each pInfo As Reflection.PropertyInfo In Me.GetType.GetProperties
            If UCase(pInfo.Name) = UCase(sName) Then
                One = pInfo.GetValue(Me, Nothing)
                Select Case GetValueOne
                    Case ValueOne.Value
                        Return One.value
                    Case ValueOne.OldValue
                        Return One.oldvalue
                    Case ValueOne.ValueType
                        Return One.valueType
                    Case ValueOne.Descriptor
                        Return One.Descriptor
                    Case ValueOne.FieldName
                        Return One.fieldName
                    Case ValueOne.Visible
                        Return One.visible
                    Case ValueOne.IsChanged
                        Return One.isChanged

                End Select
            End If
        Next
        Return Nothing
    End Function

#Region "------- CreateSql ----"

    ''' <summary>
    ''' 产生Insert的Sql语句
    ''' </summary>
    ''' <param name="sOnlyidList">唯一值字段列表, 用逗号分隔</param>
    Public Function InsertString(ByVal sOnlyidList As String, ByVal sNoInsert As String, _
    Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        ' Stamping and key rebuilding happen before MakeDbInsert reads the record, so the SQL
        ' carries the fresh values. Pass False to keep values loaded from the database.
        If dAutoChgDate Then
            SetDateTime()
        End If
        If dAutoOnlyid Then
            SetOnlyId()
        End If

        Return MakeDbInsert(Me, Nothing, sOnlyidList, sNoInsert)
    End Function

    ''' <summary>
    ''' 产生Insert的Sql语句
    ''' </summary>
    ''' <param name="sOnlyidList">唯一值字段列表, 用逗号分隔</param>
    ''' <param name="sNoInsert">不产生Insert字段列表, 用逗号分隔</param>
    ''' <param name="sOnlyId">唯一主键id</param>
    Public Function InsertString(ByVal sOnlyId As String, ByVal sOnlyidList As String, ByVal sNoInsert As String, _
    Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then
            SetDateTime()
        End If
        If dAutoOnlyid Then
            SetOnlyId()
        End If

        ' Unlike the other overload, this passes the caller's sOnlyId through to MakeDbInsert
        ' instead of Nothing.
        Return MakeDbInsert(Me, sOnlyId, sOnlyidList, sNoInsert)
    End Function


    ''' <summary>
    ''' 产生Update的Sql语句
    ''' </summary>
    ''' <param name="sWhereFieldList">Where字段列表, 用逗号分隔</param>
    ''' <param name="sNoUpDate">不产生Update字段列表, 用逗号分隔</param>
    Public Function UpdateString(ByVal sWhereFieldList As String, ByVal sNoUpDate As String, _
    Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then
            SetDateTime()
        End If
        If dAutoOnlyid Then
            SetOnlyId()
        End If
        ' Passing Nothing for the update text and the where text leaves MakeDbUpdate to build both
        ' from the field lists.
        Return MakeDbUpdate(Me, Nothing, sWhereFieldList, sNoUpDate, Nothing)
    End Function

    ''' <summary>
    ''' 产生Update的Sql语句
    ''' </summary>
    ''' <param name="sUpdateString">要更新的串, 不要where</param>
    ''' <param name="sWhereFieldList">Where字段列表, 用逗号分隔</param>
    ''' <param name="sNoUpDate">不产生Update字段列表, 用逗号分隔</param>
    Public Function UpdateString(ByVal sUpdateString As String, ByVal sWhereFieldList As String, ByVal sNoUpDate As String, ByVal sWhere As String, _
    Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then
            SetDateTime()
        End If
        If dAutoOnlyid Then
            SetOnlyId()
        End If
        ' Here the caller's own update text and where text go to MakeDbUpdate alongside the field
        ' lists.
        Return MakeDbUpdate(Me, sUpdateString, sWhereFieldList, sNoUpDate, sWhere)
    End Function

    ''' <summary>
    ''' " Where " is added only when the text is non-empty and contains no "WHERE" in any case. For
    ''' "id='5'" the result is "Delete from CardRestData  Where id='5'". Text such as "where id=1"
    ''' is used as given, and an empty string yields a delete with no condition.
    ''' </summary>
    Public Function DeleteString(ByVal sWhere As Object) As String
        Dim sWhereString As String
        If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
            sWhereString = " Where " + sWhere
        Else
            sWhereString = sWhere
        End If
        Return "Delete from CardRestData " & sWhereString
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
    ''' A where value of Nothing, not an empty string, selects the field/value-list path through
    ''' GetSelectWhere. Any failure is rethrown as ApplicationException with the original as its
    ''' inner exception.
    ''' </summary>
    Private Function GetOne(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim sSql As String
        Dim sWhereString As String = ""

        Try
            If sWhere Is Nothing Then
                sWhereString = GetSelectWhere(sFieldList, sValueList)
            Else
                If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
                    sWhereString = " Where " & sWhere
                Else
                    sWhereString = sWhere
                End If
            End If

        ' For sSelect "*" and sWhere "id=1" the result is "Select Top 1 * from CardRestData  Where
        ' id=1".
        sSql = "Select Top 1 " & sSelect & " from CardRestData " & sWhereString
        Return sSql
        Catch ex As Exception
            Throw New ApplicationException(ex.Message, ex)
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Same where handling as GetOne, but with no Top clause, so every matching row is selected.
    ''' </summary>
    Private Function GetMore(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim sSql As String
        Dim sWhereString As String = ""

        Try
            If sWhere Is Nothing Then
                sWhereString = GetSelectWhere(sFieldList, sValueList)
            Else
                If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
                    sWhereString = " Where " & sWhere
                Else
                    sWhereString = sWhere
                End If
            End If

            sSql = "Select  " & sSelect & " from CardRestData " & sWhereString
            Return sSql
        Catch ex As Exception
            Throw New ApplicationException(ex.Message, ex)
        Finally

        End Try

    End Function

#End Region

#Region "-- Convert --"
    ''' <summary>
    ''' Fills this instance in place and returns Me. Each column name is lower-cased to find a
    ''' property, which matches because all property names are lower-case. The value is then read
    ''' from the row by the field's fieldName. Nothing is returned when the row is Nothing or no
    ''' column matched.
    ''' </summary>
    Public Function Convert(ByVal dRow As DataRow) As CardRestDataInfo
        Dim dCanConvert As Boolean
        If dRow Is Nothing Then
            Return Nothing
        Else
            dCanConvert = False
            Dim col As DataColumn
            For Each col In dRow.Table.Columns
                Dim pInfo As Reflection.PropertyInfo = Me.GetType.GetProperty(LCase(col.ColumnName))
                If Not pInfo Is Nothing Then
                    Dim One As InfoBase = pInfo.GetValue(Me, Nothing)
                    One.value = dRow(One.fieldName)
                    ' Setting oldvalue to the loaded value and clearing isChanged makes the loaded
                    ' state the baseline for later change tracking.
                    One.oldvalue = dRow(One.fieldName)
                    One.isChanged = False
                    One.visible = True
                    dCanConvert = True
                End If
            Next
            If dCanConvert Then
                Return Me
            Else
                Return Nothing
            End If
        End If
    End Function

    ''' <summary>
    ''' Each list item is accessed late-bound through name and value members, so items must expose
    ''' both. Matching and the return rule are the same as in the DataRow overload.
    ''' </summary>
    Public Function Convert(ByVal Reader As ArrayList) As CardRestDataInfo
        Dim dCanConvert As Boolean
        If Reader Is Nothing Then
            Return Nothing
        Else
            dCanConvert = False
            Dim i As Integer

            For i = 0 To Reader.Count - 1
                Dim pInfo As Reflection.PropertyInfo = Me.GetType.GetProperty(LCase(Reader.Item(i).name))
                If Not pInfo Is Nothing Then
                    Dim One As InfoBase = pInfo.GetValue(Me, Nothing)
                    One.value = Reader.Item(i).value
                    One.oldvalue = Reader.Item(i).value
                    One.isChanged = False
                    One.visible = True
                    dCanConvert = True
                End If
            Next

            If dCanConvert Then
                Return Me
            Else
                Return Nothing
            End If
        End If
    End Function

    ''' <summary>
    ''' Copies the fields of the given record, not Me, into columns of dRow whose lower-cased names
    ''' match a property, passing each value through ReturnValue. A Nothing row is ignored.
    ''' </summary>
    Public Sub Convert(ByVal _CardRestDataInfo As CardRestDataInfo, ByRef dRow As DataRow)
        If dRow Is Nothing Then
        Else
            Dim dCanConvert As Boolean = False
            Dim col As DataColumn
            For Each col In dRow.Table.Columns
                Dim pInfo As Reflection.PropertyInfo = _CardRestDataInfo.GetType.GetProperty(LCase(col.ColumnName))
                If Not pInfo Is Nothing Then
                    Dim One As InfoBase = pInfo.GetValue(_CardRestDataInfo, Nothing)
                    dRow(One.fieldName) = ReturnValue(One.value)
                End If
            Next
        End If
    End Sub

#End Region


#Region "--- setValue ---"

    ''' <summary>
    ''' Sets only the first property whose name matches case-insensitively. Unknown names are
    ''' ignored without error.
    ''' </summary>
    Public Sub SetValue(ByVal sName As String, ByVal value As Object)
        For Each pInfo As Reflection.PropertyInfo In Me.GetType.GetProperties
            If UCase(pInfo.Name) = UCase(sName) Then
                Dim One As InfoBase = pInfo.GetValue(Me, Nothing)
                One.value = value
                Exit Sub
            End If
        Next
    End Sub

#End Region


    ''' <summary>
    ''' Makes current values the new baseline by copying value into oldvalue for every public
    ''' property, so it relies on every public property being an InfoBase. isChanged is left as it
    ''' is.
    ''' </summary>
    Public Sub AcceptChanges()
        For Each pInfo As Reflection.PropertyInfo In Me.GetType.GetProperties
            Dim One As InfoBase = pInfo.GetValue(Me, Nothing)
            One.oldvalue = One.value
        Next
    End Sub

    Public Function GetOnlyidAnd() As String
        Return MakeOnlyidString(Me, GetOnlyId())
    End Function

    ''' <summary>
    ''' Returns True only when the table exists and has at least one row. This record's values are
    ''' not compared with the rows.
    ''' </summary>
    Public Function iFExistInTab(ByVal oTab As DataTable) As Boolean
        Dim dExist As Boolean = False
        If oTab Is Nothing Then
            Return dExist
        Else
            If oTab.Rows.Count <= 0 Then
                Return dExist
            Else
                Return True
            End If
        End If
    End Function

    Public Function CheckString() As String
        ' Yields "Select Top 1 'Y' from   CardRestData  Where " followed by the key condition that
        ' MakeOnlyidString builds from the GetOnlyId fields.
        Return "Select Top 1 'Y' from  " & TableName() & " Where " & GetOnlyidAnd()
    End Function

    Public Function CheckHaveRun() As String
        ' With two strings and two Booleans this resolves to the first UpdateString overload,
        ' using "id" as the where-field list and excluding nothing.
        Return UpdateString(GetOnlyId(), "", True, True)
    End Function

    Public Function CheckNoHaveRun() As String
        ' Resolves to the first InsertString overload, with "id" as the unique-field list and
        ' nothing excluded.
        Return InsertString(GetOnlyId(), "", True, True)
    End Function


#Region "--- CopyValues ---"
    ''' <summary>
    ''' Accepts any object and copies the value of each InfoBase property it exposes. The target is
    ''' found by the InfoBase's name rather than the source property name, and through SetValue, so
    ''' names with no match here are dropped.
    ''' </summary>
    Public Sub CopyValuesToMe(ByVal oInfo As Object)
        If oInfo Is Nothing Then
            Exit Sub
        Else
            For Each pInfo As Reflection.PropertyInfo In oInfo.GetType.GetProperties
                Dim One As InfoBase = TryCast(pInfo.GetValue(oInfo, Nothing), InfoBase)
                If Not One Is Nothing Then
                    SetValue(One.name, One.value)
                End If
            Next
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Comma-separated list of key field names, read by SetOnlyId, GetOnlyidAnd, CheckHaveRun and
    ''' CheckNoHaveRun. Changing it changes the key for all four.
    ''' </summary>
    Public Function GetOnlyId() As String
        Return "id"
    End Function

End Class
