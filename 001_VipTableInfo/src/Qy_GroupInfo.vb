Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO
Imports System.Data

<Serializable()> Public Class Qy_GroupInfo
    ''' <summary>
    ''' Every column of the Qy_Group row is held as an InfoBase object rather than a plain value, so
    ''' a field carries its current value together with its old value, type, change flag, visibility
    ''' and descriptor. The reflection-driven members below (getValueS, SetValue, AcceptChanges and
    ''' the Convert overloads) depend on every public property returning one of these objects.
    ''' </summary>
    Private _pid As InfoBase '父级ID
    Private _id As InfoBase '自身的ID
    Private _cid As InfoBase '子级ID
    Private _indexid As InfoBase '顺序ID
    Private _state As InfoBase '会员业务的状态
    Private _name As InfoBase '会员业务的名称
    Private _ms As InfoBase '本条会员业务组的描述
    Private _type As InfoBase '自己所属的类型[Base=基础|Sub=
    Private _qylevel As InfoBase '级别,本业务的级别[基级为0....1
    Private _md As InfoBase 'md
    Private _newdate As InfoBase '第一次添加时的日期
    Private _newtime As InfoBase '第一次添加时的时间
    Private _onlyid As InfoBase '唯一值
    Private _chgdate As InfoBase '更新日期
    Private _chgtime As InfoBase '更新时间
    Private _chgmode As InfoBase '更新模式(N=New,C=Chg)

    ''' <summary>
    ''' Marked NonSerialized so that subscribers to these events are not written out by the binary
    ''' serialization that clone uses.
    ''' </summary>
    <NonSerialized()> Public Event ValueChanging(ByVal FieldName As String, ByVal value As Object)
    <NonSerialized()> Public Event ValueChanged(ByVal FieldName As String, ByVal value As Object)

    ''' <summary>
    ''' Walks the public properties by reflection and subscribes to the ValueChanging and
    ''' ValueChanged events of each InfoBase it finds, so one listener on this object hears edits to
    ''' any field. Properties whose value is not an InfoBase are skipped by the TryCast. It must run
    ''' after all fields are constructed, which is why both constructors call it last.
    ''' </summary>
    Private Sub AddEvent()
        Dim oInfoBase As InfoBase = Nothing
        Dim pInfo As System.Reflection.PropertyInfo
        Dim lInfo As System.Reflection.PropertyInfo()
        lInfo = Me.GetType.GetProperties
        For Each pInfo In lInfo
            oInfoBase = TryCast(pInfo.GetValue(Me, Nothing), InfoBase)
            If oInfoBase IsNot Nothing Then
                AddHandler oInfoBase.ValueChanging, AddressOf VChanging
                AddHandler oInfoBase.ValueChanged, AddressOf VChanged
            End If
        Next
    End Sub

    ''' <summary>
    ''' Relays a field-level event unchanged, so handlers receive the name and value supplied by the
    ''' InfoBase that raised it.
    ''' </summary>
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
    Public Property type() As InfoBase
        Get
            Return _type
        End Get
        Set(ByVal Value As InfoBase)
            _type = Value
        End Set
    End Property
    Public Property qylevel() As InfoBase
        Get
            Return _qylevel
        End Get
        Set(ByVal Value As InfoBase)
            _qylevel = Value
        End Set
    End Property
    Public Property md() As InfoBase
        Get
            Return _md
        End Get
        Set(ByVal Value As InfoBase)
            _md = Value
        End Set
    End Property
    Public Property newdate() As InfoBase
        Get
            Return _newdate
        End Get
        Set(ByVal Value As InfoBase)
            _newdate = Value
        End Set
    End Property
    Public Property newtime() As InfoBase
        Get
            Return _newtime
        End Get
        Set(ByVal Value As InfoBase)
            _newtime = Value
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
    ''' Stamps both change fields from one DateTime.Now reading, so the date and time always come
    ''' from the same instant. For example, 2024-03-05 14:07:09 gives chgdate "2024-03-05" and
    ''' chgtime "14:07:09". isChanged is cleared afterwards, so the stamping itself is not reported
    ''' as a user edit.
    ''' </summary>
    Public Sub SetDateTime()
        Dim dNow As DateTime = DateTime.Now
        _chgdate.value = Format(dNow, "yyyy-MM-dd")
        _chgtime.value = Format(dNow, "HH:mm:ss")
        _chgdate.isChanged = False
        _chgtime.isChanged = False
    End Sub
    ''' <summary>
    ''' Rebuilds onlyid by concatenating, with no separator, the current values of the fields listed
    ''' in GetOnlyId. With pid "A1" and id "07", onlyid becomes "A107". The field is reset to an
    ''' empty string first so that repeated calls do not keep appending.
    ''' </summary>
    Public Sub SetOnlyId()
        Dim sList() As String
        Dim sValue As String
        sList = GetOnlyId.Split(CChar(","))
        _onlyid.value = ""
        For Each sValue In sList
            _onlyid.value += getValue(sValue).ToString
        Next
    End Sub
    ''' <summary>
    ''' Gives each field its column name and a default value: empty text, 0 for indexid and qylevel,
    ''' "无" for type, "N" for chgmode, and a fixed date and time for the change stamp.
    ''' </summary>
    Public Sub New()
        _pid = New InfoBase("pid", "pid", "", "父级ID")
        _id = New InfoBase("id", "id", "", "自身的ID")
        _cid = New InfoBase("cid", "cid", "", "子级ID")
        _indexid = New InfoBase("indexid", "indexid", 0, "顺序ID")
        _state = New InfoBase("state", "state", "", "会员业务的状态")
        _name = New InfoBase("name", "name", "", "会员业务的名称")
        _ms = New InfoBase("ms", "ms", "", "本条会员业务组的描述")
        _type = New InfoBase("type", "type", "无", "自己所属的类型[Base=基础|Sub=")
        _qylevel = New InfoBase("qylevel", "qylevel", 0, "级别,本业务的级别[基级为0....1")
        _md = New InfoBase("md", "md", "", "md")
        _newdate = New InfoBase("newdate", "newdate", "", "第一次添加时的日期")
        _newtime = New InfoBase("newtime", "newtime", "", "第一次添加时的时间")
        _onlyid = New InfoBase("onlyid", "onlyid", "", "唯一值")
        _chgdate = New InfoBase("chgdate", "chgdate", "2000-01-01", "更新日期")
        _chgtime = New InfoBase("chgtime", "chgtime", "00:00:00", "更新时间")
        _chgmode = New InfoBase("chgmode", "chgmode", "N", "更新模式(N=New,C=Chg)")
        AddEvent()
    End Sub
    ''' <summary>
    ''' Builds the same defaults as the parameterless constructor; when dDate is True, it also
    ''' stamps chgdate and chgtime with the current moment before the events are wired.
    ''' </summary>
    Public Sub New(ByVal dDate As Boolean)
        _pid = New InfoBase("pid", "pid", "", "父级ID")
        _id = New InfoBase("id", "id", "", "自身的ID")
        _cid = New InfoBase("cid", "cid", "", "子级ID")
        _indexid = New InfoBase("indexid", "indexid", 0, "顺序ID")
        _state = New InfoBase("state", "state", "", "会员业务的状态")
        _name = New InfoBase("name", "name", "", "会员业务的名称")
        _ms = New InfoBase("ms", "ms", "", "本条会员业务组的描述")
        _type = New InfoBase("type", "type", "无", "自己所属的类型[Base=基础|Sub=")
        _qylevel = New InfoBase("qylevel", "qylevel", 0, "级别,本业务的级别[基级为0....1")
        _md = New InfoBase("md", "md", "", "md")
        _newdate = New InfoBase("newdate", "newdate", "", "第一次添加时的日期")
        _newtime = New InfoBase("newtime", "newtime", "", "第一次添加时的时间")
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
    ''' The name is padded with spaces so it can be concatenated directly between SQL keywords, as
    ''' CheckString does.
    ''' </summary>
    Function TableName() As String
        Return " Qy_Group "
    End Function
    ''' <summary>
    ''' Makes a deep copy by binary serializing this object into memory and reading it back. Every
    ''' field object must be serializable for this to succeed. Deserialization does not run a
    ''' constructor, so AddEvent is not called for the copy.
    ''' </summary>
    Public Function clone() As Qy_GroupInfo
        Dim s As New MemoryStream
        Dim c As StreamingContext = New StreamingContext(StreamingContextStates.Clone)
        Dim b As New BinaryFormatter(Nothing, c)
        b.Serialize(s, Me)
        s.Seek(0, System.IO.SeekOrigin.Begin)
        clone = CType(b.Deserialize(s), Qy_GroupInfo)
        s.Close()
    End Function
    ''' <summary>
    ''' The getValue family are shorthands that each select one InfoBase member through getValueS.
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
    ''' Finds the property whose name matches sName ignoring case, then returns the member of its
    ''' InfoBase chosen by GetValueOne. For example, getValueS("PID", ValueOne.OldValue) returns
    ''' _pid.oldvalue. An unmatched name returns Nothing. Every public property is scanned on each
    ''' call.
    ''' </summary>
    Public Overloads Function getValueS(ByVal sName As String, ByVal GetValueOne As ValueOne) As Object
        Dim pInfo As System.Reflection.PropertyInfo
        Dim lInfo As System.Reflection.PropertyInfo()
        Dim oInfo As InfoBase
        lInfo = Me.GetType.GetProperties
        For Each pInfo In lInfo
            If UCase(pInfo.Name) = UCase(sName) Then
                oInfo = CType(pInfo.GetValue(Me, Nothing), InfoBase)
                Select Case GetValueOne
                    Case ValueOne.Descriptor
                        Return oInfo.Descriptor
                    Case ValueOne.FieldName
                        Return oInfo.fieldName
                    Case ValueOne.IsChanged
                        Return oInfo.isChanged
                    Case ValueOne.OldValue
                        Return oInfo.oldvalue
                    Case ValueOne.Value
                        Return oInfo.value
                    Case ValueOne.ValueType
                        Return oInfo.valueType
                    Case ValueOne.Visible
                        Return oInfo.visible
                End Select
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Order matters here: the change stamp and onlyid are refreshed before
    ''' SharedTools.MakeDbInsert reads this object, so the generated text carries the current
    ''' values. Either step can be turned off with the optional flags. This overload passes Nothing
    ''' where the other overload passes sOnlyId.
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
    ''' Same as the other overload, except that the caller's sOnlyId is handed to MakeDbInsert.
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
    ''' Refreshes the stamp and onlyid as InsertString does, then passes the caller's update text,
    ''' key field list, excluded fields and filter to SharedTools.MakeDbUpdate.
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
    ''' Short form that passes Nothing for both the explicit update text and the filter, leaving
    ''' MakeDbUpdate with only the key field list and the exclusions.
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
    ''' A filter lacking the word WHERE (in any case) is given " Where " in front; one that already
    ''' contains it is used as is. For example, "id='5'" becomes "Delete from Qy_Group  Where
    ''' id='5'". An empty filter produces a statement with no Where clause.
    ''' </summary>
    Public Function DeleteString(ByVal sWhere) As String
        Dim sWhere1 As String
        If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
            sWhere1 = " Where " + sWhere
        Else
            sWhere1 = sWhere
        End If
        Return "Delete from Qy_Group " + sWhere1
    End Function

    ''' <summary>
    ''' Both GetOneString overloads feed GetOne; passing sWhere as Nothing is what selects the
    ''' field-list/value-list path there.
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
    ''' When sWhere is Nothing, the condition is built by SharedTools.GetSelectWhere from parallel
    ''' field and value lists. Otherwise the same WHERE-prefix rule as DeleteString applies: any
    ''' occurrence of "WHERE" in the text, in any case, suppresses the prefix. Exceptions are
    ''' rewrapped as ApplicationException, keeping the message and the inner exception.
    ''' </summary>
    Private Function GetOne(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim sFieldValue As String = ""
        Try
            If sWhere Is Nothing Then
                sFieldValue = SharedTools.GetSelectWhere(sFieldList, sValueList)
            Else
                If UCase(sWhere).Contains("WHERE") = False And sWhere <> "" Then
                    sFieldValue = " Where " & sWhere
                Else
                    sFieldValue = sWhere
                End If
            End If
            GetOne = "Select Top 1 " + sSelect + " from Qy_Group " + sFieldValue
            Return GetOne
        Catch ex As Exception
            Throw New ApplicationException(ex.Message, ex)
        Finally

        End Try

    End Function


    ''' <summary>
    ''' Identical to GetOne except that the query has no Top 1, so every matching row is selected.
    ''' </summary>
    Private Function GetMore(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim sFieldValue As String = ""
        Try
            If sWhere Is Nothing Then
                sFieldValue = SharedTools.GetSelectWhere(sFieldList, sValueList)
            Else
                If UCase(sWhere).Contains("WHERE") = False And sWhere <> "" Then
                    sFieldValue = " Where " & sWhere
                Else
                    sFieldValue = sWhere
                End If
            End If
            GetMore = "Select  " + sSelect + " from Qy_Group " + sFieldValue
            Return GetMore
        Catch ex As Exception
            Throw New ApplicationException(ex.Message, ex)
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Fills this instance in place from a row and returns Me, not a new object. Column names are
    ''' lowercased before the property lookup because the properties are declared in lowercase:
    ''' columns "ID" and "Name" map to id and name, while an unknown column such as "extra" is
    ''' skipped. Each matched field gets the same value and old value, is marked unchanged and
    ''' visible. Nothing is returned when no column matched.
    ''' </summary>
    Public Function Convert(ByVal dRow As System.Data.DataRow) As Qy_GroupInfo
        If dRow Is Nothing Then Return Nothing

        Dim dc As System.Data.DataColumn
        Dim oInfoBase As VipTableInfo.InfoBase
        Dim dOk As Boolean = False
        For Each dc In dRow.Table.Columns
            Dim pInfo As System.Reflection.PropertyInfo
            pInfo = Me.GetType.GetProperty(LCase(dc.ColumnName))
            If pInfo IsNot Nothing Then
                oInfoBase = CType(pInfo.GetValue(Me, Nothing), VipTableInfo.InfoBase)
                ' The cell is read by the InfoBase's fieldName, not by dc.ColumnName, so these two
                ' must match.
                oInfoBase.value = dRow.Item(oInfoBase.fieldName)
                oInfoBase.oldvalue = dRow.Item(oInfoBase.fieldName)
                oInfoBase.isChanged = False
                oInfoBase.visible = True
                dOk = True
            End If
        Next
        If dOk = True Then
            Return Me
        Else
            Return Nothing
        End If

    End Function
    ''' <summary>
    ''' Same loading rule as the DataRow overload, but each list element is read late-bound through
    ''' its name and value members.
    ''' </summary>
    Public Function Convert(ByVal Reader As System.Collections.ArrayList) As Qy_GroupInfo
        Dim i As Integer
        If Reader Is Nothing Then Return Nothing
        Dim dOk As Boolean = False
        For i = 0 To Reader.Count - 1
            Dim pInfo As System.Reflection.PropertyInfo
            Dim oInfoBase As VipTableInfo.InfoBase
            pInfo = Me.GetType.GetProperty(LCase(Reader(i).name))
            If pInfo IsNot Nothing Then
                oInfoBase = CType(pInfo.GetValue(Me, Nothing), VipTableInfo.InfoBase)
                oInfoBase.value = Reader(i).value
                oInfoBase.oldvalue = Reader(i).value
                oInfoBase.isChanged = False
                oInfoBase.visible = True
                dOk = True
            End If
        Next
        If dOk = True Then
            Return Me
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Copies in the opposite direction: for each row column that matches a property of the given
    ''' object, the value is written into the row after passing through SharedTools.ReturnValue.
    ''' Columns without a matching property keep their contents.
    ''' </summary>
    Public Sub Convert(ByVal _Qy_GroupInfo As Qy_GroupInfo, ByRef dRow As System.Data.DataRow)
        If dRow Is Nothing Then Exit Sub
        Dim dc As System.Data.DataColumn
        Dim oInfoBase As VipTableInfo.InfoBase
        Dim dOk As Boolean = False
        For Each dc In dRow.Table.Columns
            Dim pInfo As System.Reflection.PropertyInfo
            pInfo = _Qy_GroupInfo.GetType.GetProperty(LCase(dc.ColumnName))
            If pInfo IsNot Nothing Then
                oInfoBase = CType(pInfo.GetValue(_Qy_GroupInfo, Nothing), VipTableInfo.InfoBase)
                dRow.Item(oInfoBase.fieldName) = SharedTools.ReturnValue(oInfoBase.value)
            End If
        Next
    End Sub


    ''' <summary>
    ''' Sets only the current value of the first property whose name matches ignoring case; an
    ''' unknown name is silently ignored.
    ''' </summary>
    Public Sub SetValue(ByVal sName As String, ByVal value As Object)
        Dim pInfo As System.Reflection.PropertyInfo
        Dim ls As System.Reflection.PropertyInfo()
        Dim oInfoBase As InfoBase
        ls = Me.GetType.GetProperties
        For Each pInfo In ls
            If UCase(pInfo.Name) = UCase(sName) Then
                oInfoBase = CType(pInfo.GetValue(Me, Nothing), InfoBase)
                oInfoBase.value = value
                Exit Sub
            End If
        Next
    End Sub
    ''' <summary>
    ''' Makes the current values the baseline by copying value into oldvalue for every property. The
    ''' CType relies on every public property being an InfoBase.
    ''' </summary>
    Public Sub AcceptChanges()
        Dim pInfo As System.Reflection.PropertyInfo
        Dim ls As System.Reflection.PropertyInfo()
        Dim oInfoBase As InfoBase
        ls = Me.GetType.GetProperties
        For Each pInfo In ls
            oInfoBase = CType(pInfo.GetValue(Me, Nothing), InfoBase)
            oInfoBase.oldvalue = oInfoBase.value
        Next
    End Sub

    ''' <summary>
    ''' Builds the key condition over the GetOnlyId fields (pid and id) through
    ''' SharedTools.MakeOnlyidString. CheckString appends it after Where.
    ''' </summary>
    Public Function GetOnlyidAnd() As String
        Return SharedTools.MakeOnlyidString(Me, GetOnlyId)
    End Function

    ''' <summary>
    ''' Looks only at the table passed in and returns True when it is not Nothing and has at least
    ''' one row. It is suited to reading the result of CheckString.
    ''' </summary>
    Public Function iFExistInTab(ByVal oTab As Data.DataTable) As Boolean
        Dim sTmp As Boolean = False
        If oTab Is Nothing Then Return sTmp
        If oTab.Rows.Count <= 0 Then Return sTmp
        Return True
    End Function
    ''' <summary>
    ''' The query yields a single 'Y' row when a record with this object's pid and id exists.
    ''' </summary>
    Public Function CheckString() As String
        Return "Select Top 1 'Y' from  " & TableName() & " Where " & GetOnlyidAnd()
    End Function
    ''' <summary>
    ''' Update text keyed on pid and id with no excluded fields, using the default automatic stamp
    ''' and onlyid refresh.
    ''' </summary>
    Public Function CheckHaveRun() As String
        Return UpdateString(GetOnlyId(), "")
    End Function
    ''' <summary>
    ''' Two string arguments bind to the first InsertString overload, so "pid,id" is the key list
    ''' and nothing is excluded.
    ''' </summary>
    Public Function CheckNoHaveRun() As String
        Return InsertString(GetOnlyId, "")
    End Function

    ''' <summary>
    ''' Copies values from any object exposing InfoBase properties, matching them by the InfoBase's
    ''' name through SetValue. Only current values move; old values and change flags here are left
    ''' to SetValue, and names with no matching property are ignored.
    ''' </summary>
    Public Sub CopyValuesToMe(ByVal oInfo As Object)
        If oInfo Is Nothing Then Exit Sub
        Dim pInfo As System.Reflection.PropertyInfo
        Dim lInfo As System.Reflection.PropertyInfo()
        Dim oInfoBase As InfoBase
        lInfo = oInfo.GetType.GetProperties
        For Each pInfo In lInfo
            oInfoBase = TryCast(pInfo.GetValue(oInfo, Nothing), InfoBase)
            If oInfoBase IsNot Nothing Then
                SetValue(oInfoBase.name, oInfoBase.value)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Comma-separated key fields. SetOnlyId splits this string, and the check and upsert helpers
    ''' pass it on unchanged.
    ''' </summary>
    Public Function GetOnlyId() As String
        Return "pid,id"
    End Function

    ''' <summary>
    ''' Selects which InfoBase member getValueS returns; each member has a matching Case there.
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
End Class
