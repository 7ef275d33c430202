''' <summary>
''' Holds one row of the yw_dpsljf table as a set of InfoBase columns and builds the SQL text to
''' read, insert, update, delete and check for that row. The constructors create each column with
''' its default and then call AddEvent, which forwards each column's change events to this object.
''' Data comes in through Convert from a DataRow or a name/value list and goes out through Convert
''' into a DataRow or through the SharedTools statement builders. Before InsertString and
''' UpdateString build a statement, they stamp chgdate/chgtime and rebuild onlyid from the key list
''' in GetOnlyId. Most members reach columns by reflection over the public properties, so each
''' public property must stay an InfoBase.
''' </summary>
<Serializable()> _
Public Class yw_dpsljfInfo
    ''' <summary>
    ''' Each field wraps one table column; the constructors assign all of them before AddEvent runs,
    ''' because AddEvent skips any property that is still Nothing.
    ''' </summary>
    Private _id As InfoBase
    Private _pid As InfoBase
    Private _cid As InfoBase
    Private _indexid As InfoBase
    Private _state As InfoBase
    Private _ifbj As InfoBase
    Private _slnum As InfoBase
    Private _jfcount As InfoBase
    Private _jfcl As InfoBase
    Private _onlyid As InfoBase
    Private _chgdate As InfoBase
    Private _chgtime As InfoBase
    Private _chgmode As InfoBase

    #Region "定义事件"
    ''' <summary>
    ''' These are raised only by VChanging/VChanged, which relay the column-level events. The
    ''' backing fields are not serialized, so a copy made by clone starts with no subscribers.
    ''' </summary>
    <NonSerialized()> Event ValueChanging(ByVal FieldName As String, ByVal value As Object)
    <NonSerialized()> Event ValueChanged(ByVal FieldName As String, ByVal value As Object)

    ''' <summary>
    ''' Walks every public property, and TryCast skips any that is not an InfoBase. Handlers are
    ''' added on each call, so a second call would raise each change twice.
    ''' </summary>
    Private Sub AddEvent()
        Dim FieldNow As InfoBase = Nothing
        Dim getPIs() As System.Reflection.PropertyInfo = Me.GetType().GetProperties()
        Dim PI As System.Reflection.PropertyInfo
        For Each PI In getPIs
            FieldNow = TryCast(PI.GetValue(Me, Nothing), InfoBase)
            If FieldNow Is Nothing = False Then
                AddHandler FieldNow.ValueChanging, AddressOf VChanging
                AddHandler FieldNow.ValueChanged, AddressOf VChanged
            End If
        Next
    End Sub
    Private Sub VChanging(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanging(FieldName, value)
    End Sub
    Private Sub VChanged(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanged(FieldName, value)
    End Sub
    #End Region

    #Region "填充数据"
    ''' <summary>
    ''' All thirteen properties hand out the stored InfoBase itself, so callers change column values
    ''' through the returned object. A setter replaces the object, and the new one is not hooked to
    ''' the class events.
    ''' </summary>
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


    Public Property ifbj() As InfoBase
        Get
            Return _ifbj
        End Get
        Set(ByVal Value As InfoBase)
            _ifbj = Value
        End Set
    End Property


    Public Property slnum() As InfoBase
        Get
            Return _slnum
        End Get
        Set(ByVal Value As InfoBase)
            _slnum = Value
        End Set
    End Property


    Public Property jfcount() As InfoBase
        Get
            Return _jfcount
        End Get
        Set(ByVal Value As InfoBase)
            _jfcount = Value
        End Set
    End Property


    Public Property jfcl() As InfoBase
        Get
            Return _jfcl
        End Get
        Set(ByVal Value As InfoBase)
            _jfcl = Value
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


    #End Region

    #Region "计算字段"
    ''' <summary>
    ''' Both values come from one DateTime.Now reading, so the date and time agree; for example,
    ''' five seconds past two in the afternoon gives chgtime "14:00:05". isChanged is then cleared,
    ''' so the stamp does not count as a caller's edit.
    ''' </summary>
    Public Sub SetDateTime()
        Dim dNow As DateTime = DateTime.Now
        _chgdate.value = Format(dNow, "yyyy-MM-dd")
        _chgtime.value = Format(dNow, "HH:mm:ss")
        _chgdate.isChanged = False
        _chgtime.isChanged = False
    End Sub
    ''' <summary>
    ''' Concatenates the string forms of the key columns in GetOnlyId order with no separator. For
    ''' example, id "A1", cid "B2" and indexid 3 give "A1B23". The value is cleared first so that
    ''' repeated calls do not append.
    ''' </summary>
    Public Sub SetOnlyId()
        Dim OnlyidList() As String = GetOnlyId.Split(",")
        Dim OnlyidNow As String
        _onlyid.value = ""
        For Each OnlyidNow In OnlyidList
            _onlyid.value += getValue(OnlyidNow).ToString
        Next
    End Sub
    ''' <summary>
    ''' Sets the defaults: empty strings for text columns, 0 for indexid, slnum and jfcount,
    ''' "2000-01-01"/"00:00:00" for the change stamp, and "N" for chgmode.
    ''' </summary>
    Public Sub New()
        _id = New InfoBase("id", "id", "", "自身的ID")
        _pid = New InfoBase("pid", "pid", "", "父级ID")
        _cid = New InfoBase("cid", "cid", "", "子级ID")
        _indexid = New InfoBase("indexid", "indexid", 0, "顺序ID")
        _state = New InfoBase("state", "state", "", "本业务状态[Y/N]")
        _ifbj = New InfoBase("ifbj", "ifbj", "", "是否倍积")
        _slnum = New InfoBase("slnum", "slnum", 0, "数量要求")
        _jfcount = New InfoBase("jfcount", "jfcount", 0, "赠送积分数")
        _jfcl = New InfoBase("jfcl", "jfcl", "", "如果商品已指定积分，将如何处理")
        _onlyid = New InfoBase("onlyid", "onlyid", "", "唯一值")
        _chgdate = New InfoBase("chgdate", "chgdate", "2000-01-01", "更新日期")
        _chgtime = New InfoBase("chgtime", "chgtime", "00:00:00", "更新时间")
        _chgmode = New InfoBase("chgmode", "chgmode", "N", "更新模式(N=New,C=Chg)")
        AddEvent()
    End Sub
    ''' <summary>
    ''' Same defaults as the parameterless constructor; when dDate is True the current date and time
    ''' are stamped before AddEvent attaches the handlers.
    ''' </summary>
    Public Sub New(ByVal dDate As Boolean)
        _id = New InfoBase("id", "id", "", "自身的ID")
        _pid = New InfoBase("pid", "pid", "", "父级ID")
        _cid = New InfoBase("cid", "cid", "", "子级ID")
        _indexid = New InfoBase("indexid", "indexid", 0, "顺序ID")
        _state = New InfoBase("state", "state", "", "本业务状态[Y/N]")
        _ifbj = New InfoBase("ifbj", "ifbj", "", "是否倍积")
        _slnum = New InfoBase("slnum", "slnum", 0, "数量要求")
        _jfcount = New InfoBase("jfcount", "jfcount", 0, "赠送积分数")
        _jfcl = New InfoBase("jfcl", "jfcl", "", "如果商品已指定积分，将如何处理")
        _onlyid = New InfoBase("onlyid", "onlyid", "", "唯一值")
        _chgdate = New InfoBase("chgdate", "chgdate", "2000-01-01", "更新日期")
        _chgtime = New InfoBase("chgtime", "chgtime", "00:00:00", "更新时间")
        _chgmode = New InfoBase("chgmode", "chgmode", "N", "更新模式(N=New,C=Chg)")
        If dDate = True Then SetDateTime()
        AddEvent()
    End Sub
    ''' <summary>
    ''' The name is padded with spaces so that it can be concatenated straight into SQL text, as
    ''' CheckString does.
    ''' </summary>
    Public Function TableName() As String
        Return " yw_dpsljf "
    End Function
    ''' <summary>
    ''' Makes a deep copy by binary-serializing this object, InfoBase fields included, into memory
    ''' and reading it back. Deserialization runs no constructor, so AddEvent is not called for the
    ''' copy.
    ''' </summary>
    Public Function clone() As yw_dpsljfInfo
        Dim mstream As New System.IO.MemoryStream()
        Dim context As New System.Runtime.Serialization.StreamingContext(System.Runtime.Serialization.StreamingContextStates.Clone)
        Dim formatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter(Nothing, context)
        formatter.Serialize(mstream, Me)
        mstream.Seek(0, System.IO.SeekOrigin.Begin)
        ' VB names are case-insensitive, so this assignment sets the return value of clone.
        Clone = CType(formatter.Deserialize(mstream), yw_dpsljfInfo)
        mstream.Close()
    End Function
    #End Region

    #Region "修改数据"


    ''' <summary>
    ''' These wrappers return Object and differ only in which ValueOne part they ask getValueS for.
    ''' </summary>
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
    ''' Matches sName to a property name without regard to case. It returns Nothing when no property
    ''' matches, so a misspelt column name reads as Nothing rather than raising an error.
    ''' </summary>
    Public Function getValueS(ByVal sName As String, ByVal GetValueOne As ValueOne)
        Dim getPIs() As System.Reflection.PropertyInfo = Me.GetType().GetProperties()
        Dim PI As System.Reflection.PropertyInfo
        For Each PI In getPIs
            If UCase(PI.Name) = UCase(sName) Then
                Dim InfoNow As InfoBase = CType(PI.GetValue(Me, Nothing), InfoBase)
                Select Case GetValueOne
                    Case ValueOne.Value
                        Return InfoNow.value
                    Case ValueOne.OldValue
                        Return InfoNow.oldvalue
                    Case ValueOne.ValueType
                        Return InfoNow.valueType
                    Case ValueOne.Descriptor
                        Return InfoNow.Descriptor
                    Case ValueOne.FieldName
                        Return InfoNow.fieldName
                    Case ValueOne.Visible
                        Return InfoNow.visible
                    Case ValueOne.IsChanged
                        Return InfoNow.isChanged
                    Case Else
                End Select
            End If
        Next
        Return Nothing
    End Function


    ''' <summary>
    ''' Selects which part of an InfoBase getValueS returns.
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
    #End Region

    #Region "数据库语句"
    ''' <summary>
    ''' The chgdate/chgtime stamp and the onlyid rebuild both run before MakeDbInsert reads the
    ''' values. Pass False for either option to keep values already set, for example ones loaded
    ''' through Convert.
    ''' </summary>
    Public Function InsertString(ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate = True Then SetDateTime()
        If dAutoOnlyid = True Then SetOnlyId()
        Return SharedTools.MakeDbInsert(Me, Nothing, sOnlyidList, sNoInsert)
    End Function
    ''' <summary>
    ''' Same as the overload above, but passes sOnlyId through to MakeDbInsert instead of Nothing.
    ''' </summary>
    Public Function InsertString(ByVal sOnlyId As String, ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate = True Then SetDateTime()
        If dAutoOnlyid = True Then SetOnlyId()
        Return SharedTools.MakeDbInsert(Me, sOnlyId, sOnlyidList, sNoInsert)
    End Function
    ''' <summary>
    ''' Passes the caller's update text and where clause to MakeDbUpdate after the optional stamp
    ''' and onlyid rebuild.
    ''' </summary>
    Public Function UpdateString(ByVal sUpdateString As String, ByVal sWhereFieldList As String, ByVal sNoUpDate As String, ByVal sWhere As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate = True Then SetDateTime()
        If dAutoOnlyid = True Then SetOnlyId()
        Return SharedTools.MakeDbUpdate(Me, sUpdateString, sWhereFieldList, sNoUpDate, sWhere)
    End Function
    ''' <summary>
    ''' Leaves the update text and the where clause as Nothing, so MakeDbUpdate works from
    ''' sWhereFieldList alone.
    ''' </summary>
    Public Function UpdateString(ByVal sWhereFieldList As String, ByVal sNoUpDate As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate = True Then SetDateTime()
        If dAutoOnlyid = True Then SetOnlyId()
        Return SharedTools.MakeDbUpdate(Me, Nothing, sWhereFieldList, sNoUpDate, Nothing)
    End Function
    ''' <summary>
    ''' sWhere is untyped. " Where " is added only when the text is non-empty and contains no
    ''' "WHERE" in any case, so "id='5'" gives "Delete from yw_dpsljf  Where id='5'". An empty
    ''' string gives a statement with no condition, which removes every row.
    ''' </summary>
    Public Function DeleteString(ByVal sWhere) As String
        Dim WhereTj As String
        If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
            WhereTj = " Where " + sWhere
        Else
            WhereTj = sWhere
        End If
        Return "Delete from yw_dpsljf " + WhereTj
    End Function
    '数据库语句=================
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
    ''' A Nothing sWhere means the condition is built from matching field and value lists by
    ''' GetSelectWhere. Otherwise sWhere follows the same prefix rule as DeleteString. Any error is
    ''' rethrown as ApplicationException with the original as the inner exception.
    ''' </summary>
    Private Function GetOne(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim WhereTj As String = ""

        Try

            If sWhere Is Nothing = True Then
                WhereTj = SharedTools.GetSelectWhere(sFieldList, sValueList)
            ElseIf UCase(sWhere).Contains("WHERE") = False And sWhere <> "" Then
                WhereTj = " Where " + sWhere
            Else
                WhereTj = sWhere
            End If
            ' "Top 1" limits the result to one row.
            Return "Select Top 1 " + sSelect + " from yw_dpsljf " + WhereTj
        Catch ex As Exception
            Throw New ApplicationException(ex.Message, ex)
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Same where-clause handling as GetOne, but with no row limit.
    ''' </summary>
    Private Function GetMore(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim WhereTj As String = ""
        Try
            If sWhere Is Nothing = True Then
                WhereTj = SharedTools.GetSelectWhere(sFieldList, sValueList)
            ElseIf UCase(sWhere).Contains("WHERE") = False And sWhere <> "" Then
                WhereTj = " Where " + sWhere
            Else
                WhereTj = sWhere
            End If
            Return "Select  " + sSelect + " from yw_dpsljf " + WhereTj
        Catch ex As Exception
            Throw New ApplicationException(ex.Message, ex)
        Finally
        End Try
    End Function


    #End Region

    #Region "转换函数"
    ''' <summary>
    ''' Fills this instance in place and returns Me, not a new object. Column names are lowercased
    ''' because the properties are lowercase and GetProperty matches case. Each value is then read
    ''' from the row by the column's fieldName, so fieldName must name a column in the row.
    ''' </summary>
    Public Function Convert(ByVal dRow As DataRow) As yw_dpsljfInfo
        If dRow Is Nothing = True Then
            Return Nothing
        End If
        Dim hadFill As Boolean = False
        For Each dc As DataColumn In dRow.Table.Columns
            Dim proNow As System.Reflection.PropertyInfo = Me.GetType().GetProperty(LCase(dc.ColumnName))
            If proNow Is Nothing = False Then
                Dim iNow As InfoBase = CType(proNow.GetValue(Me, Nothing), InfoBase)
                iNow.value = dRow.Item(iNow.fieldName)
                ' Setting oldvalue to the same value and clearing isChanged marks the loaded row
                ' as unchanged.
                iNow.oldvalue = dRow.Item(iNow.fieldName)
                iNow.isChanged = False
                iNow.visible = True
                hadFill = True
            End If
        Next
        ' Returns Nothing when no column of the row matched a property, so callers can tell that
        ' nothing was filled.
        If hadFill = True Then
            Return Me
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Each list item is read late-bound through .name and .value; items lacking those members fail
    ''' at run time. Fill and return rules match the DataRow overload.
    ''' </summary>
    Public Function Convert(ByVal Reader As System.Collections.ArrayList) As yw_dpsljfInfo
        If Reader Is Nothing = True Then
            Return Nothing
        End If
        Dim hadFill As Boolean = False
        For i As Integer = 0 To Reader.Count - 1
            Dim proNow As System.Reflection.PropertyInfo = Me.GetType().GetProperty(LCase(Reader.Item(i).name))
            If proNow Is Nothing = False Then
                Dim iNow As InfoBase = CType(proNow.GetValue(Me, Nothing), InfoBase)
                iNow.value = Reader.Item(i).value
                iNow.oldvalue = Reader.Item(i).value
                iNow.isChanged = False
                iNow.visible = True
                hadFill = True
            End If
        Next
        If hadFill = True Then
            Return Me
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Copies the given instance's values into the row through SharedTools.ReturnValue, writing
    ''' only columns that have a matching property.
    ''' </summary>
    Public Sub Convert(ByVal _yw_dpsljfInfo As yw_dpsljfInfo, ByRef dRow As DataRow)
        If dRow Is Nothing = True Then
            Exit Sub
        End If
        Dim hadFill As Boolean = False
        For Each dc As DataColumn In dRow.Table.Columns
            Dim proNow As System.Reflection.PropertyInfo = _yw_dpsljfInfo.GetType().GetProperty(LCase(dc.ColumnName))
            If proNow Is Nothing = False Then
                Dim iNow As InfoBase = CType(proNow.GetValue(_yw_dpsljfInfo, Nothing), InfoBase)
                dRow.Item(iNow.fieldName) = SharedTools.ReturnValue(iNow.value)
            End If
        Next
    End Sub
    #End Region

    #Region "修改字段"
    ''' <summary>
    ''' The name match ignores case and stops at the first match; an unknown name changes nothing
    ''' and raises no error.
    ''' </summary>
    Public Sub SetValue(ByVal sName As String, ByVal value As Object)
        Dim getPIs() As System.Reflection.PropertyInfo = Me.GetType().GetProperties()
        Dim PI As System.Reflection.PropertyInfo
        For Each PI In getPIs
            If UCase(PI.Name) = UCase(sName) Then
                Dim InfoNow As InfoBase = CType(PI.GetValue(Me, Nothing), InfoBase)
                InfoNow.value = value
                Exit Sub
            End If
        Next
    End Sub
    ''' <summary>
    ''' Copies each current value into oldvalue; isChanged is left as it is. CType here fails if any
    ''' public property is not an InfoBase.
    ''' </summary>
    Public Sub AcceptChanges()
        Dim getPIs() As System.Reflection.PropertyInfo = Me.GetType().GetProperties()
        Dim PI As System.Reflection.PropertyInfo
        For Each PI In getPIs
            Dim InfoNow As InfoBase = CType(PI.GetValue(Me, Nothing), InfoBase)
            InfoNow.oldvalue = InfoNow.value
        Next
    End Sub
    ''' <summary>
    ''' Builds the key condition used by CheckString from the GetOnlyId column list.
    ''' </summary>
    Public Function GetOnlyidAnd() As String
        Return SharedTools.MakeOnlyidString(Me, GetOnlyId)
    End Function
    ''' <summary>
    ''' Checks only that the table exists and has at least one row; the row contents are not
    ''' compared with this record.
    ''' </summary>
    Public Function iFExistInTab(ByVal oTab As DataTable) As Boolean
        Dim hadExist As Boolean = False
        If oTab Is Nothing = True Then
            Return hadExist
        End If
        If oTab.Rows.Count <= 0 Then
            Return hadExist
        End If
        Return True
    End Function
    ''' <summary>
    ''' Yields one 'Y' row when a record with the same key columns exists. The result is meant to be
    ''' fed to iFExistInTab.
    ''' </summary>
    Public Function CheckString() As String
        Return "Select Top 1 'Y' from  " & TableName() & " Where " & GetOnlyidAnd()
    End Function
    ''' <summary>
    ''' Builds an update keyed on the GetOnlyId columns with no excluded columns, stamping the date
    ''' and time and rebuilding onlyid.
    ''' </summary>
    Public Function CheckHaveRun() As String
        Return UpdateString(GetOnlyId(), "", True, True)
    End Function
    ''' <summary>
    ''' Builds the matching insert for the case where the check found no row, with the same stamp
    ''' and onlyid rebuild.
    ''' </summary>
    Public Function CheckNoHaveRun() As String
        Return InsertString(GetOnlyId(), "", True, True)
    End Function

    ''' <summary>
    ''' Accepts any object and takes its InfoBase properties by their name. Only value is copied, so
    ''' oldvalue stays and names with no matching property here are skipped.
    ''' </summary>
    Public Sub CopyValuesToMe(ByVal oInfo As Object)
        If oInfo Is Nothing = True Then
            Exit Sub
        End If
        Dim getPIs() As System.Reflection.PropertyInfo = oInfo.GetType().GetProperties()
        Dim PI As System.Reflection.PropertyInfo
        For Each PI In getPIs
            Dim iNow As InfoBase = TryCast(PI.GetValue(oInfo, Nothing), InfoBase)
            If iNow Is Nothing = False Then
                SetValue(iNow.name, iNow.value)
            End If
        Next
    End Sub

	''' <summary>
	''' SetOnlyId, GetOnlyidAnd, CheckHaveRun and CheckNoHaveRun all share this key list; its order
	''' sets the order of the onlyid concatenation.
	''' </summary>
	Public Function GetOnlyId() As String
		Return "id,cid,indexid"
	End Function
    #End Region
End Class
