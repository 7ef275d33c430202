Imports System.ComponentModel
Imports System.Reflection
Imports System.Data


''' <summary>
''' Entity for the Vip_Xz_Items table: each column is held as an InfoBase object behind a property,
''' and reflection over those properties drives event forwarding, lookup by name, DataRow and
''' ArrayList loading, and SQL text building through SharedTools.
''' </summary>
<Serializable()> Public Class Vip_Xz_ItemsInfo
#Region "   全局事件  "
    ''' <summary>
    ''' NonSerialized keeps subscribers of this object out of the binary stream, so a copy made by
    ''' clone starts with no listeners on ValueChanging or ValueChanged.
    ''' </summary>
    <NonSerialized()> Public Event ValueChanging(ByVal FieldName As String, ByVal value As Object)
    <NonSerialized()> Public Event ValueChanged(ByVal FieldName As String, ByVal value As Object)
    ''' <summary>
    ''' Called from both constructors, so it hooks the InfoBase instances present at construction
    ''' time. An InfoBase assigned later through a property setter is not subscribed, and its
    ''' changes are not forwarded.
    ''' </summary>
    Private Sub AddEvent()

        Dim oField As InfoBase = Nothing
        Dim oPInfo As PropertyInfo
        For Each oPInfo In Me.GetType().GetProperties

            ' TryCast skips any public property that does not hold an InfoBase, so only column
            ' objects are wired.
            oField = TryCast(oPInfo.GetValue(Me, Nothing), InfoBase)
            If Not oField Is Nothing Then
                AddHandler oField.ValueChanging, New InfoBase.ValueChangingEventHandler(AddressOf VChanging)
                AddHandler oField.ValueChanged, New InfoBase.ValueChangedEventHandler(AddressOf VChanged)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Forwards a column's ValueChanging unchanged, so a caller can listen on the entity instead of
    ''' on each of the thirteen columns.
    ''' </summary>
    Private Sub VChanging(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanging(FieldName, value)
    End Sub
    Private Sub VChanged(ByVal FieldName As String, ByVal value As Object)


        RaiseEvent ValueChanged(FieldName, value)
    End Sub
#End Region

#Region " DEFINE  "

    ''' <summary>
    ''' Each column property hands out the live InfoBase object, so callers read and write its
    ''' value, oldvalue and flags directly. The setter swaps the whole object and bypasses the
    ''' wiring done by AddEvent.
    ''' </summary>
    Public Property id() As InfoBase
        Get
            Return _id
        End Get
        Set(ByVal Value As InfoBase)
            _id = Value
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

    Public Property field() As InfoBase
        Get
            Return _field
        End Get
        Set(ByVal Value As InfoBase)
            _field = Value
        End Set
    End Property

    Public Property is_not() As InfoBase
        Get
            Return _is_not
        End Get
        Set(ByVal Value As InfoBase)
            _is_not = Value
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

    Public Property defaultvalue() As InfoBase
        Get
            Return _defaultvalue
        End Get
        Set(ByVal Value As InfoBase)
            _defaultvalue = Value
        End Set
    End Property

    Public Property whouse() As InfoBase
        Get
            Return _whouse
        End Get
        Set(ByVal Value As InfoBase)
            _whouse = Value
        End Set
    End Property

    Public Property backcolor() As InfoBase
        Get
            Return _backcolor
        End Get
        Set(ByVal Value As InfoBase)
            _backcolor = Value
        End Set
    End Property

    Public Property focecolor() As InfoBase
        Get
            Return _focecolor
        End Get
        Set(ByVal Value As InfoBase)
            _focecolor = Value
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

    Public Property onlyid() As InfoBase
        Get
            Return _onlyid
        End Get
        Set(ByVal Value As InfoBase)
            _onlyid = Value
        End Set
    End Property


    ''' <summary>
    ''' Backing objects for every column. Their construction arguments repeat the column name except
    ''' the third one, which is empty for most columns and carries a fixed string for is_not,
    ''' backcolor, focecolor, chgdate, chgtime and chgmode.
    ''' </summary>
    Private _id As New InfoBase("id", "id", "", "id")
    Private _type As New InfoBase("type", "type", "", "type")
    Private _field As New InfoBase("field", "field", "", "field")
    Private _is_not As New InfoBase("is_not", "is_not", "N", "is_not")
    Private _ms As New InfoBase("ms", "ms", "", "ms")
    Private _defaultvalue As New InfoBase("defaultvalue", "defaultvalue", "", "defaultvalue")
    Private _whouse As New InfoBase("whouse", "whouse", "", "whouse")
    Private _backcolor As New InfoBase("backcolor", "backcolor", "black", "backcolor")
    Private _focecolor As New InfoBase("focecolor", "focecolor", "white", "focecolor")
    Private _chgdate As New InfoBase("chgdate", "chgdate", "2000-01-01", "chgdate")
    Private _chgtime As New InfoBase("chgtime", "chgtime", "00:00:00", "chgtime")
    Private _chgmode As New InfoBase("chgmode", "chgmode", "N", "chgmode")
    Private _onlyid As New InfoBase("onlyid", "onlyid", "", "onlyid")
    ''' <summary>
    ''' 设置 修改日期=当前时间 
    ''' </summary>
    ''' <remarks>--2008年4月18日</remarks>
    Public Sub SetDateTime()
        ' DateTime.Now is read once, so the date and time parts come from the same instant even
        ' across midnight.
        Dim dNow As DateTime = DateTime.Now
        _chgdate.value = Format(dNow, "yyyy-MM-dd")
        _chgtime.value = Format(dNow, "HH:mm:ss")
        ' Whatever the value setter does to the change flags, both stamp columns end with
        ' isChanged False, so the stamp itself does not appear as an edit.
        _chgdate.isChanged = False
        _chgtime.isChanged = False
    End Sub
    ''' <summary>
    ''' 设置 onlyid  
    ''' </summary>
    ''' <remarks>--2008年4月19日</remarks>
    Public Sub SetOnlyId()

        ' GetOnlyId currently returns "id", so the split gives a single name. With a list such as
        ' "type,field", the values would be joined with no separator, for example "A" and "B"
        ' giving "AB".
        Dim SArr() As String = GetOnlyId().Split(CChar(","))
        Dim sPName As String


        ' Cleared first so repeated calls rebuild the key instead of appending to the previous
        ' one.
        _onlyid.value = ""
        For Each sPName In SArr
            ' A name that matches no property makes getValue return Nothing, and ToString then
            ' throws NullReferenceException.
            _onlyid.value += getValue(sPName).ToString
        Next

    End Sub


#End Region

#Region "  构造函数"

    ''' <summary>
    ''' AddEvent must run after the field initializers, which VB executes before the constructor
    ''' body, so every backing InfoBase already exists when it is wired.
    ''' </summary>
    Public Sub New()
        MyBase.new()
        AddEvent()
    End Sub
    Public Sub New(ByVal dDate As Boolean)
        MyBase.new()
        ' Passing True stamps chgdate and chgtime when the object is created. The insert and
        ' update builders stamp again by default.
        If dDate Then SetDateTime()
        AddEvent()
    End Sub

#End Region

    ''' <summary>
    ''' 获得 类名称
    ''' </summary>
    ''' <returns>--2008年4月18日</returns>
    ''' <remarks></remarks>
    Public Function TableName() As String
        ' The spaces on both sides let callers concatenate the name between keywords without
        ' adding their own, as CheckString does.
        Return " Vip_Xz_Items "
    End Function
    ''' <summary>
    ''' 创建一个副本
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>--2008年4月18日</remarks>
    Public Function clone() As Vip_Xz_ItemsInfo

        ' A deep copy is made by round-tripping through BinaryFormatter, so InfoBase and
        ' everything it holds must be serializable or Serialize throws.
        Dim stream As New IO.MemoryStream()
        Dim formatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter(Nothing, _
        New Runtime.Serialization.StreamingContext(Runtime.Serialization.StreamingContextStates.Clone))
        formatter.Serialize(stream, Me)
        ' The stream is rewound because Deserialize reads from the current position, which sits at
        ' the end after Serialize.
        stream.Seek(0, IO.SeekOrigin.Begin)
        ' Deserialization runs no constructor, so AddEvent is not called on the copy.
        clone = CType(formatter.Deserialize(stream), Vip_Xz_ItemsInfo)
        stream.Close()

    End Function

    ''' <summary>
    ''' 通过属性名称获取值(value)
    ''' </summary>
    ''' <param name="sName">属性名称</param>
    ''' <returns></returns>
    ''' <remarks>--2008年4月18日</remarks>
    Public Overloads Function getValue(ByVal sName As String) As Object
        ' Each getValue* wrapper only chooses which InfoBase member getValueS returns. All of them
        ' return Nothing for an unknown name.
        Return getValueS(sName, ValueOne.Value)
    End Function
    Public Overloads Function getOldValue(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.OldValue)
    End Function
    Public Overloads Function getValueDescriptor(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.Descriptor)
    End Function
    Public Overloads Function getValueVisible(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.Visible)
    End Function
    Public Overloads Function getValueFieldName(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.FieldName)
    End Function
    Public Overloads Function getValueIsChanged(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.IsChanged)
    End Function
    Public Overloads Function getValueType(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.ValueType)
    End Function

    ''' <summary>
    ''' 通过属性名称获取值
    ''' </summary>
    ''' <param name="sName">属性名称</param>
    ''' <param name="GetValueOne">获取属性类型</param>
    ''' <returns>--2008年4月18日</returns>
    ''' <remarks></remarks>
    Public Function getValueS(ByVal sName As String, ByVal GetValueOne As ValueOne) As Object


        Dim O_Class As PropertyInfo
        Dim oField As InfoBase
        For Each O_Class In Me.GetType.GetProperties
            ' The name match ignores case, so "ID", "Id" and "id" all reach the id column. The
            ' scan is linear over all public properties.
            If UCase(O_Class.Name) = UCase(sName) Then

                ' CType, unlike TryCast, throws InvalidCastException if the matched property does
                ' not hold an InfoBase, so every public property must remain an InfoBase.
                oField = CType(O_Class.GetValue(Me, Nothing), InfoBase)
                Select Case GetValueOne
                    Case ValueOne.Value
                        Return oField.value
                    Case ValueOne.OldValue
                        Return oField.oldvalue
                    Case ValueOne.ValueType
                        Return oField.valueType
                    Case ValueOne.Descriptor
                        Return oField.Descriptor
                    Case ValueOne.FieldName
                        Return oField.fieldName
                    Case ValueOne.Visible
                        Return oField.Visible
                    Case ValueOne.IsChanged
                        Return oField.isChanged
                End Select

            End If
        Next

        ' Reached only when no property name matches sName.
        Return Nothing

    End Function
    ''' <summary>
    ''' 获得 insert 语句
    ''' </summary>
    ''' <param name="sOnlyidList">多个属性名(如:filed,ExamType) 以',' 分隔号 生成 onlyid</param>
    ''' <param name="sNoInsert">不insert的属性名称列表（如：id,password）</param>
    ''' <returns>--2008年4月18日</returns>
    ''' <remarks></remarks>
    Public Function InsertString(ByVal sOnlyidList As String, ByVal sNoInsert As String _
        , Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        ' By default the timestamp and onlyid are refreshed before SharedTools builds the
        ' statement, so the generated text carries the current time and the key derived from id.
        If dAutoChgDate = True Then SetDateTime()
        If dAutoOnlyid = True Then SetOnlyId()
        ' Passing Nothing as the onlyid argument separates this overload from the one that takes
        ' an explicit sOnlyId.
        Return SharedTools.MakeDbInsert(Me, Nothing, sOnlyidList, sNoInsert)

    End Function
    ''' <summary>
    ''' 获得 insert 语句
    ''' </summary>
    ''' <param name="sOnlyId">对象onlyid</param>
    ''' <param name="sOnlyidList">多个属性名(如:filed,ExamType) 以',' 分隔号 生成 onlyid</param>
    ''' <param name="sNoInsert">不insert的属性名称列表（如：id,password）</param>
    ''' <returns>--2008年4月18日</returns>
    ''' <remarks></remarks>
    Public Function InsertString(ByVal sOnlyId As String, ByVal sOnlyidList As String, ByVal sNoInsert As String _
        , Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        ' Same steps as the overload above, but the caller's sOnlyId is passed through to
        ' SharedTools.MakeDbInsert.
        If dAutoChgDate = True Then SetDateTime()
        If dAutoOnlyid = True Then SetOnlyId()
        Return SharedTools.MakeDbInsert(Me, sOnlyId, sOnlyidList, sNoInsert)
    End Function
    ''' <summary>
    ''' 获得 update 语句
    ''' </summary>
    ''' <param name="sWhereFieldList">多个属性名(如:filed,ExamType) 以',' 分隔号 生成 where 中的 onlyid</param>
    ''' <param name="sNoUpDate">不update的属性名称列表（如：id,password）</param>
    ''' <param name="sWhere">不update 语句 若是空，则系统自动生成 onlyid 作为 where 语句</param>
    ''' <returns>--2008年4月18日</returns>
    ''' <remarks></remarks>
    Public Function UpdateString(ByVal sUpdateString As String, ByVal sWhereFieldList As String, ByVal sNoUpDate As String _
       , ByVal sWhere As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        ' sUpdateString and sWhere are passed to SharedTools.MakeDbUpdate unchanged. This method
        ' only prepares chgdate, chgtime and onlyid first.
        If dAutoChgDate = True Then SetDateTime()
        If dAutoOnlyid = True Then SetOnlyId()
        Return SharedTools.MakeDbUpdate(Me, sUpdateString, sWhereFieldList, sNoUpDate, sWhere)

    End Function
    ''' <summary>
    ''' 获得 修改内的 where 默认是onlyid 的 update 语句
    ''' </summary>
    ''' <param name="sWhereFieldList">多个属性名(如:filed,ExamType) 以',' 分隔号 生成 update 中的 onlyid</param>
    ''' <param name="sNoUpDate">不update的属性名称列表（如：id,password）</param>
    ''' <returns>--2008年4月18日</returns>
    ''' <remarks></remarks>
    Public Function UpdateString(ByVal sWhereFieldList As String, ByVal sNoUpDate As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate = True Then SetDateTime()
        If dAutoOnlyid = True Then SetOnlyId()
        ' Both the update text and the where clause are left as Nothing, so
        ' SharedTools.MakeDbUpdate builds them from the field lists.
        Return SharedTools.MakeDbUpdate(Me, Nothing, sWhereFieldList, sNoUpDate, Nothing)

    End Function
    ''' <summary>
    ''' 获取 Delete 语句
    ''' </summary>
    ''' <param name="sWhere">删除条件</param>
    ''' <returns>--2008年4月18日</returns>
    ''' <remarks></remarks>
    Public Function DeleteString(ByVal sWhere) As String
        Dim swe As String
        ' VB treats Nothing as equal to "" here, so both skip the prefix. The WHERE test ignores
        ' case and looks for the word anywhere in the text. For example, "id=5" becomes " Where
        ' id=5", while "where id=5" is used as given.
        If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
            swe = " Where " + sWhere
        Else
            swe = CStr(sWhere)
        End If
        ' With an empty condition the result is "Delete from Vip_Xz_Items " with no Where clause.
        Return "Delete from Vip_Xz_Items " + swe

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
    ''' 获得单个实体语句
    ''' </summary>
    ''' <param name="sSelect">Top 1 后的要查询的字段内容</param>
    ''' <param name="sFieldList">多个属性名(如:filed,ExamType) 以',' 分隔号 生成查询的 where语句</param>
    ''' <param name="sWhere">查询的 where 语句</param>
    ''' <param name="sValueList">多个属性值 与 sFieldList 一一对应 以',' 分割（如果 不同姓名不同值，则 sValueList 中相应位置要写""）</param>
    ''' <returns>--2008年4月18日</returns>
    ''' <remarks></remarks>
    Private Function GetOne(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim wStr As String = ""
        Try

            ' Nothing and "" differ here. Nothing builds the condition from sFieldList and
            ' sValueList through SharedTools.GetSelectWhere, while "" falls through to the Else
            ' branch and produces no condition.
            If sWhere Is Nothing Then
                wStr = SharedTools.GetSelectWhere(sFieldList, sValueList)
            ElseIf Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
                wStr = " Where " + sWhere
            Else
                wStr = sWhere
            End If

            ' For example, GetOneString("*", "id=3") gives "Select Top 1 * from Vip_Xz_Items
            ' Where id=3".
            Return "Select Top 1 " + sSelect + " from Vip_Xz_Items " + wStr
        Catch ex As Exception
            ' Any failure is rethrown as ApplicationException with the same message and the
            ' original exception as InnerException.
            Throw New ApplicationException(ex.Message, ex)
        Finally
        End Try

    End Function
    ''' <summary>
    ''' --得到 多个实体语句
    ''' </summary>
    ''' <param name="sSelect">要查询的字段内容</param>
    ''' <param name="sFieldList">多个属性名(如:filed,ExamType) 以',' 分隔号 生成查询的 where语句</param>
    ''' <param name="sWhere">查询的 where 语句</param>
    ''' <param name="sValueList">多个属性值 与 sFieldList 一一对应 以',' 分割（如果 不同姓名不同值，则 sValueList 中相应位置要写""）</param>
    ''' <returns>--2008年4月18日</returns>
    ''' <remarks></remarks>
    Private Function GetMore(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim wStr As String = ""
        Try
            If sWhere Is Nothing Then
                wStr = SharedTools.GetSelectWhere(sFieldList, sValueList)
            ElseIf Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
                wStr = " Where " + sWhere
            Else
                wStr = sWhere
            End If

            ' Same where handling as GetOne, but with no Top 1 limit.
            Return "Select  " + sSelect + " from Vip_Xz_Items " + wStr
        Catch ex As Exception
            Throw New ApplicationException(ex.Message, ex)
        Finally
        End Try

    End Function


    ''' <summary>
    ''' 将 dataTable 赋值到 实体类中
    ''' </summary>
    ''' <param name="dRow">要转换 DataRow</param>
    ''' <returns>返回  Nothing  表示失败 返回 该类的实例  表示成功</returns>
    ''' <remarks>--2008年4月18日</remarks>
    Public Function Convert(ByVal dRow As DataRow) As Vip_Xz_ItemsInfo


        ' This overload fills the current instance and returns Me, so the caller receives the same
        ' object, not a new one.
        If dRow Is Nothing Then Return Nothing

        Dim dColumn As DataColumn
        Dim dConvert As Boolean = False
        Dim oField As InfoBase
        Dim oPInfo As System.Reflection.PropertyInfo

        For Each dColumn In dRow.Table.Columns
            ' GetProperty is case-sensitive, so the column name is lowercased to meet the
            ' all-lowercase property names. A column "ID" maps to id, and columns with no matching
            ' property are skipped.
            oPInfo = Me.GetType().GetProperty(LCase(dColumn.ColumnName))

            If Not oPInfo Is Nothing Then
                oField = CType(oPInfo.GetValue(Me, Nothing), InfoBase)
                ' The cell is read by the InfoBase fieldName, not by the column name that matched.
                ' DataRow.Item throws ArgumentException if that name is not a column of the row.
                oField.value = dRow.Item(oField.fieldName)
                oField.oldvalue = dRow.Item(oField.fieldName)
                ' Value and oldvalue are set equal and isChanged is cleared, so a freshly loaded
                ' entity starts unchanged and visible.
                oField.isChanged = False
                oField.visible = True

                dConvert = True
            End If
        Next
        ' Returns Nothing when no column matched any property, even though the row itself was
        ' valid.
        If dConvert Then Return Me Else Return Nothing
    End Function
    ''' <summary>
    '''  将 DataReader 赋值到 实体类中
    ''' </summary>
    ''' <param name="Reader">转Remoting 时用到的</param>
    ''' <returns>返回nothing 表示失败 返回 该实体类实例 表示成功</returns>
    ''' <remarks></remarks>
    Public Function Convert(ByVal Reader As ArrayList) As Vip_Xz_ItemsInfo
        If Reader Is Nothing Then Return Nothing

        Dim iRow As Integer
        Dim dConvert As Boolean = False
        Dim oField As InfoBase
        Dim oPInfo As System.Reflection.PropertyInfo
        For iRow = 0 To Reader.Count - 1
            ' Late-bound access: each element of Reader must expose name and value members, or the
            ' call fails at run time.
            oPInfo = Me.GetType().GetProperty(LCase(Reader(iRow).name))
            If Not oPInfo Is Nothing Then
                oField = CType(oPInfo.GetValue(Me, Nothing), InfoBase)
                oField.value = Reader(iRow).value
                oField.oldvalue = Reader(iRow).value
                oField.isChanged = False
                oField.visible = True
                dConvert = True
            End If
        Next
        ' Same contract as the DataRow overload: Me if at least one element matched a property,
        ' otherwise Nothing.
        If dConvert Then Return Me Else Return Nothing

    End Function

    ''' <summary>
    ''' 把表赋值到 dataRow 中
    ''' </summary>
    ''' <param name="_Vip_Xz_ItemsInfo">类实例</param>
    ''' <param name="dRow">DataRow</param>
    ''' <remarks>--2008年4月18日</remarks>
    Public Sub Convert(ByVal _Vip_Xz_ItemsInfo As Vip_Xz_ItemsInfo, ByRef dRow As DataRow)
        ' The direction is reversed here: values flow from the given instance into dRow, and this
        ' instance is not read.
        If dRow Is Nothing Then Exit Sub

        Dim dColumn As DataColumn
        Dim dConvert As Boolean = False
        Dim oField As InfoBase
        Dim oPInfo As System.Reflection.PropertyInfo

        For Each dColumn In dRow.Table.Columns
            oPInfo = _Vip_Xz_ItemsInfo.GetType().GetProperty(LCase(dColumn.ColumnName))
            If Not oPInfo Is Nothing Then
                oField = CType(oPInfo.GetValue(_Vip_Xz_ItemsInfo, Nothing), InfoBase)
                ' The value goes through SharedTools.ReturnValue before assignment, and the target
                ' cell is chosen by fieldName.
                dRow.Item(oField.fieldName) = SharedTools.ReturnValue(oField.value)
            End If
        Next


    End Sub
    ''' <summary>
    ''' 设置属性的值 通过属性名称
    ''' </summary>
    ''' <param name="sName">属性名称</param>
    ''' <param name="value">值</param>
    ''' <remarks>--2008年4月18日</remarks>
    Public Sub SetValue(ByVal sName As String, ByVal value As Object)

        Dim O_Class As Reflection.PropertyInfo
        Dim oField As InfoBase
        ' Only the first case-insensitive match is set. An unknown name is ignored without error.
        For Each O_Class In Me.GetType.GetProperties
            If UCase(O_Class.Name) = UCase(sName) Then
                oField = CType(O_Class.GetValue(Me, Nothing), InfoBase)
                oField.value = value

                Exit Sub
            End If
        Next

    End Sub
    ''' <summary>
    ''' 使 实体的 旧值等于 当前值
    ''' </summary>
    ''' <remarks>--2008年4月18日</remarks>
    Public Sub AcceptChanges()
        ' Only oldvalue is overwritten. isChanged is not touched here, unlike in Convert.
        Dim oField As InfoBase
        Dim o_Class As Reflection.PropertyInfo
        For Each o_Class In Me.GetType.GetProperties
            ' CType throws if any public property does not hold an InfoBase, so the class must
            ' expose only column properties.
            oField = CType(o_Class.GetValue(Me, Nothing), InfoBase)
            oField.oldvalue = oField.value
        Next
    End Sub

    ''' <summary>
    ''' 获得 主键 的 and 形式（ ss = value and dd=value) 一般作为其它语句中的 where 条件
    ''' </summary>
    ''' <returns>--2008年4月18日</returns>
    ''' <remarks></remarks>
    Public Function GetOnlyidAnd() As String
        ' Builds the condition from the current values of the key properties named by GetOnlyId,
        ' so SetValue or Convert should run before it.
        Return SharedTools.MakeOnlyidString(Me, GetOnlyId)
    End Function
    ''' <summary>
    ''' 判断表是否存在记录
    ''' </summary>
    ''' <param name="oTab">用于判断的表</param>
    ''' <returns>--2008年4月18日</returns>
    ''' <remarks></remarks>
    Public Function iFExistInTab(ByVal oTab As DataTable) As Boolean

        ' True means only that the table is not Nothing and has at least one row; the row contents
        ' are not examined.
        Dim re As Boolean = False
        If oTab Is Nothing Then Return re
        If oTab.Rows.Count <= 0 Then Return re

        Return True
    End Function

    ''' <summary>
    ''' 获得 检测语句 onlyid=value and  （用于检测是否存在该记录）
    ''' </summary>
    ''' <returns>string</returns>
    ''' <remarks></remarks>
    Public Function CheckString() As String

        ' With TableName included this gives "Select Top 1 'Y' from   Vip_Xz_Items  Where "
        ' followed by the key condition. A returned row can be passed to iFExistInTab.
        Return "Select Top 1 'Y' from  " + TableName() + " Where " + GetOnlyidAnd()

    End Function
    ''' <summary>
    ''' 获取 存在怎样 执行 更新 
    ''' </summary>
    ''' <returns>string</returns>
    ''' <remarks></remarks>
    Public Function CheckHaveRun() As String

        ' Resolves to the two-string UpdateString overload: the where fields are "id" and no
        ' column is excluded. The where clause is left for SharedTools to build from id.
        Return UpdateString(GetOnlyId, "", True, True)

    End Function
    ''' <summary>
    ''' 获取 不存在时 的执行语句
    ''' </summary>
    ''' <returns>string</returns>
    ''' <remarks></remarks>
    Public Function CheckNoHaveRun() As String

        ' The Boolean arguments select the InsertString overload that takes only a list and an
        ' exclusion list, so "id" becomes the onlyid list and no column is excluded.
        Return InsertString(GetOnlyId, "", True, True)

    End Function
    ''' <summary>
    ''' 将 其它类型信息 值 赋到本类中
    ''' </summary>
    ''' <param name="oInfo"></param>
    ''' <remarks>--2008年4月18日</remarks>
    Public Sub CopyValuesToMe(ByVal oInfo As Object)
        ' Source properties are matched by the InfoBase name against this class's property names,
        ' ignoring case. Properties of other types, and names missing here, are skipped.
        If oInfo Is Nothing Then Exit Sub
        Dim oPInfo As Reflection.PropertyInfo
        Dim oField As InfoBase
        For Each oPInfo In oInfo.GetType.GetProperties
            oField = TryCast(oPInfo.GetValue(oInfo, Nothing), InfoBase)
            If Not oField Is Nothing Then SetValue(oField.name, oField.value)
        Next
    End Sub

    Public Function GetOnlyId() As String


        ' Every key-based helper here (SetOnlyId, GetOnlyidAnd, CheckHaveRun, CheckNoHaveRun)
        ' reads this list, so changing it changes all of them together.
        Return "id"
    End Function

    ''' <summary>
    ''' Selects which InfoBase member getValueS returns. The numbers only need to be distinct,
    ''' because the Select Case matches by member.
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
