' Holds one row of the yw_jfsj table as eleven InfoBase-wrapped fields and builds the SQL text
' that inserts, updates, deletes, selects or checks for that row. Each constructor creates every
' InfoBase with its field name, default and description, then calls AddEvent so that changes on
' any field come back out as this class's ValueChanging and ValueChanged events. Access by name
' (getValueS, SetValue, the Convert methods) goes through reflection over the public properties,
' so those properties are expected to hold InfoBase values. Before insert or update text is built,
' SetDateTime stamps chgdate and chgtime and SetOnlyId rebuilds onlyid from id, cid and indexid;
' SharedTools then turns the object into the statement. The Convert methods load from a DataRow or
' a name/value list, resetting oldvalue and isChanged, or write values back into a DataRow.
Imports System.Data.SqlClient
Imports System.Reflection

<Serializable()> _
Public Class yw_jfsjInfo
    ''' <summary>
    ''' Walks the public properties and subscribes to each one that holds an InfoBase; TryCast skips
    ''' any property of another type. It must run after the fields are assigned, because an
    ''' unassigned field reads as Nothing and would get no handler.
    ''' </summary>
    Private Sub AddEvent()
        Dim vInfo As InfoBase = Nothing
        Dim pi As System.Reflection.PropertyInfo

        For Each pi In Me.GetType.GetProperties()
            vInfo = TryCast(pi.GetValue(Me, Nothing), InfoBase)
            If vInfo IsNot Nothing Then
                AddHandler vInfo.ValueChanging, AddressOf VChanging
                AddHandler vInfo.ValueChanged, AddressOf VChanged
            End If
        Next
    End Sub
    ''' <summary>
    ''' Forwards a field-level change to the class-level event, so a listener can watch one object
    ''' instead of all eleven fields.
    ''' </summary>
    Private Sub VChanging(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanging(FieldName, value)
    End Sub
    Private Sub VChanged(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanged(FieldName, value)
    End Sub
    ''' <summary>
    ''' Marked NonSerialized, so the copy made by clone carries none of this object's subscribers.
    ''' Deserialization does not run New, so AddEvent is not called on the copy either.
    ''' </summary>
    <NonSerialized()> Public Event ValueChanging(ByVal FieldName As String, ByVal value As Object)
    <NonSerialized()> Public Event ValueChanged(ByVal FieldName As String, ByVal value As Object)

    ''' <summary>
    ''' Each backing field receives its InfoBase in the constructor. AddEvent runs only there, so an
    ''' InfoBase assigned later through a setter is not wired to this class's events, while the
    ''' replaced one keeps its handlers.
    ''' </summary>
    Private _id As InfoBase
    Public Property id() As InfoBase
        Get
            Return _id
        End Get
        Set(ByVal value As InfoBase)
            _id = value
        End Set
    End Property
    Private _pid As InfoBase
    Public Property pid() As InfoBase
        Get
            Return _pid
        End Get
        Set(ByVal value As InfoBase)
            _pid = value
        End Set
    End Property
    Private _cid As InfoBase
    Public Property cid() As InfoBase
        Get
            Return _cid
        End Get
        Set(ByVal value As InfoBase)
            _cid = value
        End Set
    End Property
    Private _indexid As InfoBase
    Public Property indexid() As InfoBase
        Get
            Return _indexid
        End Get
        Set(ByVal value As InfoBase)
            _indexid = value
        End Set
    End Property
    Private _state As InfoBase
    Public Property state() As InfoBase
        Get
            Return _state
        End Get
        Set(ByVal value As InfoBase)
            _state = value
        End Set
    End Property
    Private _jfze As InfoBase
    Public Property jfze() As InfoBase
        Get
            Return _jfze
        End Get
        Set(ByVal value As InfoBase)
            _jfze = value
        End Set
    End Property
    Private _ywbz As InfoBase
    Public Property ywbz() As InfoBase
        Get
            Return _ywbz
        End Get
        Set(ByVal value As InfoBase)
            _ywbz = value
        End Set
    End Property
    Private _onlyid As InfoBase
    Public Property onlyid() As InfoBase
        Get
            Return _onlyid
        End Get
        Set(ByVal value As InfoBase)
            _onlyid = value
        End Set
    End Property
    Private _chgdate As InfoBase
    Public Property chgdate() As InfoBase
        Get
            Return _chgdate
        End Get
        Set(ByVal value As InfoBase)
            _chgdate = value
        End Set
    End Property
    Private _chgtime As InfoBase
    Public Property chgtime() As InfoBase
        Get
            Return _chgtime
        End Get
        Set(ByVal value As InfoBase)
            _chgtime = value
        End Set
    End Property
    Private _chgmode As InfoBase
    Public Property chgmode() As InfoBase
        Get
            Return _chgmode
        End Get
        Set(ByVal value As InfoBase)
            _chgmode = value
        End Set
    End Property

    ''' <summary>
    ''' The date and time stamp come from one read of the clock.
    ''' </summary>
    Public Sub SetDateTime()
        Dim dNow As DateTime = DateTime.Now
        ' Formats give a zero-padded year-month-day date and a 24-hour time with seconds, matching
        ' the shape of the constructor defaults "2000-01-01" and "00:00:00".
        _chgdate.value = Format(dNow, "yyyy-MM-dd")
        _chgtime.value = Format(dNow, "HH:mm:ss")

        ' 去除更新的状态
        _chgdate.isChanged = False
        ' Whatever the value setter did to isChanged, the two stamps are then reported as
        ' unchanged by getValueIsChanged.
        _chgtime.isChanged = False

    End Sub
    Public Sub SetOnlyId()
        ' The key list "id,cid,indexid" splits into three names, and their values are joined with
        ' no separator in that order. For example, id "A1", cid "C2" and indexid 3 give onlyid
        ' "A1C23".
        Dim sOnlyId() As String = GetOnlyId.Split(",")
        Dim sValue As String
        ' Cleared first because the loop appends with +=; without this, a second call would extend
        ' the previous key.
        _onlyid.value = ""

        For Each sValue In sOnlyId
            _onlyid.value += getValue(sValue).ToString()
        Next

    End Sub
    ''' <summary>
    ''' Leaves chgdate and chgtime at their fixed defaults; use New(True) to stamp the current clock
    ''' at creation.
    ''' </summary>
    Public Sub New()
        '  初始化所有字段
        _id = New InfoBase("id", "id", "", "自身的ID")
        _pid = New InfoBase("pid", "pid", "", "父级ID")
        _cid = New InfoBase("cid", "cid", "", "子级ID")
        _indexid = New InfoBase("indexid", "indexid", 0, "顺序ID")
        _state = New InfoBase("state", "state", "", "本业务状态[Y/N]")
        _jfze = New InfoBase("jfze", "jfze", 0, "升级所需的积分额")
        _ywbz = New InfoBase("ywbz", "ywbz", "", "所升级的到的会员类型标识(业务")
        _onlyid = New InfoBase("onlyid", "onlyid", "", "唯一值")
        _chgdate = New InfoBase("chgdate", "chgdate", "2000-01-01", "更新日期")
        _chgtime = New InfoBase("chgtime", "chgtime", "00:00:00", "更新时间")
        _chgmode = New InfoBase("chgmode", "chgmode", "N", "更新模式(N=New,C=Chg)")

        AddEvent()
    End Sub
    Public Sub New(ByVal dDate As Boolean)
        '  初始化所有字段
        _id = New InfoBase("id", "id", "", "自身的ID")
        _pid = New InfoBase("pid", "pid", "", "父级ID")
        _cid = New InfoBase("cid", "cid", "", "子级ID")
        _indexid = New InfoBase("indexid", "indexid", 0, "顺序ID")
        _state = New InfoBase("state", "state", "", "本业务状态[Y/N]")
        _jfze = New InfoBase("jfze", "jfze", 0, "升级所需的积分额")
        _ywbz = New InfoBase("ywbz", "ywbz", "", "所升级的到的会员类型标识(业务")
        _onlyid = New InfoBase("onlyid", "onlyid", "", "唯一值")
        _chgdate = New InfoBase("chgdate", "chgdate", "2000-01-01", "更新日期")
        _chgtime = New InfoBase("chgtime", "chgtime", "00:00:00", "更新时间")
        _chgmode = New InfoBase("chgmode", "chgmode", "N", "更新模式(N=New,C=Chg)")

        ' The stamp is taken before AddEvent runs, so setting the two fields here raises no
        ' class-level events.
        If dDate Then
            SetDateTime()
        End If

        AddEvent()
    End Sub

    Public Function TableName() As String
        ' Padded with spaces on both sides so callers can concatenate it straight into SQL text,
        ' as CheckString does.
        Return " yw_jfsj "
    End Function
    ''' <summary>
    ''' Deep copy through a BinaryFormatter round trip in memory. Every InfoBase in the copy is a
    ''' new object, so changing the clone does not touch this instance.
    ''' </summary>
    Public Function clone() As yw_jfsjInfo

        Dim ms As New System.IO.MemoryStream

        Dim objStreamingContext As New System.Runtime.Serialization.StreamingContext(System.Runtime.Serialization.StreamingContextStates.Clone)
        Dim objBinaryFormatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter(Nothing, objStreamingContext)

        objBinaryFormatter.Serialize(ms, Me)
        ms.Seek(0, IO.SeekOrigin.Begin)

        Dim newobj As yw_jfsjInfo = CType(objBinaryFormatter.Deserialize(ms), yw_jfsjInfo)
        ms.Close()

        Return newobj
    End Function
    ''' <summary>
    ''' Selects which InfoBase member getValueS returns for a named field.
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
    ''' Compares names case-insensitively by upper-casing both sides and returns from the first
    ''' matching property. For example, getValue("JFZE") finds jfze and returns its value. A name
    ''' that matches no property falls through to Nothing rather than raising an error.
    ''' </summary>
    Public Function getValueS(ByVal sName As String, ByVal GetValueOne As ValueOne) As Object
        Dim pi As System.Reflection.PropertyInfo
        Dim tInfo As InfoBase

        For Each pi In Me.GetType.GetProperties()
            If UCase(pi.Name) = UCase(sName) Then
                tInfo = DirectCast(pi.GetValue(Me, Nothing), InfoBase)

                Select Case GetValueOne
                    Case ValueOne.Value
                        Return tInfo.value
                    Case ValueOne.OldValue
                        Return tInfo.oldvalue
                    Case ValueOne.ValueType
                        Return tInfo.valueType
                    Case ValueOne.Descriptor
                        Return tInfo.Descriptor
                    Case ValueOne.FieldName
                        Return tInfo.fieldName
                    Case ValueOne.Visible
                        Return tInfo.visible
                    Case ValueOne.IsChanged
                        Return tInfo.isChanged
                End Select
            End If

        Next

        ' 未找到值
        Return Nothing
    End Function
    ' 生成更新insert语句。
    Public Function InsertString(ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String

        ' Stamping and key rebuilding happen before MakeDbInsert receives Me, so whatever it reads
        ' from this object already holds the new values.
        If dAutoChgDate Then
            SetDateTime()
        End If
        If dAutoOnlyid Then
            SetOnlyId()
        End If

        ' Passes Nothing for the single key argument, which is the only difference from the next
        ' overload.
        Return SharedTools.MakeDbInsert(Me, Nothing, sOnlyidList, sNoInsert)

    End Function
    Public Function InsertString(ByVal sOnlyId As String, ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String

        If dAutoChgDate Then
            SetDateTime()
        End If
        If dAutoOnlyid Then
            SetOnlyId()
        End If

        Return SharedTools.MakeDbInsert(Me, sOnlyId, sOnlyidList, sNoInsert)

    End Function
    ' 生成更新update语句。where条件，除唯一键字段外的其它字段。
    Public Function UpdateString(ByVal sUpdateString As String, ByVal sWhereFieldList As String, ByVal sNoUpDate As String, ByVal sWhere As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String

        If dAutoChgDate Then
            SetDateTime()
        End If
        If dAutoOnlyid Then
            SetOnlyId()
        End If

        ' sUpdateString and sWhere are passed through to MakeDbUpdate unchanged; the shorter
        ' overload below passes Nothing for both.
        Return SharedTools.MakeDbUpdate(Me, sUpdateString, sWhereFieldList, sNoUpDate, sWhere)

    End Function
    Public Function UpdateString(ByVal sWhereFieldList As String, ByVal sNoUpDate As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String

        If dAutoChgDate Then
            SetDateTime()
        End If
        If dAutoOnlyid Then
            SetOnlyId()
        End If

        Return SharedTools.MakeDbUpdate(Me, Nothing, sWhereFieldList, sNoUpDate, Nothing)

    End Function
    Public Function DeleteString(ByVal sWhere As Object) As String
        Dim sWhereStr As String

        ' A nonempty condition that lacks the word WHERE gets " Where " put in front: "id='5'"
        ' gives "Delete from yw_jfsj  Where id='5'". The check looks for WHERE anywhere in the
        ' upper-cased text, not just at the start. An empty sWhere gives a statement with no WHERE
        ' clause, which covers the whole table.
        If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
            sWhereStr = " Where " + sWhere
        Else
            sWhereStr = sWhere
        End If

        Return "Delete from yw_jfsj " + sWhereStr
    End Function
    Public Function GetOneString(ByVal sSelect As String, ByVal sWhere As String) As String
        ' Passing "" rather than Nothing as sWhere skips GetSelectWhere and produces a select with
        ' no condition.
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
        Dim sSql As String = ""
        Try

            ' Nothing selects the field/value-list path through SharedTools.GetSelectWhere; any
            ' other string, including "", follows the same WHERE-prefix rule as DeleteString.
            If sWhere Is Nothing Then
                sSql = SharedTools.GetSelectWhere(sFieldList, sValueList)
            Else
                If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
                    sSql = " Where " + sWhere
                Else
                    sSql = sWhere
                End If
            End If

            ' Top 1 limits the result to a single row, and that is the only difference from
            ' GetMore.
            Return "Select Top 1 " + sSelect + " from yw_jfsj " + sSql

        Catch ex As Exception
            ' Rethrows with the original message and keeps the caught exception as InnerException.
            Throw New ApplicationException(ex.Message, ex)
        Finally

        End Try
    End Function

    Private Function GetMore(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim sSql As String = ""
        Try


            If sWhere Is Nothing Then
                sSql = SharedTools.GetSelectWhere(sFieldList, sValueList)
            Else
                If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
                    sSql = " Where " + sWhere
                Else
                    sSql = sWhere
                End If
            End If

            Return "Select  " + sSelect + " from yw_jfsj " + sSql
        Catch ex As Exception
            Throw New ApplicationException(ex.Message, ex)
        Finally

        End Try
    End Function
    ''' <summary>
    ''' Loads this same instance in place and returns it; no new object is created.
    ''' </summary>
    Public Function Convert(ByVal dRow As DataRow) As yw_jfsjInfo
        '   不管有没有记录，头不要加On Error GoTo l100, Resume Next等东西

        If dRow Is Nothing Then
            Return Nothing
        End If

        Dim bHaveRead As Boolean = False
        Dim col As DataColumn
        Dim tInfo As InfoBase
        Dim pi As System.Reflection.PropertyInfo

        For Each col In dRow.Table.Columns

            ' Type.GetProperty matches case-sensitively, and every property name here is
            ' lower-case, so lower-casing the column name lets "JFZE" map to jfze. Columns with no
            ' matching property are ignored, and properties with no column keep their earlier
            ' values.
            pi = Me.GetType.GetProperty(LCase(col.ColumnName))

            If Not pi Is Nothing Then
                tInfo = DirectCast(pi.GetValue(Me, Nothing), InfoBase)

                ' Reads by fieldName, which the constructor set equal to the property name, so
                ' this is the same column as col.
                tInfo.value = dRow(tInfo.fieldName)
                tInfo.oldvalue = dRow(tInfo.fieldName)
                ' Setting oldvalue equal to value and clearing isChanged makes freshly loaded data
                ' count as unmodified.
                tInfo.isChanged = False
                tInfo.visible = True
                bHaveRead = True    ' 只要有一个字段符合，就算ok
            End If

        Next

        ' 读到一个ok的字段。
        If bHaveRead Then
            ' One matching column is enough to count as a successful load; a row with no known
            ' columns returns Nothing.
            Return Me
        Else
            Return Nothing
        End If


    End Function
    Public Function Convert(ByVal Reader As System.Collections.ArrayList) As yw_jfsjInfo

        ' 不管有没有记录，头不要加On Error GoTo l100, Resume Next等东西

        If Reader Is Nothing Then
            Return Nothing
        End If

        Dim bHaveRead As Boolean = False
        Dim tInfo As InfoBase
        Dim pi As System.Reflection.PropertyInfo

        For i As Integer = 0 To Reader.Count - 1

            ' Items are accessed late-bound through their name and value members; any item type
            ' with those members works.
            pi = Me.GetType.GetProperty(LCase(Reader(i).name))

            If Not pi Is Nothing Then
                tInfo = DirectCast(pi.GetValue(Me, Nothing), InfoBase)

                tInfo.value = Reader(i).value
                tInfo.oldvalue = Reader(i).value
                tInfo.isChanged = False
                tInfo.visible = True
                bHaveRead = True    ' 只要有一个字段符合，就算ok
            End If

        Next

        ' 读到一个ok的字段。
        If bHaveRead Then
            Return Me
        Else
            Return Nothing
        End If

    End Function
    ' 把传入值，全部转换到DataRow中。
    Public Sub Convert(ByVal _yw_jfsjInfo As yw_jfsjInfo, ByRef dRow As DataRow)

        If dRow Is Nothing Then
            Exit Sub
        End If


        Dim bHaveRead As Boolean = False
        Dim col As DataColumn
        Dim tInfo As InfoBase
        Dim pi As System.Reflection.PropertyInfo

        For Each col In dRow.Table.Columns

            pi = _yw_jfsjInfo.GetType.GetProperty(LCase(col.ColumnName))

            If Not pi Is Nothing Then
                tInfo = DirectCast(pi.GetValue(_yw_jfsjInfo, Nothing), InfoBase)

                dRow(tInfo.fieldName) = SharedTools.ReturnValue(tInfo.value)
            End If

        Next

    End Sub
    ''' <summary>
    ''' Sets only value, leaving oldvalue alone, so the change stays visible against getOldValue. A
    ''' name that matches no property is ignored without error.
    ''' </summary>
    Public Sub SetValue(ByVal sName As String, ByVal value As Object)
        Dim pi As System.Reflection.PropertyInfo
        Dim tInfo As InfoBase

        For Each pi In Me.GetType.GetProperties()
            If UCase(pi.Name) = UCase(sName) Then
                tInfo = DirectCast(pi.GetValue(Me, Nothing), InfoBase)
                tInfo.value = value
                Exit Sub
            End If
        Next
    End Sub
    ''' <summary>
    ''' Afterwards getOldValue and getValue agree for every field until the next change.
    ''' </summary>
    Public Sub AcceptChanges()
        Dim pi As System.Reflection.PropertyInfo
        Dim tInfo As InfoBase

        For Each pi In Me.GetType.GetProperties()
            ' DirectCast assumes every public property returns InfoBase. Adding a public property
            ' of another type makes this and getValueS throw. Here oldvalue takes the current value
            ' and isChanged is cleared.
            tInfo = DirectCast(pi.GetValue(Me, Nothing), InfoBase)
            tInfo.oldvalue = tInfo.value
            tInfo.isChanged = False
        Next
    End Sub
    Public Function GetOnlyidAnd() As String
        ' Builds the condition from this object's current values for the key fields in GetOnlyId;
        ' CheckString uses it as its WHERE clause.
        Return SharedTools.MakeOnlyidString(Me, GetOnlyId())
    End Function
    ''' <summary>
    ''' Looks only at the table's row count and ignores this object's values: Nothing or zero rows
    ''' give False, one or more rows give True.
    ''' </summary>
    Public Function iFExistInTab(ByVal oTab As DataTable) As Boolean
        Dim bResult As Boolean = False

        If oTab Is Nothing Then
            Return bResult
        End If

        If oTab.Rows.Count <= 0 Then
            Return bResult
        Else
            Return True
        End If

    End Function
    Public Function CheckString() As String
        ' The query returns a single 'Y' if a row with the same key values exists, so a non-empty
        ' result means the record is already stored.
        Return "Select Top 1 'Y' from " + " " + TableName() + " Where " + GetOnlyidAnd()
    End Function
    Public Function CheckHaveRun() As String
        ' The key list serves as the WHERE field list with nothing excluded, and both the date
        ' stamp and the onlyid rebuild are on.
        Return UpdateString(GetOnlyId(), "", True, True)
    End Function
    Public Function CheckNoHaveRun() As String
        ' The key list is passed as sOnlyidList with nothing excluded, and the date stamp and
        ' onlyid rebuild run first.
        Return InsertString(GetOnlyId(), "", True, True)
    End Function
    ''' <summary>
    ''' Accepts any object and copies the value of each of its InfoBase properties by InfoBase name
    ''' through SetValue. Names unknown here are skipped, non-InfoBase properties are ignored by
    ''' TryCast, and oldvalue and isChanged are not copied.
    ''' </summary>
    Public Sub CopyValuesToMe(ByVal oInfo As Object)
        Dim pi As System.Reflection.PropertyInfo
        Dim tInfo As InfoBase

        If oInfo Is Nothing Then
            Exit Sub
        End If

        For Each pi In oInfo.GetType.GetProperties()
            tInfo = TryCast(pi.GetValue(oInfo, Nothing), InfoBase)
            If tInfo IsNot Nothing Then
                SetValue(tInfo.name, tInfo.value)
            End If
        Next

    End Sub
    Public Function GetOnlyId() As String
        ' The order of these names fixes the order in which SetOnlyId joins the values into
        ' onlyid.
        Return "id,cid,indexid"
    End Function
End Class
