' Holds one row of the yw_dpjejf table as thirteen InfoBase-wrapped fields and builds SQL text
' from it for insert, update, delete, select and existence checks. Fields are reached both through
' typed properties and by name through reflection: getValueS, SetValue, Convert, AcceptChanges and
' CopyValuesToMe all scan the public properties, so every public property is expected to return an
' InfoBase. Both constructors create every field first and then call AddEvent, which relays each
' field's change events through the record's own ValueChanging and ValueChanged. Before insert or
' update text is built, chgdate, chgtime and onlyid are refreshed, and the fixed key list from
' GetOnlyId decides how onlyid is composed and is handed to the SharedTools builders.
Option Strict Off
Imports System
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO
Imports System.Reflection

Imports Microsoft.VisualBasic
Imports System.Data
''' <summary>表yw_dpjejf的业务属性表</summary>
<Serializable()> _
Public Class yw_dpjejfInfo
    '定义一个 ValueType 的属性枚举
    Public Enum ValueOne
        ''' <summary>
        ''' Each member picks which InfoBase attribute getValueS returns, matched by Select Case; a
        ''' member added here without a matching Case makes getValueS fall through to Nothing.
        ''' </summary>
        Value
        OldValue
        ValueType
        IsChanged
        FieldName
        Visible
        Descriptor
    End Enum
        ''' <summary>
        ''' Each column lives in its own InfoBase, created by the constructors before AddEvent runs.
        ''' The property setters replace that object outright, and a replacement assigned after
        ''' construction gets no handlers from AddEvent, so its changes no longer reach the record's
        ''' ValueChanging and ValueChanged.
        ''' </summary>
        Private _id As InfoBase
        Private _pid As InfoBase
        Private _cid As InfoBase
        Private _indexid As InfoBase
        Private _state As InfoBase
        Private _ifbj As InfoBase
        Private _jenum As InfoBase
        Private _jfcount As InfoBase
        Private _jfcl As InfoBase
        Private _onlyid As InfoBase
        Private _chgdate As InfoBase
        Private _chgtime As InfoBase
        Private _chgmode As InfoBase
    '定义一个事件出来，以便外界可以捕捉这个事件的发生
    <NonSerialized()> Public Event ValueChanging(ByVal FieldName As String, ByVal value As Object)
    ''' <summary>
    ''' Both events are marked NonSerialized, so the binary round trip in clone carries no
    ''' subscribers across and they must attach to the copy again.
    ''' </summary>
    <NonSerialized()> Public Event ValueChanged(ByVal FieldName As String, ByVal value As Object)

    '添加事件到类中
    Private Sub AddEvent()
        Dim o_vipInfo As InfoBase = Nothing
        Dim fI As PropertyInfo
        ' Walks the public properties rather than the private fields; a property returning Nothing
        ' is skipped by TryCast, so this must run after every field is assigned, which is why both
        ' constructors call it last.
        For Each fI In Me.GetType.GetProperties
            o_vipInfo = TryCast(fI.GetValue(Me, Nothing), InfoBase)
            If o_vipInfo IsNot Nothing Then
                ' AddHandler adds a new handler on each call, so running AddEvent twice on the
                ' same instance would relay every change twice.
                AddHandler o_vipInfo.ValueChanging, AddressOf VChanging
                AddHandler o_vipInfo.ValueChanged, AddressOf VChanged
            End If
        Next
    End Sub
    ''' <summary>字段变量更改事件控制</summary>
    Private Sub VChanging(ByVal FieldName As String, ByVal value As Object)
        ' Relays the field name and value unchanged, so a subscriber on the record sees one stream
        ' of changes for all fields instead of wiring each InfoBase separately.
        RaiseEvent ValueChanging(FieldName, value)
    End Sub
    ''' <summary>字段变量更改事件控制</summary>
    Private Sub VChanged(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanged(FieldName, value)
    End Sub
       ''' <summary>自身的ID</summary>
    Public Property id() As InfoBase
          Get
                Return _id
          End Get
          Set(ByVal value As InfoBase)
                _id = value
          End Set
    End Property
       ''' <summary>父级ID</summary>
    Public Property pid() As InfoBase
          Get
                Return _pid
          End Get
          Set(ByVal value As InfoBase)
                _pid = value
          End Set
    End Property
       ''' <summary>子级ID</summary>
    Public Property cid() As InfoBase
          Get
                Return _cid
          End Get
          Set(ByVal value As InfoBase)
                _cid = value
          End Set
    End Property
       ''' <summary>顺序ID</summary>
    Public Property indexid() As InfoBase
          Get
                Return _indexid
          End Get
          Set(ByVal value As InfoBase)
                _indexid = value
          End Set
    End Property
       ''' <summary>本业务状态[Y/N]</summary>
    Public Property state() As InfoBase
          Get
                Return _state
          End Get
          Set(ByVal value As InfoBase)
                _state = value
          End Set
    End Property
       ''' <summary>是否倍积</summary>
    Public Property ifbj() As InfoBase
          Get
                Return _ifbj
          End Get
          Set(ByVal value As InfoBase)
                _ifbj = value
          End Set
    End Property
       ''' <summary>金额要求</summary>
    Public Property jenum() As InfoBase
          Get
                Return _jenum
          End Get
          Set(ByVal value As InfoBase)
                _jenum = value
          End Set
    End Property
       ''' <summary>赠送积分数</summary>
    Public Property jfcount() As InfoBase
          Get
                Return _jfcount
          End Get
          Set(ByVal value As InfoBase)
                _jfcount = value
          End Set
    End Property
       ''' <summary>如果商品已指定积分，将如何处理</summary>
    Public Property jfcl() As InfoBase
          Get
                Return _jfcl
          End Get
          Set(ByVal value As InfoBase)
                _jfcl = value
          End Set
    End Property
       ''' <summary>唯一值</summary>
    Public Property onlyid() As InfoBase
          Get
                Return _onlyid
          End Get
          Set(ByVal value As InfoBase)
                _onlyid = value
          End Set
    End Property
       ''' <summary>更新日期</summary>
    Public Property chgdate() As InfoBase
          Get
                Return _chgdate
          End Get
          Set(ByVal value As InfoBase)
                _chgdate = value
          End Set
    End Property
       ''' <summary>更新时间</summary>
    Public Property chgtime() As InfoBase
          Get
                Return _chgtime
          End Get
          Set(ByVal value As InfoBase)
                _chgtime = value
          End Set
    End Property
       ''' <summary>更新模式(N=New,C=Chg)</summary>
    Public Property chgmode() As InfoBase
          Get
                Return _chgmode
          End Get
          Set(ByVal value As InfoBase)
                _chgmode = value
          End Set
    End Property
    ''' <summary>给时间更新的栏位给赋值</summary>
    Public Sub SetDateTime()
        ' One DateTime.Now read feeds both fields, so date and time come from the same instant and
        ' cannot straddle midnight between two reads.
        Dim dNow As DateTime = DateTime.Now
        _chgdate.value = Format(dNow, "yyyy-MM-dd")
        _chgtime.value = Format(dNow, "HH:mm:ss")
        ' The flags are cleared right after the writes, so isChanged reports these two fields as
        ' unchanged even though their values were just replaced.
        _chgdate.isChanged = False
        _chgtime.isChanged = False
    End Sub
    ''' <summary>给唯一值添加时间标签</summary>
    Public Sub SetOnlyId()
        ' The key list comes from GetOnlyId, and its order sets the order in which the key values
        ' are joined.
        Dim sOnlyFields As String = GetOnlyId()
        Dim OneOnlyField() As String
        Dim sOnlyList As String
        OneOnlyField = sOnlyFields.Split(","c)
        ' onlyid is emptied first so repeated calls rebuild it rather than appending to the
        ' previous result.
        _onlyid.value = ""
        For Each sOnlyList In OneOnlyField
            ' Parts are appended with no separator; for example id "A1", cid "B" and indexid 3
            ' give "A1B3". A listed field holding Nothing, or a name getValue cannot find, makes
            ' ToString throw.
            _onlyid.value += getValue(sOnlyList).ToString
        Next
    End Sub

    ''' <summary>yw_dpjejfInfo的构造函数</summary>
    Public Sub New()
        ' String columns start as an empty string and indexid, jenum and jfcount as 0; chgdate,
        ' chgtime and chgmode get placeholder text so a fresh record already has a value in every
        ' stamp column.
        _id = New InfoBase("id", "id", "", "自身的ID")
        _pid = New InfoBase("pid", "pid", "", "父级ID")
        _cid = New InfoBase("cid", "cid", "", "子级ID")
        _indexid = New InfoBase("indexid", "indexid", 0, "顺序ID")
        _state = New InfoBase("state", "state", "", "本业务状态[Y/N]")
        _ifbj = New InfoBase("ifbj", "ifbj", "", "是否倍积")
        _jenum = New InfoBase("jenum", "jenum", 0, "金额要求")
        _jfcount = New InfoBase("jfcount", "jfcount", 0, "赠送积分数")
        _jfcl = New InfoBase("jfcl", "jfcl", "", "如果商品已指定积分，将如何处理")
        _onlyid = New InfoBase("onlyid", "onlyid", "", "唯一值")
        _chgdate = New InfoBase("chgdate", "chgdate", "2000-01-01", "更新日期")
        _chgtime = New InfoBase("chgtime", "chgtime", "00:00:00", "更新时间")
        _chgmode = New InfoBase("chgmode", "chgmode", "N", "更新模式(N=New,C=Chg)")
        ' Must stay after every field assignment, since AddEvent only wires properties that
        ' already return an InfoBase.
        AddEvent()
    End Sub
    ''' <summary>yw_dpjejfInfo的构造函数</summary>
    ''' <param name="dDate">添加后，是否自动添加上时间标记(给 id,chgdate,chgtime,chgmode,onlyid 栏位赋值)</param>
    Public Sub New(ByVal dDate As Boolean)
        _id = New InfoBase("id", "id", "", "自身的ID")
        _pid = New InfoBase("pid", "pid", "", "父级ID")
        _cid = New InfoBase("cid", "cid", "", "子级ID")
        _indexid = New InfoBase("indexid", "indexid", 0, "顺序ID")
        _state = New InfoBase("state", "state", "", "本业务状态[Y/N]")
        _ifbj = New InfoBase("ifbj", "ifbj", "", "是否倍积")
        _jenum = New InfoBase("jenum", "jenum", 0, "金额要求")
        _jfcount = New InfoBase("jfcount", "jfcount", 0, "赠送积分数")
        _jfcl = New InfoBase("jfcl", "jfcl", "", "如果商品已指定积分，将如何处理")
        _onlyid = New InfoBase("onlyid", "onlyid", "", "唯一值")
        _chgdate = New InfoBase("chgdate", "chgdate", "2000-01-01", "更新日期")
        _chgtime = New InfoBase("chgtime", "chgtime", "00:00:00", "更新时间")
        _chgmode = New InfoBase("chgmode", "chgmode", "N", "更新模式(N=New,C=Chg)")
        ' Stamping runs before AddEvent, so any change events these writes raise are not relayed
        ' through the record's events.
        If dDate = True Then
            SetDateTime()
        End If
        AddEvent()
    End Sub
    ''' <summary>表的名称</summary>
    Public Function TableName() As String
        ' The spaces on both sides let callers splice the name straight into SQL text, as
        ' CheckString does.
        Return " yw_dpjejf "
    End Function
    ''' <summary>克隆出一个新的自身</summary>
    Public Function clone() As yw_dpjejfInfo
        ' Serializing and deserializing through memory yields a deep copy of every InfoBase and
        ' the values they hold, so InfoBase and every stored value must be serializable or
        ' Serialize throws. No constructor runs on the copy, so AddEvent is not called for it.
        Dim stream As New MemoryStream()
        Dim context As New StreamingContext(StreamingContextStates.Clone)
        Dim formatter As New BinaryFormatter(Nothing, context)

        ' 将本实例序列化到内存流中
        formatter.Serialize(stream, Me)

        ' 下面是克隆成员变量的过程
        stream.Seek(0L, SeekOrigin.Begin)
        ' 从内存流中读取信息重新建立一个新的实例对象
        clone = DirectCast(formatter.Deserialize(stream), yw_dpjejfInfo)
        stream.Close()
    End Function
    ''' <summary>根据字段名拿到值</summary>
    Public Function getValue(ByVal sName As String) As Object
        ' This and the six wrappers below differ only in the ValueOne member they pass; each
        ' returns Object, and Nothing for an unknown field name.
        Return getValueS(sName, yw_dpjejfInfo.ValueOne.Value)
    End Function
    ''' <summary>根据字段名拿到旧值</summary>
    Public Function getOldValue(ByVal sName As String) As Object
        Return getValueS(sName, yw_dpjejfInfo.ValueOne.OldValue)
    End Function
    ''' <summary>根据字段名拿到值类型的描述词</summary>
    Public Function getValueDescriptor(ByVal sName As String) As Object
        Return getValueS(sName, yw_dpjejfInfo.ValueOne.Descriptor)
    End Function
    ''' <summary>根据字段名拿到是否可见的标记</summary>
    Public Function getValueVisible(ByVal sName As String) As Object
        Return getValueS(sName, yw_dpjejfInfo.ValueOne.Visible)
    End Function
    ''' <summary>根据字段名拿到值在数据库中存储的名称</summary>
    Public Function getValueFieldName(ByVal sName As String) As Object
        Return getValueS(sName, yw_dpjejfInfo.ValueOne.FieldName)
    End Function
    ''' <summary>根据字段名拿到值是否改变的标记</summary>
    Public Function getValueIsChanged(ByVal sName As String) As Object
        Return getValueS(sName, yw_dpjejfInfo.ValueOne.IsChanged)
    End Function
    ''' <summary>根据字段名拿到值的类型</summary>
    Public Function getValueType(ByVal sName As String) As Object
        Return getValueS(sName, yw_dpjejfInfo.ValueOne.ValueType)
    End Function

    ''' <summary>根据字段名和需要获取的参数类型拿到值</summary>
    ''' <param name="sName">字段名</param>
    ''' <param name="GetValueOne">需要获取的参数类型</param>
    Public Function getValueS(ByVal sName As String, ByVal GetValueOne As yw_dpjejfInfo.ValueOne) As Object
        Dim fI As PropertyInfo
        ' Matching is case-insensitive and returns at the first matching property, so
        ' getValue("JFCOUNT") reads jfcount.
        For Each fI In Me.GetType.GetProperties
            If UCase(fI.Name) = UCase(sName) Then
                ' CType assumes the matched property returns an InfoBase, which holds for every
                ' public property of this class.
                Dim o_vipInfo As InfoBase = CType(fI.GetValue(Me, Nothing), InfoBase)
                Select Case GetValueOne
                    Case yw_dpjejfInfo.ValueOne.Value
                        Return o_vipInfo.value
                    Case yw_dpjejfInfo.ValueOne.OldValue
                        Return o_vipInfo.oldvalue
                    Case yw_dpjejfInfo.ValueOne.ValueType
                        Return o_vipInfo.valueType
                    Case yw_dpjejfInfo.ValueOne.Descriptor
                        Return o_vipInfo.Descriptor
                    Case yw_dpjejfInfo.ValueOne.FieldName
                        Return o_vipInfo.fieldName
                    Case yw_dpjejfInfo.ValueOne.Visible
                        Return o_vipInfo.visible
                    Case yw_dpjejfInfo.ValueOne.IsChanged
                        Return o_vipInfo.isChanged
                End Select
            End If
        Next
        ' Reached when no property name matches or the selector has no Case, so the caller gets
        ' Nothing rather than an exception.
        Return Nothing
    End Function
    ''' <summary>返回一个插入的SQL语句</summary>
    ''' <param name="sOnlyidList">如果allfield=false的话，按照OnlyidList先后顺序组合唯一值（不含表名）</param>
    ''' <param name="sNoInsert">不需要插入的列</param>
    ''' <param name="dAutoOnlyId">自动把[id,chgmode]加入不需要更新的列中</param>
    ''' <param name="dAutoChgDate">系统自动更新chgdate,chgtime,onlyid 这3个列的值</param>
    ''' <remarks>NoUpDate列表示不需要插入的列,用,分隔，特殊的符号用[]包围、默认会自动加入了[id,chgmode]1个列,
    ''' 系统默认会自动更新chgdate,chgtime,onlyid 这3个列的值
    ''' </remarks>
    Public Function InsertString(ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        ' Stamping and the onlyid rebuild happen before the SQL builder runs, so the generated
        ' text carries fresh chgdate, chgtime and onlyid values; dAutoOnlyid only decides whether
        ' SetOnlyId runs here.
        If dAutoChgDate = True Then
            SetDateTime()
        End If
        If dAutoOnlyid = True Then
            SetOnlyId()
        End If
        ' This overload passes Nothing for the explicit onlyid argument; what MakeDbInsert does
        ' with sOnlyidList and sNoInsert is decided there.
        Return SharedTools.MakeDbInsert(Me, Nothing, sOnlyidList, sNoInsert)
    End Function
    ''' <summary>返回一个插入的SQL语句</summary>
    ''' <param name="sOnlyId">如果allfield=false的话，按照OnlyidList先后顺序组合唯一值</param>
    ''' <param name="sOnlyidList">如果allfield=false的话，按照OnlyidList先后顺序组合唯一值（不含表名）</param>
    ''' <param name="sNoInsert">不需要插入的列</param>
    ''' <param name="dAutoOnlyId">自动把[id,chgmode]加入不需要更新的列中</param>
    ''' <param name="dAutoChgDate">系统自动更新chgdate,chgtime,onlyid 这3个列的值</param>
    ''' <remarks>NoUpDate列表示不需要插入的列,用,分隔，特殊的符号用[]包围、默认会自动加入了[id,chgmode]1个列,
    ''' 系统默认会自动更新chgdate,chgtime,onlyid 这3个列的值
    ''' </remarks>
    Public Function InsertString(ByVal sOnlyId As String, ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate = True Then
            SetDateTime()
        End If
        If dAutoOnlyid = True Then
            SetOnlyId()
        End If
        ' Same stamping as the other overload; the only difference is that sOnlyId is forwarded
        ' instead of Nothing.
        Return SharedTools.MakeDbInsert(Me, sOnlyId, sOnlyidList, sNoInsert)
    End Function
    ''' <summary>返回一个更新的SQL语句</summary>
    ''' <param name="sUpdateString">完整的UpdateString语句</param>
    ''' <param name="sWhereFieldList">如果AllField=false的话需要指定的where ,例如 "id,billcode" </param>
    ''' <param name="sNoUpDate">不需要更新的列</param>
    ''' <param name="sWhere">where字符串，应该为sWhere语法，例如:" id=200 and name='fdasf'"</param>
    ''' <param name="dAutoOnlyid">自动把[id,chgmode]加入不需要更新的列中</param>
    ''' <param name="dAutoChgDate">系统自动更新chgdate,chgtime,onlyid 这3个列的值</param>
    ''' <remarks>sWhere最前面不要加where语法 NoUpDate列表示不需要更新的列,用,分隔，特殊的符号用[]包围 
    ''' 默认有=Now() 的值不会被更新
    ''' 默认会自动加入了[id,chgmode]1个列 
    ''' 系统默认会自动更新chgdate,chgtime,onlyid 这3个列的值
    ''' </remarks>
    Public Function UpdateString(ByVal sUpdateString As String, ByVal sWhereFieldList As String, ByVal sNoUpDate As String, _
                                 ByVal sWhere As String, _
                                 Optional ByVal dAutoOnlyid As Boolean = True, _
                                 Optional ByVal dAutoChgDate As Boolean = True _
                      ) As String
        ' Both update overloads stamp the record the same way InsertString does before building
        ' text.
        If dAutoChgDate = True Then
            SetDateTime()
        End If
        If dAutoOnlyid = True Then
            SetOnlyId()
        End If
        ' Forwards the full update text, key field list, excluded columns and WHERE text
        ' unchanged.
        Return SharedTools.MakeDbUpdate(Me, sUpdateString, sWhereFieldList, sNoUpDate, sWhere)
    End Function
    ''' <summary>返回一个更新的SQL语句</summary>
    ''' <param name="sWhereFieldList">谁为唯一值的sql栏位，用OnlyId类中生成唯一值的组合方式并用逗号分隔 </param>
    ''' <param name="sNoUpDate">不需要更新的列</param>
    ''' <param name="dAutoOnlyid">自动把[id,chgmode]加入不需要更新的列中</param>
    ''' <param name="dAutoChgDate">系统自动更新chgdate,chgtime,onlyid 这3个列的值</param>
    ''' <remarks>sWhere最前面不要加where语法 NoUpDate列表示不需要更新的列,用,分隔，特殊的符号用[]包围 
    ''' 默认有=Now() 的值不会被更新
    ''' 默认会自动加入了[id,chgmode]1个列 
    ''' 系统默认会自动更新chgdate,chgtime,onlyid 这3个列的值
    ''' </remarks>
    Public Function UpdateString(ByVal sWhereFieldList As String, ByVal sNoUpDate As String, _
                      Optional ByVal dAutoOnlyid As Boolean = True, _
                      Optional ByVal dAutoChgDate As Boolean = True _
           ) As String
        If dAutoChgDate = True Then
            SetDateTime()
        End If
        If dAutoOnlyid = True Then
            SetOnlyId()
        End If
        ' Nothing goes in for both the full update text and the WHERE text, so sWhereFieldList is
        ' the only row selector this overload supplies.
        Return SharedTools.MakeDbUpdate(Me, Nothing, sWhereFieldList, sNoUpDate, Nothing)
    End Function

    ''' <summary>返回一个删除数据的SQL语句</summary>
    ''' <param name="sWhere">条件，请使用Formator方法把字段格式化成数据库对应的格式</param>
    Public Function DeleteString(ByVal sWhere) As String
        Dim rString As String
        ' The WHERE test is a case-insensitive substring check anywhere in the text, so any
        ' condition containing those letters is used as given, and an empty condition yields a
        ' delete with no WHERE, which targets every row. Example: "id='5'" becomes "Delete from
        ' yw_dpjejf  Where id='5'".
        If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
            rString = " Where " + sWhere
        Else
            rString = sWhere
        End If
        Return "Delete from yw_dpjejf " + rString
    End Function

    ''' <summary>返回一个获取一个的SQL语句 -- 已废弃</summary>
    ''' <param name="sSelect">SELECT语法</param>
    ''' <param name="sWhere">条件，请使用Formator方法把字段格式化成数据库对应的格式</param>
    Public Function GetOneString(ByVal sSelect As String, ByVal sWhere As String) As String
        ' Nothing for both lists makes GetOne use sWhere as written; an empty string gives no
        ' condition at all.
        Return GetOne(sSelect, sWhere, Nothing, Nothing)
    End Function
    ''' <summary>返回一个获取一个的SQL语句</summary>
    ''' <param name="sSelect">SELECT语法</param>
    ''' <param name="sFieldList">条件列表，按照sValueList的值来生成条件语句，用逗号链接</param>
    ''' <param name="sValueList">值列表，用逗号链接,请使用Formator方法把字段格式化成数据库对应的格式</param>
    Public Function GetOneString(ByVal sSelect As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        ' Passing Nothing as sWhere is what sends GetOne down the GetSelectWhere path, so the
        ' field and value lists are used only when sWhere is Nothing.
        Return GetOne(sSelect, Nothing, sFieldList, sValueList)
    End Function

    ''' <summary>返回一个获取多个的SQL语句  -- 已废弃</summary>
    ''' <param name="sSelect">SELECT语法</param>
    ''' <param name="sWhere">条件，请使用Formator方法把字段格式化成数据库对应的格式</param>
    Public Function GetMoreString(ByVal sSelect As String, ByVal sWhere As String) As String
        ' Same routing as the matching GetOneString, but the text comes from GetMore, which adds
        ' no row limit.
        Return GetMore(sSelect, sWhere, Nothing, Nothing)
    End Function

    ''' <summary>返回一个获取多个的SQL语句</summary>
    ''' <param name="sSelect">SELECT语法</param>
    ''' <param name="sFieldList">条件列表，按照sValueList的值来生成条件语句，用逗号链接</param>
    ''' <param name="sValueList">值列表，用逗号链接,请使用Formator方法把字段格式化成数据库对应的格式</param>
    Public Function GetMoreString(ByVal sSelect As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Return GetMore(sSelect, Nothing, sFieldList, sValueList)
    End Function


    ''' <summary>返回一个获取一个的SQL语句</summary>
    ''' <param name="sSelect">要选择的字段         </param>
    ''' <param name="sWhere">条件          请使用各个数据库提供商提供的Formater返回添加了单引号的字符串
    ''' </param>
    Private Function GetOne(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim rString As String = ""
        Try
            ' The branch tests for Nothing, not empty: "" stays on the sWhere path and produces no
            ' condition, while Nothing hands the lists to GetSelectWhere.
            If sWhere Is Nothing Then
                rString = SharedTools.GetSelectWhere(sFieldList, sValueList)
            Else
                ' Same substring rule as DeleteString: text already containing WHERE in any case
                ' is used as is.
                If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
                    rString = " Where " + sWhere
                Else
                    rString = sWhere
                End If
            End If
            ' Top 1 limits the result to one row; for example sSelect "*" and sWhere "id='1'" give
            ' "Select Top 1 * from yw_dpjejf  Where id='1'".
            GetOne = "Select Top 1 " + sSelect + " from yw_dpjejf " + rString
        Catch myerror As Exception
            ' Any failure, including one from GetSelectWhere, is rethrown as an
            ' ApplicationException keeping the original message and the original exception as its
            ' inner exception.
            Throw New ApplicationException(myerror.Message, myerror)
        Finally
        End Try
    End Function

    ''' <summary>返回一个获取多个的SQL语句 -- 已废弃</summary>
    ''' <param name="sSelect">要选择的字段 </param>
    ''' <param name="sWhere">条件          请使用各个数据库提供商提供的Formater返回添加了单引号的字符串</param>
    Private Function GetMore(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim rString As String = ""
        Try
            If sWhere Is Nothing Then
                rString = SharedTools.GetSelectWhere(sFieldList, sValueList)
            Else
                If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
                    rString = " Where " + sWhere
                Else
                    rString = sWhere
                End If
            End If
            ' Identical to GetOne except that no Top clause is added, so every matching row is
            ' selected.
            GetMore = "Select  " + sSelect + " from yw_dpjejf " + rString
        Catch myerror As Exception
            Throw New ApplicationException(myerror.Message, myerror)
        Finally
        End Try
    End Function

    ''' <summary>把DataRow转换成一个yw_dpjejfInfo，如果Reader里不存在的字段，将会给业务属性的.visible 置为false</summary>
    ''' <remarks>1.出现异常  2.Reader = nothing   时返回 nothing</remarks>
    Public Function Convert(ByVal dRow As DataRow) As yw_dpjejfInfo
        ' Fills this instance in place and returns Me, not a new object; returns Nothing for a
        ' null row or when no column matches any property.
        If dRow Is Nothing Then
            Return Nothing
        End If
        Dim o_vipInfo As InfoBase
        Dim dColumn As DataColumn
        Dim found As Boolean = False
        For Each dColumn In dRow.Table.Columns
            ' Column names are lowercased because GetProperty is case-sensitive and every property
            ' name here is lowercase, so a column "JFCOUNT" finds jfcount.
            Dim fI As PropertyInfo = Me.GetType().GetProperty(LCase(dColumn.ColumnName))
            If fI IsNot Nothing Then
                o_vipInfo = DirectCast(fI.GetValue(Me, Nothing), InfoBase)
                ' The value is read by the InfoBase's fieldName rather than the column just
                ' matched, so that fieldName must also name a column of the row's table. value and
                ' oldvalue receive the same content, DBNull included, so the field reads as
                ' unchanged.
                o_vipInfo.value = dRow(o_vipInfo.fieldName)
                o_vipInfo.oldvalue = dRow(o_vipInfo.fieldName)
                o_vipInfo.isChanged = False
                ' Properties with no matching column keep their earlier value, oldvalue and
                ' visible flag.
                o_vipInfo.visible = True
                found = True
            End If
        Next
        If found Then
            Return Me
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>把Reader转换成一个yw_dpjejfInfo，如果Reader里不存在的字段，将会给业务属性的.visible 置为false</summary>
    ''' <param name="Reader">ArrayList[]</param>
    ''' <remarks>1.出现异常  2.Reader = nothing  时返回 nothing</remarks>
    Public Function Convert(ByVal Reader As ArrayList) As yw_dpjejfInfo
        If Reader Is Nothing Then
            Return Nothing
        End If
        Dim o_vipInfo As InfoBase
        Dim i As Integer
        Dim found As Boolean = False
        ' Same mapping as the DataRow overload, but each item is asked for name and value
        ' late-bound, so an item lacking either member fails at run time.
        For i = 0 To Reader.Count - 1
            ' Items are read late-bound through .name and .value, which needs Option Strict Off.
            Dim fI As PropertyInfo = Me.GetType().GetProperty(LCase(Reader.Item(i).name))
            If fI IsNot Nothing Then
                o_vipInfo = DirectCast(fI.GetValue(Me, Nothing), InfoBase)
                o_vipInfo.value = Reader.Item(i).value
                o_vipInfo.oldvalue = Reader.Item(i).value
                o_vipInfo.isChanged = False
                o_vipInfo.visible = True
                found = True
            End If
        Next
        If found Then
            Return Me
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>把另外一个yw_dpjejfInfo赋值给一个DataRow</summary>
    ''' <param name="_yw_dpjejfInfo">另外一个yw_dpjejfInfo</param>
    ''' <param name="dRow">要赋值的DataRow</param>
    ''' <remarks>1.出现异常  2.Reader = nothing   时返回 nothing</remarks>
    Public Sub Convert(ByVal _yw_dpjejfInfo As yw_dpjejfInfo, ByRef dRow As DataRow)
        ' Copies from the passed-in record, not from Me, into each column whose lowercased name
        ' matches a property; other columns are left as they were.
        If dRow Is Nothing Then
            Exit Sub
        End If
        Dim o_vipInfo As InfoBase
        Dim dColumn As DataColumn
        Dim found As Boolean = False
        For Each dColumn In dRow.Table.Columns
            Dim fI As PropertyInfo = _yw_dpjejfInfo.GetType.GetProperty(LCase(dColumn.ColumnName))
            If fI IsNot Nothing Then
                o_vipInfo = DirectCast(fI.GetValue(_yw_dpjejfInfo, Nothing), InfoBase)
                ' Each value passes through SharedTools.ReturnValue before it is stored, and the
                ' column is again addressed by fieldName.
                dRow(o_vipInfo.fieldName) = SharedTools.ReturnValue(o_vipInfo.value)
            End If
        Next
    End Sub

    ''' <summary>设置一个字段的值</summary>
    ''' <param name="sName">业务属性的名称</param>
    ''' <param name="value">要设置的值</param>
    Public Sub SetValue(ByVal sName As String, ByVal value As Object)
        Dim fI As PropertyInfo
        For Each fI In Me.GetType.GetProperties
            ' Case-insensitive and first match wins; an unknown name is silently ignored. Only
            ' value is set, so oldvalue keeps the earlier content until AcceptChanges.
            If UCase(fI.Name) = UCase(sName) Then
                Dim o_vipInfo As InfoBase = CType(fI.GetValue(Me, Nothing), InfoBase)
                o_vipInfo.value = value
                Exit For
            End If
        Next
    End Sub
    ''' <summary>系统全部初始化，当前值-->旧值</summary>
    Public Sub AcceptChanges()
        Dim o_vipInfo As InfoBase
        Dim fI As PropertyInfo
        For Each fI In Me.GetType.GetProperties
            ' CType on every public property means a later public property that is not an InfoBase
            ' makes this throw. Only oldvalue is synchronised; isChanged is left as it is.
            o_vipInfo = CType(fI.GetValue(Me, Nothing), InfoBase)
            o_vipInfo.oldvalue = o_vipInfo.value
        Next
    End Sub
    ''' <summary>获取一个只包含OnlyId的唯一值And条件字串</summary>
    ''' <returns>value = '0001' and value2 = '232323'</returns>
    ''' <remarks>请在yw_dpjejfTable中指定唯一性的列</remarks>
    Public Function GetOnlyidAnd() As String
        ' Hands this record and the fixed key list from GetOnlyId to SharedTools.MakeOnlyidString,
        ' which produces the AND condition.
        Return SharedTools.MakeOnlyidString(Me, GetOnlyId())
    End Function

    ''' <summary>检查在表里是否存在</summary>
    Public Function iFExistInTab(ByVal oTab As DataTable) As Boolean
        Dim rValue As Boolean = False
        ' Checks only that a table was given and holds at least one row, looking at none of this
        ' record's values; a zero-row table gives False.
        If oTab Is Nothing Then
            Return rValue
        End If
        If oTab.Rows.Count <= 0 Then
            Return rValue
        End If
        Return True
    End Function

    ''' <summary>检查表里指的唯一值是否存在,如果存在返回'Y'</summary>
    Public Function CheckString() As String
        ' The query yields one 'Y' row when the key condition matches, so a table holding its
        ' result gives True from iFExistInTab only on a match.
        Return "Select Top 1 'Y' from  " + TableName() + " Where " + GetOnlyidAnd()
    End Function
    ''' <summary>存在就更新当前记录，不存在就插入新记录</summary>
    ''' <remarks>自动更新日期和唯一值,更新列中自动不加入id列，插入列中自动不加入 chgmode 列 </remarks>
    Public Function CheckHaveRun() As String
        ' With four arguments this resolves to the four-parameter UpdateString overload, so the
        ' key field list from GetOnlyId arrives as sWhereFieldList.
        Return UpdateString(GetOnlyId(), "", True, True)
    End Function
    ''' <summary>存在不更新，不存在就插入新记录</summary>
    ''' <remarks>自动更新日期和唯一值,更新列中自动不加入id列，插入列中自动不加入 chgmode 列 </remarks>
    Public Function CheckNoHaveRun() As String
        ' With four arguments this binds to the InsertString overload taking the key list as
        ' sOnlyidList and "" as sNoInsert, because that overload needs no narrowing conversion of
        ' the Booleans.
        Return InsertString(GetOnlyId(), "", True, True)
    End Function

    '''<summary>拷贝属性相同名字相同的属性从另外一个类中</summary>
    '''<param name="oInfo">另外一个属性 （XXXInfo的类实例对象）</param>
    Public Sub CopyValuesToMe(ByVal oInfo As Object)
        ' oInfo may be any object; only its properties that return an InfoBase are used.
        If oInfo Is Nothing Then
            Exit Sub
        End If
        Dim fI As PropertyInfo
        Dim o_ucbgInfo As InfoBase
        For Each fI In oInfo.GetType.GetProperties
            o_ucbgInfo = TryCast(fI.GetValue(oInfo, Nothing), InfoBase)
            If o_ucbgInfo IsNot Nothing Then
                ' Matching goes through SetValue by the source InfoBase's name, not the property
                ' name, so names this class lacks are skipped and only value is copied, never
                ' oldvalue. Example: a source whose jfcount holds 10 sets this jfcount value to
                ' 10.
                SetValue(o_ucbgInfo.name, o_ucbgInfo.value)
            End If
        Next
    End Sub

    ''' <summary>获取当前业务类的ID栏位，便于新增删除等，返回样本：id,cid,indexid</summary>
    Public Function GetOnlyId() As String
        ' This fixed list drives SetOnlyId's join order, GetOnlyidAnd, CheckHaveRun and
        ' CheckNoHaveRun, so changing it changes the onlyid text and the key columns all of them
        ' use.
        Return "id,cid,indexid"
    End Function
End Class
