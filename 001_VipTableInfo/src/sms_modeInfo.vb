' Represents one row of the sms_mode table as ten InfoBase fields, and turns that row into SQL
' text and back. Reflection ties the parts together. The constructors hook each field's change
' events so the record raises them again, and the name-based getters, SetValue, AcceptChanges and
' the Convert overloads all find fields by scanning public properties. Before InsertString or
' UpdateString hand the record to SharedTools, the change date and time are stamped from one clock
' reading and onlyid is rebuilt from the key fields named by GetOnlyId. The select and delete
' builders only build text; they run nothing.
Imports System.Reflection
Imports Microsoft.VisualBasic

''' <summary>
''' Serializable is what lets clone round-trip the record through BinaryFormatter. Every object
''' reachable from the fields must be serializable too, or Serialize throws.
''' </summary>
<System.Serializable()> _
Public Class sms_modeInfo
    '----------------------------------------------------------------------
    'Pro字段: 字段类型，主键,自增等等 取值是 M:主键，I：自增 K:可以为空 F:通用外键 N:非空
    'pKey IDENTITY(1,1) NOT NULL
    '--sms_mode,短信模板定义----------------------------------
    'id , 系统编号,
    'pid , 模板类型,
    'state , 状态,N:正常启用 Y:删除不用
    'name , 模板名称,
    'contents , 模板内容,
    'ms , 说明,
    'onlyid , 唯一ID，自动，长度50+13,
    'chgdate , 修改日期,
    'chgtime , 修改时间,
    'chgmode , 更新模式,1:所有 2:不更新0：不加密 1：只加密密码字段，客户端报表时使用，2：所有字段都不加密 
    '-End--sms_mode
    <NonSerialized()> Public Event ValueChanging(ByVal FieldName As String, ByVal value As Object)
    ''' <summary>
    ''' Both events carry the field name and value passed up from an InfoBase field. NonSerialized
    ''' keeps subscribers out of the serialized stream, so a copy made by clone starts with no
    ''' listeners on these events.
    ''' </summary>
    <NonSerialized()> Public Event ValueChanged(ByVal FieldName As String, ByVal value As Object)
    ''' <summary>
    ''' Walks every public property and subscribes to each one holding an InfoBase, so field-level
    ''' changes surface as this record's events. It runs only from the constructors. An InfoBase put
    ''' in place later through a property setter is not subscribed, and the deserialization inside
    ''' clone does not run a constructor either.
    ''' </summary>
    Private Sub AddEvent()
        Dim iProp As PropertyInfo
        Dim oInfo As InfoBase = Nothing

        For Each iProp In Me.GetType.GetProperties()
            ' TryCast yields Nothing for a property value that is not an InfoBase, so such
            ' properties are skipped rather than throwing.
            oInfo = TryCast(iProp.GetValue(Me, Nothing), InfoBase)
            If oInfo IsNot Nothing Then
                AddHandler oInfo.ValueChanging, AddressOf VChanging
                AddHandler oInfo.ValueChanged, AddressOf VChanged
            End If
        Next
    End Sub
    ''' <summary>
    ''' Re-raises a field's event unchanged; FieldName is what tells listeners which column moved.
    ''' </summary>
    Private Sub VChanging(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanging(FieldName, value)
    End Sub
    Private Sub VChanged(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanged(FieldName, value)
    End Sub

    '----------------------------------------------------------------------

    Private _id As New InfoBase("id", "id", "", "id")
    Public Property id() As InfoBase
        Get
            Return _id
        End Get
        Set(ByVal value As InfoBase)
            _id = value
        End Set
    End Property

    Private _pid As New InfoBase("pid", "pid", "", "pid")
    Public Property pid() As InfoBase
        Get
            Return _pid
        End Get
        Set(ByVal value As InfoBase)
            _pid = value
        End Set
    End Property

    Private _state As New InfoBase("state", "state", "", "state")
    Public Property state() As InfoBase
        Get
            Return _state
        End Get
        Set(ByVal value As InfoBase)
            _state = value
        End Set
    End Property

    Private _name As New InfoBase("name", "name", "", "name")
    Public Property name() As InfoBase
        Get
            Return _name
        End Get
        Set(ByVal value As InfoBase)
            _name = value
        End Set
    End Property

    Private _contents As New InfoBase("contents", "contents", "", "contents")
    Public Property contents() As InfoBase
        Get
            Return _contents
        End Get
        Set(ByVal value As InfoBase)
            _contents = value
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

    ''' <summary>
    ''' Holds the text SetOnlyId builds from the key fields' values. With GetOnlyId returning "id",
    ''' an id of 42 gives "42".
    ''' </summary>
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
    ''' chgdate and chgtime are the only fields built with a non-empty third argument. SetDateTime
    ''' overwrites both values.
    ''' </summary>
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

    Private _chgmode As New InfoBase("chgmode", "chgmode", "", "chgmode")
    Public Property chgmode() As InfoBase
        Get
            Return _chgmode
        End Get
        Set(ByVal value As InfoBase)
            _chgmode = value
        End Set
    End Property

    ''' <summary>
    ''' Reads the clock once, so the date and time come from the same instant. They are formatted as
    ''' yyyy-MM-dd and as HH:mm:ss on a 24-hour clock. Afterwards it resets isChanged on both so the
    ''' stamp itself is not marked as changed.
    ''' </summary>
    Public Sub SetDateTime()
        Dim dNow As DateTime = DateTime.Now
        _chgdate.value = Format(dNow, "yyyy-MM-dd")
        _chgtime.value = Format(dNow, "HH:mm:ss")
        _chgdate.isChanged = False
        _chgtime.isChanged = False
    End Sub
    ''' <summary>
    ''' Splits GetOnlyId on commas and appends each named field's current value as text, with no
    ''' separator. A list of "id,name" holding 7 and "abc" would give "7abc". A name that matches no
    ''' property makes getValue return Nothing, and a Nothing value throws on ToString.
    ''' </summary>
    Public Sub SetOnlyId()
        Dim sOnlyIdField As String
        Dim sOnlys() As String
        Dim sOnly As String
        sOnlyIdField = GetOnlyId()
        sOnlys = sOnlyIdField.Split(","c)
        ' Clearing first matters because the loop appends; without it a second call would repeat
        ' the text.
        _onlyid.value = ""
        For Each sOnly In sOnlys
            _onlyid.value += getValue(sOnly).ToString
        Next
    End Sub

    Sub New()
        AddEvent()
    End Sub
    ''' <summary>
    ''' Stamps the date and time before AddEvent runs, so anything those assignments raise reaches
    ''' no forwarder yet.
    ''' </summary>
    Sub New(ByVal dDate As Boolean)
        If dDate Then SetDateTime()
        AddEvent()
    End Sub

    ''' <summary>
    ''' 取出那个表名字
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function TableName() As String
        ' Padded with spaces so callers such as CheckString can concatenate it between keywords
        ' without adding their own.
        Return " sms_mode "
    End Function

    ''' <summary>
    ''' 克隆一个对象,深度Copy
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function clone() As sms_modeInfo
        ' Makes a deep copy by serializing the whole object graph to memory and reading it back,
        ' so the copy's InfoBase fields are separate objects from this one's. The stream is
        ' rewound before Deserialize because Serialize leaves the position at the end.
        Dim oStream As New IO.MemoryStream
        Dim formatter As New System.Runtime.Serialization. _
          Formatters.Binary.BinaryFormatter( _
             Nothing, New Runtime.Serialization.StreamingContext( _
             Runtime.Serialization.StreamingContextStates.Clone))
        formatter.Serialize(oStream, Me)
        oStream.Seek(0, System.IO.SeekOrigin.Begin)
        clone = CType(formatter.Deserialize(oStream), sms_modeInfo)
        oStream.Close()

    End Function

    ''' <summary>
    ''' Each of these getters picks one InfoBase member through ValueOne; the lookup rules live in
    ''' getValueS.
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
    ''' Scans the public properties for one whose name matches sName ignoring case, so "NAME" and
    ''' "name" both reach the name field. It then returns the member chosen by GetValueOne. The
    ''' CType holds because every public property of this class is an InfoBase.
    ''' </summary>
    Public Function getValueS(ByVal sName As String, ByVal GetValueOne As ValueOne) As Object
        Dim oInfo As InfoBase
        Dim iProp As PropertyInfo
        For Each iProp In Me.GetType.GetProperties()
            If UCase(iProp.Name) = UCase(sName) Then
                oInfo = CType(iProp.GetValue(Me, Nothing), InfoBase)
                Select Case GetValueOne
                    Case ValueOne.Value
                        Return oInfo.value
                    Case ValueOne.OldValue
                        Return oInfo.oldvalue
                    Case ValueOne.ValueType
                        Return oInfo.valueType
                    Case ValueOne.Descriptor
                        Return oInfo.Descriptor
                    Case ValueOne.FieldName
                        Return oInfo.fieldName
                    Case ValueOne.Visible
                        Return oInfo.visible
                    Case ValueOne.IsChanged
                        Return oInfo.isChanged
                End Select
            End If
        Next

        ' Reached for an unknown name or for a ValueOne number outside the seven cases. This is
        ' the same result a field holding Nothing gives for Value.
        Return Nothing

    End Function

    ''' <summary>
    '''  取出插入数据库的语句
    ''' </summary>
    ''' <param name="sOnlyidList">唯一ID字段集合，用于更新数时指定唯一ID字段，字符串以','分割，如:'id,name'</param>
    ''' <param name="sNoInsert">不插入的字段</param>
    ''' <param name="dAutoOnlyid">是否自动加入唯一ID，默认是</param>
    ''' <param name="dAutoChgDate">是否自动加入更新日期和时间，默认是</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function InsertString(ByVal sOnlyidList As String, ByVal sNoInsert As String, _
           Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        ' The date is stamped before the id is rebuilt, and both happen before SharedTools builds
        ' the statement, so the insert carries the fresh values. Passing False for either flag
        ' keeps whatever the fields already hold.
        If dAutoChgDate = True Then Me.SetDateTime()
        If dAutoOnlyid = True Then Me.SetOnlyId()
        ' Passes Nothing for sOnlyId, the argument the longer overload takes from its caller.
        Return SharedTools.MakeDbInsert(Me, Nothing, sOnlyidList, sNoInsert)
    End Function
    ''' <summary>
    '''  取出插入数据库的语句
    ''' </summary>
    ''' <param name="sOnlyId">唯一ID，如果为空，查找配置的唯一ID来进行，多个字段时用逗号','分割</param>
    ''' <param name="sOnlyidList">唯一ID字段集合，用于更新数时指定唯一ID字段，字符串以','分割，如:'id,name'</param>
    ''' <param name="sNoInsert">不插入的字段</param>
    ''' <param name="dAutoOnlyid">是否自动加入唯一ID，默认是</param>
    ''' <param name="dAutoChgDate">是否自动加入更新日期和时间，默认是</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function InsertString(ByVal sOnlyId As String, ByVal sOnlyidList As String, ByVal sNoInsert As String, _
          Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate = True Then Me.SetDateTime()
        If dAutoOnlyid = True Then Me.SetOnlyId()
        Return SharedTools.MakeDbInsert(Me, sOnlyId, sOnlyidList, sNoInsert)
    End Function

    ''' <summary>
    ''' 生成Update数据的语句
    ''' </summary>
    ''' <param name="sUpdateString">生成更新数据的方式,不填默认是所有字段，1:所有 2:不更新0：不加密 1：只加密密码字段，客户端报表时使用，2:所有字段都不加密 ，也可以填需要更新的字段列表，如："name,ms,pid"</param>
    ''' <param name="sWhereFieldList">生成where语句的字段集合，多个字段用逗号',' 分割</param>
    ''' <param name="sNoUpDate">不更新的字段，多个字段用逗号',' 分割</param>
    ''' <param name="sWhere">如果有这值，直接作为whre条件语句</param>
    ''' <param name="dAutoOnlyid">是否自动加入唯一ID，默认是</param>
    ''' <param name="dAutoChgDate">是否自动加入更新日期和时间，默认是</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function UpdateString(ByVal sUpdateString As String, ByVal sWhereFieldList As String, ByVal sNoUpDate As String, ByVal sWhere As String, _
           Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        ' Uses the same stamping order as InsertString, ahead of SharedTools.MakeDbUpdate.
        If dAutoChgDate = True Then Me.SetDateTime()
        If dAutoOnlyid = True Then Me.SetOnlyId()
        Return SharedTools.MakeDbUpdate(Me, sUpdateString, sWhereFieldList, sNoUpDate, sWhere)
    End Function

    ''' <summary>
    ''' 生成Update数据的语句
    ''' </summary>
    ''' <param name="sWhereFieldList">生成where语句的字段集合，多个字段用逗号',' 分割</param>
    ''' <param name="sNoUpDate">不更新的字段，多个字段用逗号',' 分割</param>
    ''' <param name="dAutoOnlyid">是否自动加入唯一ID，默认是</param>
    ''' <param name="dAutoChgDate">是否自动加入更新日期和时间，默认是</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function UpdateString(ByVal sWhereFieldList As String, ByVal sNoUpDate As String, _
           Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate = True Then Me.SetDateTime()
        If dAutoOnlyid = True Then Me.SetOnlyId()
        ' Passes Nothing for both the update mode and the direct where text, so only the two field
        ' lists reach SharedTools.
        Return SharedTools.MakeDbUpdate(Me, Nothing, sWhereFieldList, sNoUpDate, Nothing)
    End Function

    ''' <summary>
    ''' 生成Delete语句
    ''' </summary>
    ''' <param name="sWhere">Delete删除的条件语句</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DeleteString(ByVal sWhere) As String
        ' sWhere has no declared type, so it arrives as Object and UCase and the comparison work
        ' late-bound. Text that already contains WHERE, in any case and at any position, is used
        ' as it is. Other non-empty text gets " Where " prepended, so "id=5" gives "Delete from
        ' sms_mode  Where id=5". An empty string yields a statement with no condition.
        Dim sWhereStr As String
        If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
            sWhereStr = " Where " + sWhere
        Else
            sWhereStr = sWhere
        End If
        Return "Delete from sms_mode " + sWhereStr
    End Function

    ''' <summary>
    ''' 生成读取第一行的语句
    ''' </summary>
    ''' <param name="sSelect">select的字段列表，不含select关键字</param>
    ''' <param name="sWhere">Where的条件，不含Where关键字，等于空时，自动用配置的唯一ID放入Where条件</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetOneString(ByVal sSelect As String, ByVal sWhere As String) As String
        ' Passes the where text with Nothing for both lists, so GetOne takes its text branch.
        Return GetOne(sSelect, sWhere, Nothing, Nothing)
    End Function
    ''' <summary>
    ''' 生成读取第一行的语句
    ''' </summary>
    ''' <param name="sSelect">select的字段列表，不含select关键字</param>
    ''' <param name="sFieldList">Where条件列表的字段集合，用逗号',' 连接</param>
    ''' <param name="sValueList">Where条件列表的值集合，用逗号',' 连接</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetOneString(ByVal sSelect As String, ByVal sFieldList As String, ByVal sValueList As String) As String

        ' Passes Nothing for the where text, which is what sends GetOne to
        ' SharedTools.GetSelectWhere with these lists.
        Return GetOne(sSelect, Nothing, sFieldList, sValueList)
    End Function
    ''' <summary>
    ''' 生成读取很多行的语句
    ''' </summary>
    ''' <param name="sSelect">select的字段列表，不含select关键字</param>
    ''' <param name="sWhere">Where的条件，不含Where关键字，等于空时，自动用配置的唯一ID放入Where条件</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetMoreString(ByVal sSelect As String, ByVal sWhere As String) As String
        ' Text branch of GetMore, mirroring the GetOneString overload above.
        Return GetMore(sSelect, sWhere, Nothing, Nothing)
    End Function
    ''' <summary>
    ''' 生成读取很多行的语句
    ''' </summary>
    ''' <param name="sSelect">select的字段列表，不含select关键字</param>
    ''' <param name="sFieldList">Where条件列表的字段集合，用逗号',' 连接</param>
    ''' <param name="sValueList">Where条件列表的值集合，用逗号',' 连接</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetMoreString(ByVal sSelect As String, ByVal sFieldList As String, ByVal sValueList As String) As String

        ' Nothing for the where text routes GetMore to SharedTools.GetSelectWhere.
        Return GetMore(sSelect, Nothing, sFieldList, sValueList)
    End Function
    ''' <summary>
    ''' The condition is chosen by whether sWhere is Nothing, not whether it is empty. Nothing
    ''' builds it from the field and value lists through SharedTools, while an empty string yields
    ''' no condition at all. Non-empty text without WHERE is prefixed as in DeleteString, so
    ''' ("name", "id=3") gives "Select Top 1 name from sms_mode  Where id=3". Any exception is
    ''' rethrown as ApplicationException with the original kept as the inner exception.
    ''' </summary>
    Private Function GetOne(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim sReturn As String
        Dim sWhereStr As String = ""

        Try
            If sWhere Is Nothing Then
                sWhereStr = SharedTools.GetSelectWhere(sFieldList, sValueList)
            Else
                If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
                    sWhereStr = " Where " + sWhere
                Else
                    sWhereStr = sWhere
                End If
            End If

            sReturn = "Select Top 1 " + sSelect + " from sms_mode " + sWhereStr
            Return sReturn
        Catch ex As Exception
            Throw New ApplicationException(ex.Message, ex)
        Finally

        End Try
    End Function
    ''' <summary>
    ''' Follows the same condition rules as GetOne but without Top 1, so every matching row is
    ''' selected. ("*", "state='N'") gives "Select  * from sms_mode  Where state='N'".
    ''' </summary>
    Private Function GetMore(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim sReturn As String
        Dim sWhereStr As String = ""

        Try
            If sWhere Is Nothing Then
                sWhereStr = SharedTools.GetSelectWhere(sFieldList, sValueList)
            Else
                If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
                    sWhereStr = " Where " + sWhere
                Else
                    sWhereStr = sWhere
                End If
            End If

            sReturn = "Select  " + sSelect + " from sms_mode " + sWhereStr
            Return sReturn
        Catch ex As Exception
            Throw New ApplicationException(ex.Message, ex)
        Finally

        End Try
    End Function

    ''' <summary>
    ''' 从Datarow中读取信息
    ''' </summary>
    ''' <param name="dRow">Datarow类型</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Convert(ByVal dRow As DataRow) As sms_modeInfo
        ' Fills this instance in place and returns it rather than a new object. Columns are
        ' matched to properties by the lowercased column name, since GetProperty is case-sensitive
        ' and all properties here are lowercase; columns with no property are skipped. The value
        ' is then read by the field's fieldName, so that name must also exist in the row. Value
        ' and oldvalue are set alike and isChanged is cleared, making the loaded row the unchanged
        ' baseline. A database null arrives as DBNull.Value.
        If dRow Is Nothing Then Return Nothing
        Dim dCol As DataColumn
        Dim dResult As Boolean = False

        Dim o As InfoBase

        For Each dCol In dRow.Table.Columns
            Dim pi As PropertyInfo = Me.GetType.GetProperty(LCase(dCol.ColumnName))
            If Not pi Is Nothing Then
                o = CType(pi.GetValue(Me, Nothing), InfoBase)
                o.value = dRow(o.fieldName)
                o.oldvalue = dRow(o.fieldName)
                o.isChanged = False
                o.visible = True
                dResult = True
            End If
        Next
        ' Nothing is returned only when no column matched a property; in that case no field was
        ' touched.
        If dResult Then
            Return Me
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' 从reader中读取信息
    ''' </summary>
    ''' <param name="Reader">reader类型,ArrayList</param>
    ''' <remarks></remarks>
    Public Function Convert(ByVal Reader As ArrayList) As sms_modeInfo

        ' Works like the DataRow overload but takes names and values from the list elements, in
        ' list order. A later element with the same name overwrites an earlier one. It returns
        ' this instance when at least one element matched a property, otherwise Nothing.
        If Reader Is Nothing Then Return Nothing
        Dim i As Integer
        Dim dResult As Boolean = False
        Dim o As InfoBase
        ' Elements are read late-bound through name and value.
        For i = 0 To Reader.Count - 1
            Dim pi As PropertyInfo = Me.GetType.GetProperty(LCase(Reader(i).name))
            If Not pi Is Nothing Then
                o = CType(pi.GetValue(Me, Nothing), InfoBase)
                o.value = Reader(i).value
                o.oldvalue = Reader(i).value
                o.isChanged = False
                o.visible = True
                dResult = True
            End If
        Next
        If dResult Then
            Return Me
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    '''从实体对象中读取信息
    ''' </summary>
    ''' <param name="_sms_modeInfo">sms_modeInfo对象</param>
    ''' <remarks></remarks>
    Public Sub Convert(ByVal _sms_modeInfo As sms_modeInfo, ByRef dRow As DataRow)
        ' Copies the other record's values into dRow, the reverse direction of the loaders above.
        ' Columns with no matching property keep their contents, and each value passes through
        ' SharedTools.ReturnValue before assignment. A Nothing row makes the call do nothing.
        If dRow Is Nothing Then Exit Sub
        Dim dCol As DataColumn
        Dim dResult As Boolean = False

        For Each dCol In dRow.Table.Columns
            Dim pi As PropertyInfo = _sms_modeInfo.GetType.GetProperty(LCase(dCol.ColumnName))
            If Not pi Is Nothing Then
                Dim o As InfoBase
                o = CType(pi.GetValue(_sms_modeInfo, Nothing), InfoBase)
                dRow(o.fieldName) = SharedTools.ReturnValue(o.value)
            End If
        Next
    End Sub
    ''' <summary>
    '''  设置指定字段的值
    ''' </summary>
    ''' <param name="sName">字段名称</param>
    ''' <param name="value">值</param>
    ''' <remarks></remarks>
    Public Sub SetValue(ByVal sName As String, ByVal value As Object)
        ' Sets only value and leaves oldvalue alone. It stops at the first case-insensitive match,
        ' and an unknown name is ignored without error.
        Dim oInfo As InfoBase
        Dim iProp As PropertyInfo
        For Each iProp In Me.GetType.GetProperties()
            If UCase(iProp.Name) = UCase(sName) Then
                oInfo = CType(iProp.GetValue(Me, Nothing), InfoBase)
                oInfo.value = value
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' 将旧值等于新值，也就是初始化的时候，确认用户修改了数据
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub AcceptChanges()
        ' Copies value into oldvalue on every property, making the current state the new baseline;
        ' isChanged is not touched here. The unchecked CType relies on every public property being
        ' an InfoBase.
        Dim oInfo As InfoBase
        Dim iProp As PropertyInfo
        For Each iProp In Me.GetType.GetProperties()
            oInfo = CType(iProp.GetValue(Me, Nothing), InfoBase)
            oInfo.oldvalue = oInfo.value
        Next
    End Sub
    ''' <summary>
    ''' 取出唯一ID and 语句
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetOnlyidAnd() As String
        ' Hands SharedTools the key field list from GetOnlyId; CheckString places the result after
        ' Where.
        Return SharedTools.MakeOnlyidString(Me, GetOnlyId)
    End Function

    ''' <summary>
    ''' 判断某Datatable里是否存在此数据
    ''' </summary>
    ''' <param name="oTab"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function iFExistInTab(ByVal oTab As DataTable) As Boolean
        ' Returns True whenever the table is present and has at least one row. The rows are never
        ' compared with this record's values, so the answer reflects only whether the table is
        ' empty.
        Dim dbResult As Boolean = False
        If oTab Is Nothing Then Return dbResult
        If oTab.Rows.Count <= 0 Then Return dbResult
        Return True
    End Function
    ''' <summary>
    ''' 生成判断select语句,用唯一ID字段来判断
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CheckString() As String
        ' Builds a probe that returns a single 'Y' when a row with this record's key exists. The
        ' text reads "Select Top 1 'Y' from   sms_mode  Where " followed by the key condition.
        Return "Select Top 1 'Y' from  " + TableName() + " Where " + GetOnlyidAnd()
    End Function
    ''' <summary>
    ''' 生成修改数据库的语句，用于用户点击已经写入的数据
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CheckHaveRun() As String

        ' This call resolves to the two-string overload. The key field list from GetOnlyId goes
        ' in as sWhereFieldList, with no update mode and no direct where clause.
        Return UpdateString(GetOnlyId, "", True, True)
    End Function
    ''' <summary>
    ''' 返回没有写入行的语句，即原来没有的数据
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CheckNoHaveRun() As String
        ' With two strings and two Booleans this resolves to the shorter InsertString overload.
        ' GetOnlyId becomes sOnlyidList, no field is excluded, and sOnlyId reaches SharedTools as
        ' Nothing; the date and onlyid are stamped first.
        Return InsertString(GetOnlyId, "", True, True)
    End Function
    ''' <summary>
    ''' 把oInfo的所有字段值设置到自己里面
    ''' </summary>
    ''' <param name="oInfo">对象</param>
    ''' <remarks></remarks>
    Public Sub CopyValuesToMe(ByVal oInfo As Object)
        ' Accepts any object and copies, through SetValue, the value of each InfoBase property it
        ' exposes. Fields are matched by the InfoBase's name member rather than by the property
        ' name. Properties that are not InfoBase, and names with no counterpart here, are skipped,
        ' and oldvalue is left as it was.
        Dim oInfo2 As InfoBase
        If oInfo Is Nothing Then Exit Sub
        Dim iProp As PropertyInfo
        For Each iProp In oInfo.GetType.GetProperties()
            oInfo2 = TryCast(iProp.GetValue(oInfo, Nothing), InfoBase)
            If Not oInfo2 Is Nothing Then
                SetValue(oInfo2.name, oInfo2.value)
            End If
        Next
    End Sub
    ''' <summary>
    '''  取出唯一ID的字段名称
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetOnlyId() As String
        ' The key field list. SetOnlyId, GetOnlyidAnd, CheckHaveRun and CheckNoHaveRun all read
        ' it, and SetOnlyId splits it on commas, so a composite key would be written as "id,pid".
        Return "id"
    End Function
    ''' <summary>
    ''' 读取的字段
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum ValueOne
        ''' <summary>
        ''' Selects which InfoBase member getValueS returns, one case per member.
        ''' </summary>
        Value = 0
        OldValue = 1
        ValueType = 2
        IsChanged = 3
        FieldName = 4
        Visible = 5
        Descriptor = 6
    End Enum
    '----------------------------------------------------------

End Class
