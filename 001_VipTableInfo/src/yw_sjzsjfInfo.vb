' Holds one record of the yw_sjzsjf table as eleven InfoBase field wrappers and builds the SQL
' text that reads or writes that record. Most methods find a field by scanning the public
' properties through reflection and matching names case-insensitively, so fields can be reached by
' name strings. Insert and update strings are built by SharedTools after the change stamp
' (SetDateTime) and the composite key (SetOnlyId, from the names in GetOnlyId) are refreshed,
' unless the caller turns those steps off. Records are loaded from a DataRow or an ArrayList,
' written back to a DataRow, copied by binary serialization, and forward each field's change
' events as this object's own.
Imports System
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
''' <summary>
''' yw_sjzsjfInfo 的摘要说明
''' </summary>
<Serializable()> _
Public Class yw_sjzsjfInfo
    ''' <summary>
    ''' Both constructors create every wrapper, and the property getters return these same
    ''' instances, so all reflection-based code reaches the fields through the properties. A wrapper
    ''' assigned later through a setter is not hooked up by AddEvent.
    ''' </summary>
    Private _id As InfoBase
    Private _pid As InfoBase
    Private _cid As InfoBase
    Private _indexid As InfoBase
    Private _state As InfoBase
    Private _zsnumber As InfoBase
    Private _zsms As InfoBase
    Private _onlyid As InfoBase
    Private _chgdate As InfoBase
    Private _chgtime As InfoBase
    Private _chgmode As InfoBase
	
	#Region "Need  Add Event"
''' <summary>
''' Re-raised from the field wrappers with the same field name and value, so a caller can subscribe
''' once per record instead of once per field.
''' </summary>
<NonSerialized()> Public Event ValueChanging(ByVal FieldName As String,ByVal value As Object)
<NonSerialized()> Public Event ValueChanged(ByVal FieldName As String,ByVal value As Object)
''' <summary>
''' Must run after all wrappers exist: a property still returning Nothing fails the TryCast and gets
''' no handlers.
''' </summary>
Private Sub AddEvent()
Dim oTemp As InfoBase=Nothing
For Each pInfo As System.Reflection.PropertyInfo In Me.GetType().GetProperties()
oTemp=TryCast(pInfo.GetValue(Me,Nothing),InfoBase)
If Not oTemp Is Nothing Then
AddHandler oTemp.ValueChanging,AddressOf VChanging
AddHandler oTemp.ValueChanged,AddressOf VChanged
End If 
Next
End Sub
Private Sub VChanging(ByVal FieldName As String,ByVal value As Object)
RaiseEvent ValueChanging(FieldName,value)
End Sub
Private Sub VChanged(ByVal FieldName As String,ByVal value As Object)
RaiseEvent ValueChanged(FieldName,value)
End Sub
#End Region
	
	#Region "Property"
    ''' <summary>
    ''' Every public property of this class is typed InfoBase, and getValueS, SetValue,
    ''' AcceptChanges and the Convert methods DirectCast property values to InfoBase. A public
    ''' property of any other type would make AcceptChanges throw InvalidCastException.
    ''' </summary>
    Public Property id() As InfoBase
		Get
			Return _id
		End Get
		Set(ByVal value As InfoBase)
            _id = value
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


    Public Property cid() As InfoBase
		Get
			Return _cid
		End Get
		Set(ByVal value As InfoBase)
            _cid = value
		End Set
	End Property


    Public Property indexid() As InfoBase
		Get
			Return _indexid
		End Get
		Set(ByVal value As InfoBase)
            _indexid = value
		End Set
	End Property


    Public Property state() As InfoBase
		Get
			Return _state
		End Get
		Set(ByVal value As InfoBase)
            _state = value
		End Set
	End Property


    Public Property zsnumber() As InfoBase
		Get
			Return _zsnumber
		End Get
		Set(ByVal value As InfoBase)
            _zsnumber = value
		End Set
	End Property


    Public Property zsms() As InfoBase
		Get
			Return _zsms
		End Get
		Set(ByVal value As InfoBase)
            _zsms = value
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

#End Region


	#Region "设置默认的时间"
    ''' <summary>设置默认的时间</summary>
    Public Sub SetDateTime()
        Dim dNow As DateTime = DateTime.Now
        ' Date and time are stored as formatted strings in separate fields.
        _chgdate.value = Format(dNow, "yyyy-MM-dd")
        _chgtime.value = Format(dNow, "HH:mm:ss")
        ' The stamp is written through value, and isChanged is then cleared on both fields.
        _chgdate.isChanged = False
        _chgtime.isChanged = False
    End Sub
#End Region


#Region "  设置默认的唯一编号   "
    Public Sub SetOnlyId()
        ' Joins the key values with no separator, in the order GetOnlyId lists them: id "A1", cid
        ' "B" and indexid 3 give "A1B3". Every listed name must match a property whose value is
        ' not Nothing, because ToString is called on each result of getValue.
        Dim sList As String = GetOnlyId()
        Dim fLists As [String]() = sList.Split(New [Char]() {","c})
        _onlyid.value = ""
        For Each sField As String In fLists
            _onlyid.value += getValue(sField).ToString()
        Next
    End Sub
#End Region

	#Region "yw_sjzsjf 构造"
    ''' <summary>
    ''' indexid and zsnumber start at 0, chgmode at "N", and the other fields at strings. The change
    ''' stamp keeps its fixed defaults until SetDateTime runs.
    ''' </summary>
    Public Sub New()
        _id = New InfoBase("id", "id", "", "自身的ID")
        _pid = New InfoBase("pid", "pid", "", "父级ID")
        _cid = New InfoBase("cid", "cid", "", "子级ID")
        _indexid = New InfoBase("indexid", "indexid", 0, "顺序ID")
        _state = New InfoBase("state", "state", "", "本业务状态[Y/N]")
        _zsnumber = New InfoBase("zsnumber", "zsnumber", 0, "赠送积分")
        _zsms = New InfoBase("zsms", "zsms", "", "赠送描述")
        _onlyid = New InfoBase("onlyid", "onlyid", "", "唯一值")
        _chgdate = New InfoBase("chgdate", "chgdate", "2000-01-01", "更新日期")
        _chgtime = New InfoBase("chgtime", "chgtime", "00:00:00", "更新时间")
        _chgmode = New InfoBase("chgmode", "chgmode", "N", "更新模式(N=New,C=Chg)")
        ' 添加事件
        AddEvent()
    End Sub
#End Region

	#Region "yw_sjzsjf 构造1"
    ''' <summary>
    ''' Same defaults as the parameterless constructor. Passing True stamps the current date and
    ''' time before the events are hooked up.
    ''' </summary>
    Public Sub New(ByVal dDate As Boolean)
        _id = New InfoBase("id", "id", "", "自身的ID")
        _pid = New InfoBase("pid", "pid", "", "父级ID")
        _cid = New InfoBase("cid", "cid", "", "子级ID")
        _indexid = New InfoBase("indexid", "indexid", 0, "顺序ID")
        _state = New InfoBase("state", "state", "", "本业务状态[Y/N]")
        _zsnumber = New InfoBase("zsnumber", "zsnumber", 0, "赠送积分")
        _zsms = New InfoBase("zsms", "zsms", "", "赠送描述")
        _onlyid = New InfoBase("onlyid", "onlyid", "", "唯一值")
        _chgdate = New InfoBase("chgdate", "chgdate", "2000-01-01", "更新日期")
        _chgtime = New InfoBase("chgtime", "chgtime", "00:00:00", "更新时间")
        _chgmode = New InfoBase("chgmode", "chgmode", "N", "更新模式(N=New,C=Chg)")
        If dDate = True Then
            SetDateTime()
        End If
        ' 添加事件
        AddEvent()
    End Sub
#End Region


#Region " 表名称 yw_sjzsjf"
    Public Function TableName() As String
        ' The leading and trailing spaces let callers such as CheckString concatenate the name
        ' directly between SQL keywords.
        Return " yw_sjzsjf "
    End Function
#End Region


#Region " 复制 yw_sjzsjf "
    Public Function clone() As yw_sjzsjfInfo
        ' Deep copy by round-tripping through binary serialization, so the InfoBase field type
        ' must itself be serializable or Serialize throws. BinaryFormatter does not run New on the
        ' copy, so AddEvent is not called for it here.
        Dim bf As New BinaryFormatter(Nothing, New System.Runtime.Serialization.StreamingContext(System.Runtime.Serialization.StreamingContextStates.Clone))
        Dim ms As New MemoryStream()
        Dim ww As yw_sjzsjfInfo

        ' The events are marked NonSerialized, so objects subscribed to this record are not pulled
        ' into the stream.
        bf.Serialize(ms, Me)
        '串行化为内存流 
        ms.Seek(0, SeekOrigin.Begin)
        '把源流置入首位准备副本 
        ww = DirectCast(bf.Deserialize(ms), yw_sjzsjfInfo)
        '反串行化为 yw_sjzsjfInfo 
        ms.Close()
        Return ww
    End Function

#End Region

#Region " 操作函数 yw_sjzsjf "

#Region " 获取唯一值 yw_sjzsjf "

#Region "     取数据        getValue(ByVal sName As String)         "
    ''' <summary>
    ''' The get* wrappers differ only in which ValueOne member they pass to getValueS.
    ''' </summary>
    Public Function getValue(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.Value)
    End Function
#End Region

#Region "     取旧数据      getOldValue(ByVal sName As String)      "
    Public Function getOldValue(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.OldValue)
    End Function
#End Region

#Region "     取类型        getValueDescriptor(ByVal sName As String)         "
    Public Function getValueDescriptor(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.Descriptor)
    End Function
#End Region

#Region "     取可见        getValueVisible(ByVal sName As String)          "
    Public Function getValueVisible(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.Visible)
    End Function
#End Region

#Region "     取字段名      getValueFieldName(ByVal sName As String)        "
    Public Function getValueFieldName(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.FieldName)
    End Function
#End Region

#Region "     取是否改变    getValueChanged(ByVal sName As String)          "
    Public Function getValueIsChanged(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.IsChanged)
    End Function
#End Region

#Region "     取变量类型    getValueType(ByVal sName As String)         "
    Public Function getValueType(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.ValueType)
    End Function
#End Region

#End Region

    ' 取对象对应的值
    Public Function getValueS(ByVal sName As String, ByVal GetValueOne As ValueOne) As Object
        ' Linear scan of the properties, comparing upper-cased names: "ID", "Id" and "id" all
        ' select the id field. A name with no match falls through to Nothing, and so does an enum
        ' value outside the seven cases.
        For Each pInfo As System.Reflection.PropertyInfo In Me.GetType().GetProperties()
            If UCase(pInfo.Name) = UCase(sName) Then
                Dim oValue As InfoBase = DirectCast(pInfo.GetValue(Me, Nothing), InfoBase)
                Select Case GetValueOne
                    Case ValueOne.Value
                        Return oValue.value
                    Case ValueOne.OldValue
                        Return oValue.oldvalue
                    Case ValueOne.ValueType
                        Return oValue.valueType
                    Case ValueOne.Descriptor
                        Return oValue.Descriptor
                    Case ValueOne.FieldName
                        Return oValue.fieldName
                    Case ValueOne.Visible
                        Return oValue.visible
                    Case ValueOne.IsChanged
                        Return oValue.isChanged
                End Select
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Selects which attribute of an InfoBase getValueS returns. The numeric values are not used by
    ''' the Select Case, which matches by member.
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
#End Region

#Region " 取数据库操作语句 yw_sjzsjf "
#Region " 取插入语句        text insert 类型数据库"
    ''' <summary>
    ''' By default the change stamp and onlyid are refreshed before the text is built, so the
    ''' statement carries them. Pass False to keep values already set. This overload passes Nothing
    ''' where the other passes sOnlyId.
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
#End Region

#Region " 取插入语句 yw_sjzsjf  "
    ''' <summary>
    ''' Same steps as the overload above, with an explicit sOnlyId handed to
    ''' SharedTools.MakeDbInsert.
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
#End Region

#Region " 取更新语句yw_sjzsjf "
    ''' <param name="sWhereFieldList">用哪个字段做条件</param>
    ''' <param name="sNoUpDate">不更新的字段</param>
    Public Function UpdateString(ByVal sUpdateString As String, ByVal sWhereFieldList As String, ByVal sNoUpDate As String, ByVal sWhere As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        ' Refreshes the stamp and key first, in the same way as InsertString, then lets
        ' SharedTools.MakeDbUpdate assemble the statement from the explicit update text and where
        ' clause.
        If dAutoChgDate = True Then
            SetDateTime()
        End If
        If dAutoOnlyid = True Then
            SetOnlyId()
        End If
        Return SharedTools.MakeDbUpdate(Me, sUpdateString, sWhereFieldList, sNoUpDate, sWhere)
    End Function
    ''' <param name="sWhereFieldList">用哪个字段做条件</param>
    ''' <param name="sNoUpDate">不更新的字段</param>
    Public Function UpdateString(ByVal sWhereFieldList As String, ByVal sNoUpDate As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        ' Short form: no explicit update text or where clause, so MakeDbUpdate receives Nothing
        ' for both.
        If dAutoChgDate = True Then
            SetDateTime()
        End If
        If dAutoOnlyid = True Then
            SetOnlyId()
        End If
        Return SharedTools.MakeDbUpdate(Me, Nothing, sWhereFieldList, sNoUpDate, Nothing)
    End Function
#End Region

#Region " 取删除语句yw_sjzsjf "
    Public Function DeleteString(ByVal sWhere) As String
        Dim swhere1 As String
        ' " Where " is prefixed only when the text is non-empty and contains no WHERE in any
        ' letter case. "id='5'" becomes "Delete from yw_sjzsjf  Where id='5'". Empty text yields a
        ' DELETE with no condition, which removes every row.
        If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
            swhere1 = " Where " + sWhere
        Else
            swhere1 = sWhere
        End If
        Return "Delete from yw_sjzsjf " + swhere1
    End Function
#End Region

#Region " 取一条数据语句 yw_sjzsjf "
    Public Function GetOneString(ByVal sSelect As String, ByVal sWhere As String) As String
        ' A Nothing sWhere here takes the field/value branch of GetOne, calling GetSelectWhere
        ' with two Nothing lists.
        Return GetOne(sSelect, sWhere, Nothing, Nothing)
    End Function
    ''' <summary>
    ''' 取一个结果记录
    ''' </summary>
    ''' <param name="sSelect">  select 条件</param>
    ''' <param name="sFieldList">字段列表,用","隔开  </param>
    ''' <param name="sValueList">值列表,用","隔开</param>
    ''' <returns></returns>
    Public Function GetOneString(ByVal sSelect As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Return GetOne(sSelect, Nothing, sFieldList, sValueList)
    End Function
    ''' <summary>
    ''' Exactly one source of the condition is used: the literal sWhere when it is not Nothing, or
    ''' else the field and value lists turned into a condition by SharedTools.GetSelectWhere.
    ''' </summary>
    Private Function GetOne(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim sWhere1 As String = ""
        Try

            If sWhere Is Nothing Then
                sWhere1 = SharedTools.GetSelectWhere(sFieldList, sValueList)
            Else
                If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
                    sWhere1 = " Where " + sWhere
                Else
                    sWhere1 = sWhere
                End If
            End If
            ' "*" with "id='7'" gives "Select Top 1 * from yw_sjzsjf  Where id='7'".
            Return "Select Top 1 " + sSelect + " from yw_sjzsjf " + sWhere1
        Catch ex As Exception
            ' Any failure is rethrown as ApplicationException with the same message and the
            ' original exception as its inner exception.
            Throw New ApplicationException(ex.Message, ex)
        Finally
        End Try
    End Function
#End Region


#Region " 取多条数据语句 yw_sjzsjf     "
    Public Function GetMoreString(ByVal sSelect As String, ByVal sWhere As String) As String
        Return GetMore(sSelect, sWhere, Nothing, Nothing)
    End Function
    ''' <summary>
    ''' 取多个结果记录
    ''' </summary>
    ''' <param name="sSelect">  select 条件</param>
    ''' <param name="sFieldList">字段列表,用","隔开  </param>
    ''' <param name="sValueList">值列表,用","隔开</param>
    ''' <returns></returns>
    Public Function GetMoreString(ByVal sSelect As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Return GetMore(sSelect, Nothing, sFieldList, sValueList)
    End Function
    ''' <summary>
    ''' Same condition handling as GetOne, without the Top 1 limit, so all matching rows are
    ''' selected.
    ''' </summary>
    Private Function GetMore(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim sWhere1 As String = ""
        Try
            If sWhere Is Nothing Then
                sWhere1 = SharedTools.GetSelectWhere(sFieldList, sValueList)
            Else
                If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
                    sWhere1 = " Where " + sWhere
                Else
                    sWhere1 = sWhere
                End If
            End If
            Return "Select  " + sSelect + " from yw_sjzsjf " + sWhere1
        Catch ex As Exception
            Throw New ApplicationException(ex.Message, ex)
        Finally
        End Try
    End Function

#End Region

#End Region

#Region " 取得结构 yw_sjzsjf "

#Region " 从DataRow中取得结构 yw_sjzsjf "
    ''' <summary>
    ''' Fills this instance, not a new one, and returns Me when at least one column matched a
    ''' property, or Nothing when none did.
    ''' </summary>
    Public Function Convert(ByVal dRow As DataRow) As yw_sjzsjfInfo
        If dRow Is Nothing Then
            Return Nothing
        End If
        Dim xSuccess As Boolean = False
        For Each dColumn As DataColumn In dRow.Table.Columns
            ' GetProperty is case-sensitive, so the column name is lower-cased to match the
            ' all-lowercase property names.
            Dim pInfo As System.Reflection.PropertyInfo = Me.GetType().GetProperty(LCase(dColumn.ColumnName))
            If Not pInfo Is Nothing Then
                Dim oValue As InfoBase
                oValue = DirectCast(pInfo.GetValue(Me, Nothing), InfoBase)
                ' The row is indexed by the wrapper's fieldName, not the column name, so that
                ' fieldName must also be a column of the row. A database null arrives as
                ' DBNull.Value.
                oValue.value = dRow(oValue.fieldName)
                ' Value and old value are set equal and isChanged is cleared, so a freshly loaded
                ' record starts out unchanged.
                oValue.oldvalue = dRow(oValue.fieldName)   ' 数据值设置为旧
                oValue.isChanged = False
                oValue.visible = True
                xSuccess = True
            End If
        Next
        If xSuccess = True Then
            Return Me
        End If
        Return Nothing
    End Function
#End Region

#Region " 取得 yw_sjzsjf    从 ArrayList "
    Public Function Convert(ByVal Reader As ArrayList) As yw_sjzsjfInfo
        If Reader Is Nothing Then Return Nothing
        Dim ReadBool As Boolean = False
        For i As Integer = 0 To Reader.Count - 1
            ' Elements are read late-bound, so each one must expose name and value members, or a
            ' MissingMemberException is thrown at run time.
            Dim pInfo As System.Reflection.PropertyInfo = Me.GetType().GetProperty(LCase(Reader(i).name))
            If Not pInfo Is Nothing Then
                Dim oValue As InfoBase
                oValue = DirectCast(pInfo.GetValue(Me, Nothing), InfoBase)
                oValue.value = Reader(i).value
                oValue.oldvalue = Reader(i).value
                oValue.isChanged = False
                oValue.visible = True
                ReadBool = True
            End If
        Next
        If ReadBool Then
            Return Me
        End If
        Return Nothing

    End Function
#End Region

#Region " 转换为DataRow对象 yw_sjzsjf        "
    ''' <summary>
    ''' Reads values from the record passed in, not from Me, and writes only the columns whose
    ''' lower-cased names match a property. Other columns of the row keep their contents.
    ''' </summary>
    Public Sub Convert(ByVal _yw_sjzsjfInfo As yw_sjzsjfInfo, ByRef dRow As DataRow)
        If dRow Is Nothing Then
            Return
        End If
        Dim xSuccess As Boolean = False
        For Each dColumn As DataColumn In dRow.Table.Columns
            Dim pInfo As System.Reflection.PropertyInfo = _yw_sjzsjfInfo.GetType().GetProperty(LCase(dColumn.ColumnName))
            If Not pInfo Is Nothing Then
                Dim oValue As InfoBase
                oValue = DirectCast(pInfo.GetValue(_yw_sjzsjfInfo, Nothing), InfoBase)
                ' Each value passes through SharedTools.ReturnValue before it is stored in the
                ' row.
                dRow(oValue.fieldName) = SharedTools.ReturnValue(oValue.value)
            End If
        Next
    End Sub
#End Region

#End Region


#Region " 给某个值赋值 yw_sjzsjf "
    ''' <summary>
    ''' Only the first case-insensitive match is set, and an unknown name is ignored without an
    ''' error.
    ''' </summary>
    Public Sub SetValue(ByVal sName As String, ByVal value As Object)
        For Each pInfo As System.Reflection.PropertyInfo In Me.GetType().GetProperties()
            If UCase(pInfo.Name) = UCase(sName) Then
                Dim oValue As InfoBase = DirectCast(pInfo.GetValue(Me, Nothing), InfoBase)
                oValue.value = value
                Return
            End If
        Next
    End Sub
#End Region

#Region "  设置全部属性的值改变,即将值设置为旧值    "
    ''' <summary>
    ''' Copies the current value into oldvalue on every field, making the present state the new
    ''' baseline.
    ''' </summary>
    Public Sub AcceptChanges()
        For Each pInfo As System.Reflection.PropertyInfo In Me.GetType().GetProperties()

            Dim oValue As InfoBase = DirectCast(pInfo.GetValue(Me, Nothing), InfoBase)
            oValue.oldvalue = oValue.value
        Next
    End Sub
#End Region

#Region "  取唯一值得字符串      "
    Public Function GetOnlyidAnd() As String
        ' Builds the key condition from the same name list SetOnlyId uses, and CheckString appends
        ' it after Where.
        Return SharedTools.MakeOnlyidString(Me, GetOnlyId)
    End Function
#End Region

#Region "  检查是否有读到数据      "
    ''' <summary>
    ''' Ignores the record's own data. It returns True only for a table that is not Nothing and has
    ''' at least one row.
    ''' </summary>
    Public Function iFExistInTab(ByVal oTab As DataTable) As Boolean
        Dim ss As Boolean = False
        If oTab Is Nothing Then Return ss
        If oTab.Rows.Count <= 0 Then Return ss
        Return True
    End Function
#End Region

#Region "  检查数据库是否已有该记录    "
    Public Function CheckString() As String
        ' The result can be run and then tested with iFExistInTab to learn whether a record with
        ' this key is already stored.
        Return "Select Top 1 'Y' from  " + TableName() + " Where " + GetOnlyidAnd()
    End Function
#End Region

#Region "  检查有的话就更新，没有就插入      "
    ''' <summary>
    ''' The two True arguments refresh the change stamp and onlyid before the statement is built.
    ''' </summary>
    Public Function CheckHaveRun() As String
        ' Returns only the update statement, with the key field list passed as the where-field
        ' list. No existence check runs here.
        Return UpdateString(GetOnlyId(), "", True, True)
    End Function
#End Region

#Region "  检查如果没有就插入,有的话不做任何动作      "
    ''' <summary>
    ''' Binds to the first InsertString overload, with the key list as sOnlyidList and nothing
    ''' excluded. The stamp and onlyid are refreshed, and it returns only the insert statement: no
    ''' existence test runs here.
    ''' </summary>
    Public Function CheckNoHaveRun() As String
        Return InsertString(GetOnlyId(), "", True, True)
    End Function
#End Region

#Region "  复制另外一个对象的值到这个对象  CopyValuesToMe      "
    ''' <summary>
    ''' Accepts any object, reads each of its InfoBase-valued public properties and matches on the
    ''' wrapper's name, not the property name. Only value is copied, and names with no match here
    ''' are skipped by SetValue.
    ''' </summary>
    Public Sub CopyValuesToMe(ByVal oInfo As Object)
        If oInfo Is Nothing Then Return
        For Each pInfo As System.Reflection.PropertyInfo In oInfo.GetType().GetProperties()

            Dim oValue As InfoBase = TryCast(pInfo.GetValue(oInfo, Nothing), InfoBase)
            If Not oValue Is Nothing Then
                SetValue(oValue.name, oValue.value)
            End If
        Next
    End Sub
#End Region

#Region " 取唯一标示    "
    ''' <summary>
    ''' The order of these names fixes the order in which SetOnlyId concatenates the key values.
    ''' </summary>
    Public Function GetOnlyId() As String
        Return "id,cid,indexid"
    End Function
#End Region

End Class
