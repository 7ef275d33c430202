' Represents one row of the yw_dpjeyh table as twelve InfoBase field objects and builds SQL text
' for that row. Each field object holds a value, an old value, a change flag and metadata. Most
' methods reach these objects by reflecting over the class's public properties and matching names
' without regard to case. A caller fills an instance through Convert or SetValue, then calls
' InsertString or UpdateString, which first stamp the change date and time and rebuild onlyid
' before passing the object to SharedTools. AcceptChanges later copies current values into old
' values, and field events are re-raised by the entity itself.
Imports System.IO
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary

''' <summary>
''' The attribute lets clone copy the object through BinaryFormatter, which fails if any object
''' reached from the fields cannot be serialized.
''' </summary>
<Serializable()> _
Public Class yw_dpjeyhInfo 
	''' <summary>
	''' Each backing field holds an InfoBase object rather than a raw value, so the reflection code
	''' below can treat every public property alike.
	''' </summary>
	Private _id As  InfoBase
    Private _pid As  InfoBase
    Private _cid As  InfoBase
    Private _indexid As  InfoBase
    Private _state As  InfoBase
    Private _yhtj As  InfoBase
    Private _yhje As  InfoBase
    Private _iftimes As  InfoBase
    Private _onlyid As  InfoBase
    Private _chgdate As  InfoBase
    Private _chgtime As  InfoBase
    Private _chgmode As  InfoBase
    #Region " 事件 "

    ''' <summary>
    ''' Selects which attribute of a field's InfoBase object getValueS returns. Each getValue*
    ''' wrapper passes one member.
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
    ''' Re-raised from the InfoBase fields by VChanging and VChanged, so a listener on the entity
    ''' hears about edits to any field. NonSerialized keeps subscribers out of the serialized graph
    ''' used by clone.
    ''' </summary>
    <NonSerialized()> Public Event ValueChanging(ByVal FieldName As String, ByVal value As Object)
    <NonSerialized()> Public Event ValueChanged(ByVal FieldName As String, ByVal value As Object)

    ''' <summary>
    ''' Subscribes the entity to both events of every property whose value is an InfoBase. It must
    ''' run after all twelve fields are built, because a property still holding Nothing fails the
    ''' TryCast check and would be skipped silently.
    ''' </summary>
    Private Sub AddEvent()
        Dim pInfo As System.Reflection.PropertyInfo
        Dim FInfo As InfoBase = Nothing
    
        Dim proInfos As System.Reflection.PropertyInfo() = Me.GetType.GetProperties
        For Each pInfo In proInfos
            ' TryCast yields Nothing for any property that is not an InfoBase, so such properties
            ' are ignored rather than throwing.
            FInfo = TryCast(pInfo.GetValue(Me, Nothing), InfoBase)
            If FInfo Is Nothing = False Then
                AddHandler FInfo.ValueChanging, AddressOf VChanging
                AddHandler FInfo.ValueChanged, AddressOf VChanged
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
    Public Property id () As InfoBase
        	Get
                Return _id
        	End Get
        	Set(ByVal Value As InfoBase)
                _id = Value
        	End Set
    End Property

    Public Property pid () As InfoBase
        	Get
                Return _pid
        	End Get
        	Set(ByVal Value As InfoBase)
                _pid = Value
        	End Set
    End Property

    Public Property cid () As InfoBase
        	Get
                Return _cid
        	End Get
        	Set(ByVal Value As InfoBase)
                _cid = Value
        	End Set
    End Property

    Public Property indexid () As InfoBase
        	Get
                Return _indexid
        	End Get
        	Set(ByVal Value As InfoBase)
                _indexid = Value
        	End Set
    End Property

    Public Property state () As InfoBase
        	Get
                Return _state
        	End Get
        	Set(ByVal Value As InfoBase)
                _state = Value
        	End Set
    End Property

    Public Property yhtj () As InfoBase
        	Get
                Return _yhtj
        	End Get
        	Set(ByVal Value As InfoBase)
                _yhtj = Value
        	End Set
    End Property

    Public Property yhje () As InfoBase
        	Get
                Return _yhje
        	End Get
        	Set(ByVal Value As InfoBase)
                _yhje = Value
        	End Set
    End Property

    Public Property iftimes () As InfoBase
        	Get
                Return _iftimes
        	End Get
        	Set(ByVal Value As InfoBase)
                _iftimes = Value
        	End Set
    End Property

    Public Property onlyid () As InfoBase
        	Get
                Return _onlyid
        	End Get
        	Set(ByVal Value As InfoBase)
                _onlyid = Value
        	End Set
    End Property

    Public Property chgdate () As InfoBase
        	Get
                Return _chgdate
        	End Get
        	Set(ByVal Value As InfoBase)
                _chgdate = Value
        	End Set
    End Property

    Public Property chgtime () As InfoBase
        	Get
                Return _chgtime
        	End Get
        	Set(ByVal Value As InfoBase)
                _chgtime = Value
        	End Set
    End Property

    Public Property chgmode () As InfoBase
        	Get
                Return _chgmode
        	End Get
        	Set(ByVal Value As InfoBase)
                _chgmode = Value
        	End Set
    End Property
    ''' <summary>
    ''' Writes the current local date as yyyy-MM-dd and the time as 24-hour HH:mm:ss, using one
    ''' DateTime.Now reading so the two parts agree.
    ''' </summary>
    Public Sub SetDateTime()
        Dim dNow As DateTime = DateTime.Now
        _chgdate.value = Format(dNow, "yyyy-MM-dd")
        _chgtime.value = Format(dNow, "HH:mm:ss")
        ' The change flags are cleared after assignment, so isChanged does not report the
        ' automatic stamp as a field edit.
        _chgdate.isChanged = False
        _chgtime.isChanged = False
    End Sub
    ''' <summary>
    ''' Rebuilds onlyid by joining, with no separator, the ToString of each value named in
    ''' GetOnlyId. For example, id "A1", cid "C2" and indexid 3 give "A1C23".
    ''' </summary>
    Public Sub SetOnlyId()
        Dim Ids() As String = GetOnlyId.Split(",")
        Dim Id As String
        ' Resetting to empty first keeps repeated calls from appending onto an earlier key.
        _onlyid.value = ""
        For Each Id In Ids
            ' getValue returns Nothing for a name that matches no property, so each entry in
            ' GetOnlyId must name an existing property, or ToString fails.
            _onlyid.value = _onlyid.value + getValue(Id).ToString
        Next

    End Sub
    ''' <summary>
    ''' Builds all twelve fields with their defaults and leaves chgdate and chgtime at their fixed
    ''' initial text rather than the current time.
    ''' </summary>
    Public Sub New()
		_id = New InfoBase("id", "id", "", "自身的ID")
            _pid = New InfoBase("pid", "pid", "", "父级ID")
            _cid = New InfoBase("cid", "cid", "", "子级ID")
            _indexid = New InfoBase("indexid", "indexid", 0, "顺序ID")
            _state = New InfoBase("state", "state", "", "本业务状态[Y/N]")
            _yhtj = New InfoBase("yhtj", "yhtj", 0, "优惠条件金额")
            _yhje = New InfoBase("yhje", "yhje", 0, "优惠金额(正为加负为减)")
            _iftimes = New InfoBase("iftimes", "iftimes", "", "是否多重优惠(成倍优惠)")
            _onlyid = New InfoBase("onlyid", "onlyid", "", "唯一值")
            _chgdate = New InfoBase("chgdate", "chgdate", "2000-01-01", "更新日期")
            _chgtime = New InfoBase("chgtime", "chgtime", "00:00:00", "更新时间")
            _chgmode = New InfoBase("chgmode", "chgmode", "N", "更新模式(N=New,C=Chg)")
        AddEvent()
    End Sub
    ''' <summary>
    ''' Same field setup as New(). When dDate is True, it also stamps the current date and time
    ''' before the events are wired.
    ''' </summary>
    Public Sub New(ByVal dDate As Boolean)
		_id = New InfoBase("id", "id", "", "自身的ID")
            _pid = New InfoBase("pid", "pid", "", "父级ID")
            _cid = New InfoBase("cid", "cid", "", "子级ID")
            _indexid = New InfoBase("indexid", "indexid", 0, "顺序ID")
            _state = New InfoBase("state", "state", "", "本业务状态[Y/N]")
            _yhtj = New InfoBase("yhtj", "yhtj", 0, "优惠条件金额")
            _yhje = New InfoBase("yhje", "yhje", 0, "优惠金额(正为加负为减)")
            _iftimes = New InfoBase("iftimes", "iftimes", "", "是否多重优惠(成倍优惠)")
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
	''' The leading and trailing spaces let callers concatenate the name between keywords without
	''' adding spaces of their own, as CheckString does.
	''' </summary>
	Public Function TableName() As String
        Return " yw_dpjeyh "
    End Function
    ''' <summary>
    ''' Makes a deep copy by serializing the whole object graph into memory and reading it back.
    ''' BinaryFormatter builds the copy without calling New, so AddEvent is not run for it.
    ''' </summary>
    Public Function clone() As yw_dpjeyhInfo
        Dim MemStream As New MemoryStream
        Dim ctx As New StreamingContext(StreamingContextStates.Clone)
        Dim BinFormat As New BinaryFormatter(Nothing, ctx)

        BinFormat.Serialize(MemStream, Me)
        ' Serialize leaves the stream position at the end. Rewinding is needed before Deserialize
        ' can read the data written.
        MemStream.Seek(0, SeekOrigin.Begin)
        clone = CType(BinFormat.Deserialize(MemStream), yw_dpjeyhInfo)
        MemStream.Close()

    End Function
    Public Function getValue(ByVal sName As String) As Object
        Return Me.getValueS(sName, ValueOne.Value)
    End Function
    Public Function getOldValue(ByVal sName As String) As Object
        Return Me.getValueS(sName, ValueOne.OldValue)
    End Function
    Public Function getValueDescriptor(ByVal sName As String) As Object
        Return Me.getValueS(sName, ValueOne.Descriptor)
    End Function
    Public Function getValueVisible(ByVal sName As String) As Object
        Return Me.getValueS(sName, ValueOne.Visible)
    End Function
    Public Function getValueFieldName(ByVal sName As String) As Object
        Return Me.getValueS(sName, ValueOne.FieldName)
    End Function
    Public Function getValueIsChanged(ByVal sName As String) As Object
        Return Me.getValueS(sName, ValueOne.IsChanged)
    End Function
    Public Function getValueType(ByVal sName As String) As Object
        Return Me.getValueS(sName, ValueOne.ValueType)
    End Function
    ''' <summary>
    ''' Finds the public property whose name equals sName without regard to case, then returns the
    ''' attribute that GetValueOne selects. For example, ("INDEXID", ValueOne.OldValue) returns the
    ''' old value of the indexid field. Nothing is returned when no property matches.
    ''' </summary>
    Public Function getValueS(ByVal sName As String, ByVal GetValueOne As ValueOne) As Object
        Dim pInfo As System.Reflection.PropertyInfo
        Dim FInfo As InfoBase
        Dim proInfos As System.Reflection.PropertyInfo() = Me.GetType.GetProperties
        For Each pInfo In proInfos
            If UCase(pInfo.Name) = UCase(sName) Then		
                FInfo = pInfo.GetValue(Me, Nothing)
                Select Case GetValueOne
                    Case ValueOne.Value
                        Return FInfo.value
                    Case ValueOne.OldValue
                        Return FInfo.oldvalue
                    Case ValueOne.ValueType
                        Return FInfo.valueType
                    Case ValueOne.Descriptor
                        Return FInfo.Descriptor
                    Case ValueOne.FieldName
                        Return FInfo.fieldName
                    Case ValueOne.Visible
                        Return FInfo.visible
                    Case ValueOne.IsChanged
                        Return FInfo.isChanged
                End Select
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Stamps the date and time and rebuilds onlyid before building the SQL, so the generated
    ''' insert carries the fresh values. This overload passes Nothing as the sOnlyId argument to
    ''' MakeDbInsert.
    ''' </summary>
    Public Function InsertString(ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then SetDateTime()
        If dAutoOnlyid Then SetOnlyId()
        Return SharedTools.MakeDbInsert(Me, Nothing, sOnlyidList, sNoInsert)
    End Function
    ''' <summary>
    ''' Same as the overload above, but it forwards the caller's sOnlyId to MakeDbInsert.
    ''' </summary>
    Public Function InsertString(ByVal sOnlyId As String, ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then SetDateTime()
        If dAutoOnlyid Then SetOnlyId()
        Return SharedTools.MakeDbInsert(Me, sOnlyId, sOnlyidList, sNoInsert)
    End Function

    ''' <summary>
    ''' 返回更新SQL
    ''' </summary>
    ''' <param name="sUpdateString">更新的字符串:（Update yw_dpjeyh ）</param>
    ''' <param name="sWhereFieldList">出现在更新记录是WHERE部分的字段(有则必须传入,可为空),一般为唯一性字段</param>
    ''' <param name="sNoUpDate">不在更新之列的字段(以,分隔),可为空</param>
    ''' <param name="sWhere">条件，如果不传,以唯一性字段为条件更新,所以唯一性字段必须有值!</param>
    ''' <param name="dAutoChgDate">是否自动处理加入修改时间和日期,默认为自动处理</param>
    Public Function UpdateString(ByVal sUpdateString As String, ByVal sWhereFieldList As String, ByVal sNoUpDate As String, ByVal sWhere As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then SetDateTime()
        If dAutoOnlyid Then SetOnlyId()
        Return SharedTools.MakeDbUpdate(Me, sUpdateString, sWhereFieldList, sNoUpDate, sWhere)
    End Function
    ''' <summary>
    ''' 返回更新SQL
    ''' </summary>
    ''' <param name="sWhereFieldList">出现在更新记录是WHERE部分的字段(有则必须传入,可为空),一般为唯一性字段</param>
    ''' <param name="sNoUpDate">不在更新之列的字段(以,分隔),可为空</param>
    Public Function UpdateString(ByVal sWhereFieldList As String, ByVal sNoUpDate As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        ' Passes Nothing for both the update prefix and the explicit where text, leaving
        ' MakeDbUpdate to work from sWhereFieldList alone.
        If dAutoChgDate Then SetDateTime()
        If dAutoOnlyid Then SetOnlyId()
        Return SharedTools.MakeDbUpdate(Me, Nothing, sWhereFieldList, sNoUpDate, Nothing)
    End Function

    ''' <summary>
    ''' 返回删除SQL
    ''' </summary>
    ''' <param name="sWhere">参数条件，可为空字符串(但是慎用)</param>
    Public Function DeleteString(ByVal sWhere) As String
        Dim sSql As String
        ' Prefixes " Where " only when the text is non-empty and does not already contain WHERE in
        ' any case. For example, "id='1'" becomes " Where id='1'". Empty text adds no condition,
        ' so the delete statement applies to every row.
        If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
            sSql = " Where " + sWhere
        Else
            sSql = sWhere
        End If
        Return "Delete from yw_dpjeyh " + sSql
    End Function

    ''' <summary>
    ''' 取单记录用的SQL
    ''' </summary>
    ''' <param name="sSelect">需要取的字段名(以,分隔)，将在前面加上select,如果传入，字段和字段值不能传</param>
    ''' <param name="sWhere">取数所用的WHERE之后的字符串,包括Where</param>
    ''' <returns></returns>
    ''' <remarks>一般是用在存储过程中</remarks>
    Public Function GetOneString(ByVal sSelect As String, ByVal sWhere As String) As String
        ' Passes Nothing as sWhere so that GetOne takes its field/value branch; the other overload
        ' passes Nothing for the lists instead.
        Return GetOne(sSelect, sWhere, Nothing, Nothing)
    End Function
    ''' <summary>
    ''' 取单记录用的SQL
    ''' </summary>
    ''' <param name="sSelect">需要取的字段名(以,分隔)，将在前面加上select,如果传入，字段和字段值不能传</param>
    ''' <param name="sFieldList">用为WHERE条件的字段(以,分隔)</param>
    ''' <param name="sValueList">用为WHERE条件的参数值(以,分隔)</param>
    ''' <returns></returns>
    ''' <remarks>一般是用在存储过程中</remarks>
    Public Function GetOneString(ByVal sSelect As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Return GetOne(sSelect, Nothing, sFieldList, sValueList)
    End Function
    ''' <summary>
    ''' 取记录用的SQL
    ''' </summary>
    ''' <param name="sSelect">需要取的字段名(以,分隔)，将在前面加上select</param>
    ''' <param name="sWhere">取数所用的WHERE之后的字符串，包括Where</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetMoreString(ByVal sSelect As String, ByVal sWhere As String) As String
        Return GetMore(sSelect, sWhere, Nothing, Nothing)
    End Function
    ''' <summary>
    ''' 取记录用的SQL
    ''' </summary>
    ''' <param name="sSelect">需要取的字段名(以,分隔)，将在前面加上select</param>
    ''' <param name="sFieldList">用为WHERE条件的字段(以,分隔)</param>
    ''' <param name="sValueList">用为WHERE条件的参数值(以,分隔)</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetMoreString(ByVal sSelect As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Return GetMore(sSelect, Nothing, sFieldList, sValueList)
    End Function
    ''' <summary>
    ''' 取单记录用的SQL
    ''' </summary>
    ''' <param name="sSelect">需要取的字段名(以,分隔)，将在前面加上select,如果传入，字段和字段值不能传</param>
    ''' <param name="sFieldList">用为WHERE条件的字段(以,分隔)</param>
    ''' <param name="sValueList">用为WHERE条件的参数值(以,分隔)</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetOne(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        ' GetOne and GetMore build the where clause identically and differ only in the Top 1 limit
        ' in the select text.
        Dim sSql As String
        Dim sWhereP As String = ""
        Try
            ' A Nothing sWhere means the clause comes from the paired field and value lists
            ' through SharedTools.GetSelectWhere. An empty string instead yields no condition at
            ' all.
            If sWhere Is Nothing Then
                sWhereP = SharedTools.GetSelectWhere(sFieldList, sValueList)
            Else
                If UCase(sWhere).Contains("WHERE") = False And sWhere <> "" Then
                    sWhereP = " Where " + sWhere
                Else
                    sWhereP = sWhere
                End If
            End If
            sSql = "Select Top 1 " + sSelect + " from yw_dpjeyh " + sWhereP
            Return sSql
        Catch ex As Exception
            ' Any failure, including one inside GetSelectWhere, is rethrown as an
            ' ApplicationException that keeps the original exception as its inner exception.
            Throw New ApplicationException(ex.Message, ex)
        Finally
        End Try
    End Function
    ''' <summary>
    ''' 取单记录用的SQL
    ''' </summary>
    ''' <param name="sSelect">需要取的字段名(以,分隔)，将在前面加上select</param>
    ''' <param name="sFieldList">用为WHERE条件的字段(以,分隔)</param>
    ''' <param name="sValueList">用为WHERE条件的参数值(以,分隔)</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetMore(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim sSql As String
        Dim sWhereP As String = ""
        Try
            If sWhere Is Nothing Then
                sWhereP = SharedTools.GetSelectWhere(sFieldList, sValueList)
            Else
                If UCase(sWhere).Contains("WHERE") = False And sWhere <> "" Then
                    sWhereP = " Where " + sWhere
                Else
                    sWhereP = sWhere
                End If
            End If
            sSql = "Select  " + sSelect + " from yw_dpjeyh " + sWhereP
            Return sSql
        Catch ex As Exception
            Throw New ApplicationException(ex.Message, ex)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' 将DRow值转入实体对象中
    ''' </summary>
    ''' <param name="dRow">数据据表中某一行</param>
    ''' <returns>如果返回null,传入的row为null，如果返回对象，里面有值</returns>
    Public Function Convert(ByVal dRow As System.Data.DataRow) As yw_dpjeyhInfo
        ' Fills this instance in place and returns Me rather than a new object. A column whose
        ' lowercased name matches no property is ignored.
        If dRow Is Nothing Then Return Nothing
        Dim dColumn As System.Data.DataColumn
        Dim sName As String
        Dim FInfo As InfoBase
        Dim pInfo As System.Reflection.PropertyInfo
        Dim dCan As Boolean = False

        For Each dColumn In dRow.Table.Columns
            sName = LCase(dColumn.ColumnName)
            ' GetProperty matches names case-sensitively, and every property here is lowercase, so
            ' lowercasing the column name lets columns such as "ID" match.
            pInfo = Me.GetType.GetProperty(sName)
            If pInfo Is Nothing = False Then
                FInfo = pInfo.GetValue(Me, Nothing)
                ' The row is read by the field's fieldName rather than the column name. This works
                ' because every constructor sets fieldName equal to the property name.
                FInfo.value = dRow(FInfo.fieldName)
                FInfo.oldvalue = dRow(FInfo.fieldName)
                ' Value and old value start equal and the change flag is cleared, so freshly
                ' loaded data counts as unchanged.
                FInfo.isChanged = False
                FInfo.visible = True
                dCan = True
            End If
        Next
        ' Returns Nothing when no column matched any property, even though matching fields may
        ' already have been written to Me.
        If dCan Then Return Me Else Return Nothing
    End Function

    ''' <summary>
    ''' 将Reader值转入实体对象中
    ''' </summary>
    ''' <param name="Reader">从数据库存取的reader</param>
    ''' <returns>如果返回null,传入的reader有问题，如果返回对象，里面有值</returns>
    ''' <remarks></remarks>
    Public Function Convert(ByVal Reader As System.Collections.ArrayList) As yw_dpjeyhInfo
        ' Each list item is accessed late-bound through name and value members, so every item must
        ' expose both or the call fails at run time.
        If Reader Is Nothing Then Return Nothing
        Dim i As Integer
        Dim sName As String
        Dim FInfo As InfoBase
        Dim pInfo As System.Reflection.PropertyInfo
        Dim dCan As Boolean = False

        For i = 0 To Reader.Count - 1
            sName = LCase(Reader.Item(i).name)
            pInfo = Me.GetType.GetProperty(sName)
            If pInfo Is Nothing = False Then
                FInfo = pInfo.GetValue(Me, Nothing)
                FInfo.value = Reader.Item(i).value
                FInfo.oldvalue = Reader.Item(i).value
                FInfo.isChanged = False
                FInfo.visible = True
                dCan = True
            End If
        Next
        If dCan Then Return Me Else Return Nothing
    End Function

    ''' <summary>
    ''' 将实体对象转入DataRow中
    ''' </summary>
    ''' <param name="_yw_dpjeyhInfo">实体对象</param>
    ''' <param name="dRow">数据据表中某一行，必须提高</param>
    Public Sub Convert(ByVal _yw_dpjeyhInfo As yw_dpjeyhInfo, ByRef dRow As System.Data.DataRow)
        ' Copies each matching property of the given entity into the row's same-named column,
        ' passing the value through SharedTools.ReturnValue first. Columns without a matching
        ' property are left as they are.
        If dRow Is Nothing Then Exit Sub
        Dim dColumn As System.Data.DataColumn
        Dim sName As String
        Dim FInfo As InfoBase
        Dim pInfo As System.Reflection.PropertyInfo
        Dim dCan As Boolean = False

        For Each dColumn In dRow.Table.Columns
            sName = LCase(dColumn.ColumnName)
            pInfo = _yw_dpjeyhInfo.GetType.GetProperty(sName)
            If pInfo Is Nothing = False Then
                FInfo = pInfo.GetValue(_yw_dpjeyhInfo, Nothing)
                dRow(FInfo.fieldName) = SharedTools.ReturnValue(FInfo.value)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Sets only the value of the first property whose name matches without regard to case. An
    ''' unknown name is ignored without error.
    ''' </summary>
    Public Sub SetValue(ByVal sName As String, ByVal value As Object)

        Dim pInfo As System.Reflection.PropertyInfo
        Dim FInfo As InfoBase
        Dim proInfos As System.Reflection.PropertyInfo() = Me.GetType.GetProperties
        For Each pInfo In proInfos
            If UCase(pInfo.Name) = UCase(sName) Then
                FInfo = pInfo.GetValue(Me, Nothing)
                FInfo.value = value
                Exit Sub
            End If
        Next
    End Sub
    ''' <summary>
    ''' 接受修改,执行这个函数后,所有的isChanged=false,oldvalue=value
    ''' </summary>
    ''' <remarks>一般是在执行数据库成功后执行</remarks>
    Public Sub AcceptChanges()
        ' Works across all properties because all twelve public properties of this class hold
        ' InfoBase objects. Adding a public property of another type would break the assignment
        ' below.
        Dim pInfo As System.Reflection.PropertyInfo
        Dim FInfo As InfoBase
        Dim proInfos As System.Reflection.PropertyInfo() = Me.GetType.GetProperties
        For Each pInfo In proInfos
            FInfo = pInfo.GetValue(Me, Nothing)
            FInfo.oldvalue = FInfo.value
        Next
    End Sub

    ''' <summary>
    ''' 返回唯一性约束的WHERE语句,需要有唯一性约束,而且在程序外执行时唯一性值一定要有值
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetOnlyidAnd() As String
        ' Hands the onlyid field list to SharedTools.MakeOnlyidString to build the condition, so
        ' the id, cid and indexid values need to be set first.
        Return SharedTools.MakeOnlyidString(Me, GetOnlyId)
    End Function

    ''' <summary>
    ''' Returns True whenever the table is non-null and has at least one row. It does not look at
    ''' the row contents or at this entity's values.
    ''' </summary>
    Public Function iFExistInTab(ByVal oTab As DataTable) As Boolean
        Dim dCan As Boolean = False
        If oTab Is Nothing Then Return dCan
        If oTab.Rows.Count <= 0 Then Return dCan
        Return True
    End Function
    ''' <summary>
    ''' Builds a query that returns 'Y' when a row with the same id, cid and indexid exists.
    ''' </summary>
    Public Function CheckString() As String
        Return "Select Top 1 'Y' from  " + TableName() + " Where " + GetOnlyidAnd()
    End Function
    Public Function CheckHaveRun() As String
        ' Two string arguments bind to the overload that takes sWhereFieldList and sNoUpDate, so
        ' the field list from GetOnlyId is passed as sWhereFieldList.
        Return UpdateString(GetOnlyId, "")
    End Function
    Public Function CheckNoHaveRun() As String
        ' With two string arguments, this call binds to the first InsertString overload, so
        ' GetOnlyId becomes sOnlyidList and sNoInsert is empty. Both automatic steps run by
        ' default.
        Return InsertString(GetOnlyId, "")
    End Function
    ''' <summary>
    ''' 将其它对象(继承自InfoBase)的值相同的属性的值，引用过来，不要将
    ''' </summary>
    ''' <param name="oInfo">其只读属性</param>
    ''' <remarks></remarks>
    Public Sub CopyValuesToMe(ByVal oInfo As Object)
        Dim pInfo As System.Reflection.PropertyInfo
        Dim FInfo As InfoBase
        If oInfo Is Nothing Then Exit Sub
        Dim proInfos As System.Reflection.PropertyInfo() = oInfo.GetType.GetProperties
        For Each pInfo In proInfos
            FInfo = TryCast(pInfo.GetValue(oInfo, Nothing), InfoBase)
            If FInfo Is Nothing = False Then
                SetValue(FInfo.name, FInfo.value)
            End If
        Next
    End Sub
    ''' <summary>
    ''' This list drives SetOnlyId, GetOnlyidAnd, CheckString, CheckHaveRun and CheckNoHaveRun. Its
    ''' order fixes the order in which the values are joined into onlyid.
    ''' </summary>
    Public Function GetOnlyId() As String
        Return "id,cid,indexid"
    End Function
End Class
