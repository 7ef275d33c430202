''' <summary>
''' Holds one record of the CardValueData table as a set of InfoBase field objects and turns it into
''' SQL text for insert, update, delete, existence checks and selects. The constructors create every
''' field with a default value and then call AddEvent. AddEvent uses reflection over the public
''' properties to relay each field's ValueChanging and ValueChanged events through this class's own
''' events. getValueS, SetValue, Convert, AcceptChanges and CopyValuesToMe find fields the same way,
''' by property name. Before InsertString or UpdateString builds its statement, SetDateTime stamps
''' chgdate and chgtime and SetOnlyId rebuilds onlyid from the key fields named by GetOnlyId.
''' </summary>
<System.Serializable()> _
Public Class CardValueDataInfo
    '///<Summary>
    '///*
    '*** 表名:CardValueData
    '*** 说明:购物卡积分金额次数表
    '***	ID				初始化
    '*** 字段:ID             ID          数据类型:
    '*** 字段:JFDS             JFDS          数据类型:
    '*** 字段:JFDS_SUM             JFDSSUM          数据类型:
    '*** 字段:JFDS_INT             JFDSINT          数据类型:
    '*** 字段:XFJE             XFJE          数据类型:
    '*** 字段:XFJE_SUM             XFJESUM          数据类型:
    '*** 字段:XFJE_INT             XFJEINT          数据类型:
    '*** 字段:CZJE             CZJE          数据类型:
    '*** 字段:CZJE_SUM             CZJESUM          数据类型:
    '*** 字段:CZJE_INT             CZJEINT          数据类型:
    '*** 字段:JSSL             JSSL          数据类型:
    '*** 字段:JSSL_SUM             JSSLSUM          数据类型:
    '*** 字段:JSSL_INT             JSSLINT          数据类型:
    '*** 字段:JCSL             JCSL          数据类型:
    '*** 字段:JCSL_SUM             JCSLSUM          数据类型:
    '*** 字段:JCSL_INT             JCSLINT          数据类型:
    '*** 字段:ONLYID             ONLYID          数据类型:
    '*** 字段:CHGDATE             CHGDATE          数据类型:
    '*** 字段:CHGTIME             CHGTIME          数据类型:
    '*** 字段:CHGMODE             CHGMODE          数据类型:
    '*
    '*///

#Region "///<Summary> 自定义事件 "

    ''' <summary>
    ''' Must run once, after every backing field has been assigned. A property still holding Nothing
    ''' fails the TryCast and gets no relay, and a second call would attach each handler twice, so
    ''' listeners would get duplicate events.
    ''' </summary>
    Private Sub AddEvent()
        Dim oInfo As InfoBase = Nothing
        Dim PInfo As System.Reflection.PropertyInfo
        For Each PInfo In Me.GetType.GetProperties
            ' TryCast leaves oInfo as Nothing for any property value that is not an InfoBase, so
            ' only field objects are wired.
            oInfo = TryCast(PInfo.GetValue(Me, Nothing), InfoBase)
            If Not oInfo Is Nothing Then
                AddHandler oInfo.ValueChanging, AddressOf VChanging
                AddHandler oInfo.ValueChanged, AddressOf VChanged
            End If
        Next
    End Sub

    ''' <summary>
    ''' Relays a single field's ValueChanging with its own arguments, so a listener on this class
    ''' sees changes from all twenty fields through one event.
    ''' </summary>
    Private Sub VChanging(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanging(FieldName, value)
    End Sub

    ''' <summary>
    ''' Same relay as VChanging, for the after-change event.
    ''' </summary>
    Private Sub VChanged(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanged(FieldName, value)
    End Sub
#End Region


#Region "///初始化定义字段信息数据 "
    ''' <summary>
    ''' Every property below is a plain pass-through to its backing field. Replacing a field object
    ''' through a setter after construction leaves the new object without the relay that AddEvent
    ''' attached. Property names must stay lowercase, because Convert looks them up with LCase and a
    ''' case-sensitive GetProperty.
    ''' </summary>
    Public Property [id]() As InfoBase
        Get
            Return _id
        End Get
        Set(ByVal value As InfoBase)
            _id = value
        End Set
    End Property
    Private _id As InfoBase
    Public Property [jfds]() As InfoBase
        Get
            Return _jfds
        End Get
        Set(ByVal value As InfoBase)
            _jfds = value
        End Set
    End Property
    Private _jfds As InfoBase
    Public Property [jfds_sum]() As InfoBase
        Get
            Return _jfds_sum
        End Get
        Set(ByVal value As InfoBase)
            _jfds_sum = value
        End Set
    End Property
    Private _jfds_sum As InfoBase
    Public Property [jfds_int]() As InfoBase
        Get
            Return _jfds_int
        End Get
        Set(ByVal value As InfoBase)
            _jfds_int = value
        End Set
    End Property
    Private _jfds_int As InfoBase
    Public Property [xfje]() As InfoBase
        Get
            Return _xfje
        End Get
        Set(ByVal value As InfoBase)
            _xfje = value
        End Set
    End Property
    Private _xfje As InfoBase
    Public Property [xfje_sum]() As InfoBase
        Get
            Return _xfje_sum
        End Get
        Set(ByVal value As InfoBase)
            _xfje_sum = value
        End Set
    End Property
    Private _xfje_sum As InfoBase
    Public Property [xfje_int]() As InfoBase
        Get
            Return _xfje_int
        End Get
        Set(ByVal value As InfoBase)
            _xfje_int = value
        End Set
    End Property
    Private _xfje_int As InfoBase
    Public Property [czje]() As InfoBase
        Get
            Return _czje
        End Get
        Set(ByVal value As InfoBase)
            _czje = value
        End Set
    End Property
    Private _czje As InfoBase
    Public Property [czje_sum]() As InfoBase
        Get
            Return _czje_sum
        End Get
        Set(ByVal value As InfoBase)
            _czje_sum = value
        End Set
    End Property
    Private _czje_sum As InfoBase
    Public Property [czje_int]() As InfoBase
        Get
            Return _czje_int
        End Get
        Set(ByVal value As InfoBase)
            _czje_int = value
        End Set
    End Property
    Private _czje_int As InfoBase
    Public Property [jssl]() As InfoBase
        Get
            Return _jssl
        End Get
        Set(ByVal value As InfoBase)
            _jssl = value
        End Set
    End Property
    Private _jssl As InfoBase
    Public Property [jssl_sum]() As InfoBase
        Get
            Return _jssl_sum
        End Get
        Set(ByVal value As InfoBase)
            _jssl_sum = value
        End Set
    End Property
    Private _jssl_sum As InfoBase
    Public Property [jssl_int]() As InfoBase
        Get
            Return _jssl_int
        End Get
        Set(ByVal value As InfoBase)
            _jssl_int = value
        End Set
    End Property
    Private _jssl_int As InfoBase
    Public Property [jcsl]() As InfoBase
        Get
            Return _jcsl
        End Get
        Set(ByVal value As InfoBase)
            _jcsl = value
        End Set
    End Property
    Private _jcsl As InfoBase
    Public Property [jcsl_sum]() As InfoBase
        Get
            Return _jcsl_sum
        End Get
        Set(ByVal value As InfoBase)
            _jcsl_sum = value
        End Set
    End Property
    Private _jcsl_sum As InfoBase
    Public Property [jcsl_int]() As InfoBase
        Get
            Return _jcsl_int
        End Get
        Set(ByVal value As InfoBase)
            _jcsl_int = value
        End Set
    End Property
    Private _jcsl_int As InfoBase
    Public Property [onlyid]() As InfoBase
        Get
            Return _onlyid
        End Get
        Set(ByVal value As InfoBase)
            _onlyid = value
        End Set
    End Property
    Private _onlyid As InfoBase
    Public Property [chgdate]() As InfoBase
        Get
            Return _chgdate
        End Get
        Set(ByVal value As InfoBase)
            _chgdate = value
        End Set
    End Property
    Private _chgdate As InfoBase
    Public Property [chgtime]() As InfoBase
        Get
            Return _chgtime
        End Get
        Set(ByVal value As InfoBase)
            _chgtime = value
        End Set
    End Property
    Private _chgtime As InfoBase
    Public Property [chgmode]() As InfoBase
        Get
            Return _chgmode
        End Get
        Set(ByVal value As InfoBase)
            _chgmode = value
        End Set
    End Property
    Private _chgmode As InfoBase
    ''' <summary>
    ''' Writes the current moment into chgdate and chgtime as ten-character date text and
    ''' eight-character time text.
    ''' </summary>
    Public Sub SetDateTime()
        ' Reading the clock once keeps the date and time parts from the same instant, even when
        ' the call straddles midnight.
        Dim dNow As DateTime = DateTime.Now
        _chgdate.value = Format(dNow, "yyyy-MM-dd")
        _chgtime.value = Format(dNow, "HH:mm:ss")
        ' The flags are cleared right after assignment, so these stamps are not reported as user
        ' changes.
        _chgdate.isChanged = False
        _chgtime.isChanged = False
    End Sub
    ''' <summary>
    ''' Rebuilds onlyid by joining the text of each key field listed in GetOnlyId, with no
    ''' separator. With the current list "id" and id holding "A7", onlyid becomes "A7". A list
    ''' "id,jfds" with jfds at 3 would give "A73".
    ''' </summary>
    Public Sub SetOnlyId()
        ' Split on a comma yields one entry for a list without commas, so a single key still goes
        ' through the loop once.
        Dim sOlyIds() As String = Me.GetOnlyId.Split(",")
        Dim sTmp As String
        _onlyid.value = ""
        For Each sTmp In sOlyIds
            ' A listed name that matches no property makes getValue return Nothing, and ToString
            ' on Nothing throws.
            _onlyid.value += getValue(sTmp).ToString
        Next
    End Sub
    ''' <summary>
    ''' Builds every field with its default: empty text for id, onlyid and chgmode, zero for the
    ''' numeric fields, and fixed text for chgdate and chgtime. The change stamps are not set here.
    ''' </summary>
    Public Sub New()
        ' Each field is created before AddEvent reads them through the properties, so this block
        ' must stay ahead of that call.
        _id = New InfoBase("id", "id", "", "id")
        _jfds = New InfoBase("jfds", "jfds", 0, "jfds")
        _jfds_sum = New InfoBase("jfds_sum", "jfds_sum", 0, "jfds_sum")
        _jfds_int = New InfoBase("jfds_int", "jfds_int", 0, "jfds_int")
        _xfje = New InfoBase("xfje", "xfje", 0, "xfje")
        _xfje_sum = New InfoBase("xfje_sum", "xfje_sum", 0, "xfje_sum")
        _xfje_int = New InfoBase("xfje_int", "xfje_int", 0, "xfje_int")
        _czje = New InfoBase("czje", "czje", 0, "czje")
        _czje_sum = New InfoBase("czje_sum", "czje_sum", 0, "czje_sum")
        _czje_int = New InfoBase("czje_int", "czje_int", 0, "czje_int")
        _jssl = New InfoBase("jssl", "jssl", 0, "jssl")
        _jssl_sum = New InfoBase("jssl_sum", "jssl_sum", 0, "jssl_sum")
        _jssl_int = New InfoBase("jssl_int", "jssl_int", 0, "jssl_int")
        _jcsl = New InfoBase("jcsl", "jcsl", 0, "jcsl")
        _jcsl_sum = New InfoBase("jcsl_sum", "jcsl_sum", 0, "jcsl_sum")
        _jcsl_int = New InfoBase("jcsl_int", "jcsl_int", 0, "jcsl_int")
        _onlyid = New InfoBase("onlyid", "onlyid", "", "onlyid")
        _chgdate = New InfoBase("chgdate", "chgdate", "2000-01-01", "chgdate")
        _chgtime = New InfoBase("chgtime", "chgtime", "00:00:00", "chgtime")
        _chgmode = New InfoBase("chgmode", "chgmode", "", "chgmode")
        ' Called last, so every field already exists when the relays are attached.
        AddEvent()
    End Sub

    ''' <summary>
    ''' Same defaults as the parameterless constructor. When dDate is True, the change stamps are
    ''' filled with the current time.
    ''' </summary>
    Public Sub New(ByVal dDate As Boolean)
        _id = New InfoBase("id", "id", "", "id")
        _jfds = New InfoBase("jfds", "jfds", 0, "jfds")
        _jfds_sum = New InfoBase("jfds_sum", "jfds_sum", 0, "jfds_sum")
        _jfds_int = New InfoBase("jfds_int", "jfds_int", 0, "jfds_int")
        _xfje = New InfoBase("xfje", "xfje", 0, "xfje")
        _xfje_sum = New InfoBase("xfje_sum", "xfje_sum", 0, "xfje_sum")
        _xfje_int = New InfoBase("xfje_int", "xfje_int", 0, "xfje_int")
        _czje = New InfoBase("czje", "czje", 0, "czje")
        _czje_sum = New InfoBase("czje_sum", "czje_sum", 0, "czje_sum")
        _czje_int = New InfoBase("czje_int", "czje_int", 0, "czje_int")
        _jssl = New InfoBase("jssl", "jssl", 0, "jssl")
        _jssl_sum = New InfoBase("jssl_sum", "jssl_sum", 0, "jssl_sum")
        _jssl_int = New InfoBase("jssl_int", "jssl_int", 0, "jssl_int")
        _jcsl = New InfoBase("jcsl", "jcsl", 0, "jcsl")
        _jcsl_sum = New InfoBase("jcsl_sum", "jcsl_sum", 0, "jcsl_sum")
        _jcsl_int = New InfoBase("jcsl_int", "jcsl_int", 0, "jcsl_int")
        _onlyid = New InfoBase("onlyid", "onlyid", "", "onlyid")
        _chgdate = New InfoBase("chgdate", "chgdate", "2000-01-01", "chgdate")
        _chgtime = New InfoBase("chgtime", "chgtime", "00:00:00", "chgtime")
        _chgmode = New InfoBase("chgmode", "chgmode", "", "chgmode")

        ' SetDateTime runs before AddEvent, so any event these assignments raise is not relayed to
        ' this class's listeners.
        If dDate Then
            SetDateTime()
        End If
        AddEvent()
    End Sub
#End Region
    ''' <summary>
    ''' The name carries a space on each side, so callers such as CheckString can concatenate it
    ''' directly without adding spaces.
    ''' </summary>
    Public Function TableName() As String
        '物理表名

        Return " CardValueData "
    End Function
    ''' <summary>
    ''' Makes a deep copy by round-tripping the whole object graph, including every InfoBase field,
    ''' through a BinaryFormatter in memory. The copy's fields are separate objects from this
    ''' instance's. Deserialization does not run New, so AddEvent is not called for the copy here.
    ''' </summary>
    Public Function clone() As CardValueDataInfo
        Dim ms As New System.IO.MemoryStream()
        ' The Clone context state is passed to any serialization callbacks in the graph.
        Dim scBinary As New System.Runtime.Serialization.StreamingContext(System.Runtime.Serialization.StreamingContextStates.Clone)

        Dim bFormatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter(Nothing, scBinary)

        bFormatter.Serialize(ms, Me)
        ' The stream must be rewound to the start after writing, or Deserialize would begin
        ' reading at the end and fail.
        ms.Seek(0, IO.SeekOrigin.Begin)
        ' Deserialize returns Object. Assigning it to the function result relies on late
        ' conversion to CardValueDataInfo.
        clone = bFormatter.Deserialize(ms)

        ms.Close()
    End Function

    '----------------------------------------获取值-----------------------------------------
    Public Function getValue(ByVal sName As String) As Object
        ' The get* wrappers all delegate to getValueS, each picking one InfoBase member through
        ' ValueOne.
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
    ''' Searches the public properties by name, ignoring case, and returns the InfoBase member
    ''' chosen by GetValueOne. For example, getValueS("XFJE_SUM", ValueOne.OldValue) matches the
    ''' property xfje_sum and returns its oldvalue.
    ''' </summary>
    Public Function getValueS(ByVal sName As String, ByVal GetValueOne As ValueOne) As Object
        Dim oInfo As InfoBase
        Dim PInfo As System.Reflection.PropertyInfo
        For Each PInfo In Me.GetType.GetProperties
            ' UCase on both sides makes the match case-insensitive. The first matching property
            ' wins.
            If UCase(PInfo.Name) = UCase(sName) Then
                oInfo = PInfo.GetValue(Me, Nothing)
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
        ' Reached when no property matches the name, so callers get Nothing rather than an
        ' exception.
        Return Nothing
    End Function
    ''' <summary>
    ''' Selects which member of a field object getValueS returns.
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
    '----------------------------------------增加删除修改插入------------------------------
    '///<Summary>
    '///*
    '*** 生成第一次保存本信息数据的SQL插入语句
    '*** dAutoOnlyid 表示若有onlyid 信息,同时也会自动生成 onlyid 值
    '*** dAutoChgDate  表示自动生成 chgdate chgtime  值
    '*** 若是第二保存信息,需要调用  本方法唯一主键的 Update函数
    '*
    '*** sOnlyidList = 唯一标识字段列表,用逗号分开,为空使用默认
    '*** sNoInsert = 不插入的字段列表
    '*
    '*///
    Public Function InsertString(ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        ' The stamps and onlyid are refreshed before MakeDbInsert reads the object, so the
        ' statement carries the new values. Reversing this order would put stale values into the
        ' generated text.
        If dAutoChgDate Then
            SetDateTime()
        End If
        If dAutoOnlyid Then
            SetOnlyId()
        End If
        ' This overload passes Nothing for the key value. The overload below passes the caller's
        ' sOnlyId through instead.
        Return MakeDbInsert(Me, Nothing, sOnlyidList, sNoInsert)
    End Function
    ''' <summary>
    ''' Same steps as the overload above, but the caller's key value reaches MakeDbInsert.
    ''' </summary>
    Public Function InsertString(ByVal sOnlyId As String, ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then
            SetDateTime()
        End If
        If dAutoOnlyid Then
            SetOnlyId()
        End If
        Return MakeDbInsert(Me, sOnlyId, sOnlyidList, sNoInsert)
    End Function
    '///<Summary>
    '///*
    '*** 生成一个更新本信息数据的SQL更新语句
    '*** dAutoOnlyid 表示若有onlyid 信息,同时也会自动生成 onlyid 值
    '*** dAutoChgDate  表示自动生成 chgdate chgtime  值
    '*
    '*** sUpdateString = Update部分的语句,包含Update 命令
    '*** 如果 sUpdateString=""  则按 sWhereFieldList 所指字段,除掉 sNoUpDate字段生成 Update部分
    '*
    '*** sWhere 为第三个Where 条件(即条件还可以加别的条件,主要用于DataGrid 中常用Where 方式)
    '*** 如果 sWhere <>""  则加入" Where 本 Where 条件 ,如果是Where 的话,自动转为and"
    '*
    '*** sNoUpDate = 不更新的字段列表
    '*
    '*///
    Public Function UpdateString(ByVal sUpdateString As String, ByVal sWhereFieldList As String, ByVal sNoUpDate As String, ByVal sWhere As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        ' As with InsertString, the stamps and onlyid are updated first, so MakeDbUpdate sees the
        ' current values.
        If dAutoChgDate Then
            SetDateTime()
        End If
        If dAutoOnlyid Then
            SetOnlyId()
        End If
        ' All four text arguments go to MakeDbUpdate unchanged.
        Return MakeDbUpdate(Me, sUpdateString, sWhereFieldList, sNoUpDate, sWhere)
    End Function
    ''' <summary>
    ''' Short form: passes Nothing for both the update part and the extra Where condition, so
    ''' MakeDbUpdate gets only the key field list and the excluded fields.
    ''' </summary>
    Public Function UpdateString(ByVal sWhereFieldList As String, ByVal sNoUpDate As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then
            SetDateTime()
        End If
        If dAutoOnlyid Then
            SetOnlyId()
        End If
        Return MakeDbUpdate(Me, Nothing, sWhereFieldList, sNoUpDate, Nothing)
    End Function

    '///<Summary>
    '///*
    '** 生成一个删除该信息数据的语句
    '*
    '  sWhere = 删除条件 ,若是WHERE开始的,则只取后面,否则会自动加WHERE
    '*
    '*///
    Public Function DeleteString(ByVal sWhere) As String
        Dim sWheres As String
        ' The test asks whether "WHERE" appears anywhere in the text, in any case. Such text is
        ' used as given, and any other non-empty text gets a leading Where.
        If Not UCase$(sWhere).Contains("WHERE") And sWhere <> "" Then
            sWheres = " Where " + sWhere
        Else
            sWheres = sWhere
        End If

        ' For the condition "id='5'", the result is "Delete from CardValueData  Where id='5'". An
        ' empty condition yields a statement with no Where clause, which covers every row.
        Return "Delete from CardValueData " + sWheres
    End Function
    ''' <summary>
    ''' Uses an explicit condition. Passing Nothing for the field and value lists keeps GetOne on
    ''' its sWhere branch.
    ''' </summary>
    Public Function GetOneString(ByVal sSelect As String, ByVal sWhere As String) As String
        Return GetOne(sSelect, sWhere, Nothing, Nothing)
    End Function
    ''' <summary>
    ''' Passes Nothing as sWhere, which sends GetOne to GetSelectWhere to build the condition from
    ''' the two lists.
    ''' </summary>
    Public Function GetOneString(ByVal sSelect As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Return GetOne(sSelect, Nothing, sFieldList, sValueList)
    End Function
    '///<Summary>
    '///*
    '** 生成一个取得本信息数据的语句
    '*
    '  sSelect = 选择的字段
    '*
    '  sWhere = 条件 ,若是WHERE开始的,则只取后面,否则会自动加WHERE
    '*
    '*///
    Private Overloads Function GetOne(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim sWheres As String = ""
        Try
            ' Only Nothing takes this branch. An empty sWhere goes to the other branch and yields
            ' no Where clause at all.
            If sWhere Is Nothing Then
                sWheres = GetSelectWhere(sFieldList, sValueList)
            Else
                ' Same WHERE detection as DeleteString: text already containing the word is used
                ' as given.
                If Not UCase$(sWhere).Contains("WHERE") And sWhere <> "" Then
                    sWheres = " Where " + sWhere
                Else
                    sWheres = sWhere
                End If
            End If

            ' Top 1 limits the result to a single row. With sSelect "*" and sWhere "id='5'", the
            ' result is "Select Top 1 * from CardValueData  Where id='5'".
            Return "Select Top 1 " + sSelect + " from CardValueData " + sWheres
        Catch ex As Exception
            ' Any failure is rethrown as an ApplicationException that keeps the original as its
            ' inner exception.
            Throw (New ApplicationException(ex.Message, ex))
        Finally
        End Try
    End Function


    ''' <summary>
    ''' Same pairing of overloads as GetOneString, but the statement built by GetMore has no row
    ''' limit.
    ''' </summary>
    Public Function GetMoreString(ByVal sSelect As String, ByVal sWhere As String) As String
        Return GetMore(sSelect, sWhere, Nothing, Nothing)
    End Function
    Public Function GetMoreString(ByVal sSelect As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Return GetMore(sSelect, Nothing, sFieldList, sValueList)
    End Function
    '///<Summary>
    '///*
    '** 生成一个取得本信息数据的语句
    '*
    '  sSelect = 选择的字段
    '*
    '  sWhere = 条件 ,若是WHERE开始的,则只取后面,否则会自动加WHERE
    '*
    '*///
    Private Overloads Function GetMore(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim sWheres As String = ""
        Try
            ' The Nothing-versus-empty rule is the same as in GetOne.
            If sWhere Is Nothing Then
                sWheres = GetSelectWhere(sFieldList, sValueList)
            Else
                If Not UCase$(sWhere).Contains("WHERE") And sWhere <> "" Then
                    sWheres = " Where " + sWhere
                Else
                    sWheres = sWhere
                End If
            End If

            ' Identical to GetOne's statement except that Top 1 is absent, so every matching row
            ' is selected.
            Return "Select  " + sSelect + " from CardValueData " + sWheres
        Catch ex As Exception
            Throw (New ApplicationException(ex.Message, ex))
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Loads this instance from a row and returns Me, not a new object. For columns ID, XFJE and
    ''' Extra, ID maps to id and XFJE maps to xfje, Extra is ignored, and the result is Me. A row
    ''' whose columns match no property returns Nothing, though Me is left as it was.
    ''' </summary>
    Public Function Convert(ByVal dRow As System.Data.DataRow) As CardValueDataInfo
        If dRow Is Nothing Then Return Nothing

        Dim dFind As Boolean = False
        For Each dCol As DataColumn In dRow.Table.Columns
            ' The column name is lowercased to match the lowercase property names, since
            ' GetProperty compares names with case.
            Dim pInfo As System.Reflection.PropertyInfo = Me.GetType.GetProperty(LCase(dCol.ColumnName))
            If Not pInfo Is Nothing Then
                Dim oInfo As InfoBase = pInfo.GetValue(Me, Nothing)
                ' The same value goes into value and oldvalue, so a freshly loaded field starts
                ' out unchanged. A database null arrives as DBNull.Value and is stored as it is.
                oInfo.value = dRow.Item(oInfo.fieldName)
                oInfo.oldvalue = dRow.Item(oInfo.fieldName)
                oInfo.isChanged = False
                oInfo.visible = True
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
    ''' Loads this instance from a list whose items expose name and value members. The members are
    ''' read late-bound, so an item without them throws at run time. An empty list skips the loop
    ''' and returns Nothing.
    ''' </summary>
    Public Function Convert(ByVal Reader As ArrayList) As CardValueDataInfo
        If Reader Is Nothing Then Return Nothing
        Dim dFind As Boolean = False

        For [iS] As Integer = 0 To Reader.Count - 1
            ' Each item's name is lowercased and matched like a DataRow column name. Unmatched
            ' items are skipped.
            Dim pInfo As System.Reflection.PropertyInfo = Me.GetType.GetProperty(LCase(Reader.Item([iS]).name))
            If Not pInfo Is Nothing Then
                Dim oInfo As InfoBase = pInfo.GetValue(Me, Nothing)
                oInfo.value = Reader.Item([iS]).value
                oInfo.oldvalue = Reader.Item([iS]).value
                oInfo.isChanged = False
                oInfo.visible = True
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
    ''' Writes the given instance's values, not Me's, into the matching columns of dRow. Columns
    ''' with no matching property are left untouched.
    ''' </summary>
    Public Sub Convert(ByVal _CardValueDataInfo As CardValueDataInfo, ByRef dRow As System.Data.DataRow)
        If dRow Is Nothing Then Exit Sub
        Dim dFind As Boolean = False
        For Each dCol As DataColumn In dRow.Table.Columns
            Dim pInfo As System.Reflection.PropertyInfo = _CardValueDataInfo.GetType.GetProperty(LCase(dCol.ColumnName))
            If Not pInfo Is Nothing Then
                Dim oInfo As InfoBase = pInfo.GetValue(_CardValueDataInfo, Nothing)
                ' Each value passes through ReturnValue before it is stored in the row.
                dRow.Item(oInfo.fieldName) = ReturnValue(oInfo.value)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Sets only the value of the first property whose name matches, ignoring case. An unknown name
    ''' is silently ignored.
    ''' </summary>
    Public Sub SetValue(ByVal sName As String, ByVal value As Object)
        Dim oInfo As InfoBase
        Dim PInfo As System.Reflection.PropertyInfo
        For Each PInfo In Me.GetType.GetProperties
            If UCase(PInfo.Name) = UCase(sName) Then
                oInfo = PInfo.GetValue(Me, Nothing)
                ' oldvalue is not touched here, so the previous value stays available through
                ' getOldValue until AcceptChanges runs.
                oInfo.value = value
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Makes the current values the new baseline by copying value into oldvalue for every field.
    ''' </summary>
    Public Sub AcceptChanges()
        Dim oInfo As VipTableInfo.InfoBase
        Dim pInfo As System.Reflection.PropertyInfo
        For Each pInfo In Me.GetType.GetProperties
            ' The direct conversion holds only because every public property of this class is an
            ' InfoBase. Adding a public property of another type would make this line fail.
            oInfo = pInfo.GetValue(Me, Nothing)
            oInfo.oldvalue = oInfo.value
        Next
    End Sub

    ''' <summary>
    ''' Builds the key condition from the fields named in GetOnlyId. CheckString uses it as its
    ''' Where clause.
    ''' </summary>
    Public Function GetOnlyidAnd() As String
        Return MakeOnlyidString(Me, Me.GetOnlyId)
    End Function

    ''' <summary>
    ''' Returns True exactly when the table exists and has at least one row. Row contents are not
    ''' examined, so a zero-row table and Nothing both give False.
    ''' </summary>
    Public Function iFExistInTab(ByVal oTab As DataTable) As Boolean
        Dim oRun As Boolean = False
        If oTab Is Nothing Then
            Return oRun
        End If

        If oTab.Rows.Count <= 0 Then
            Return oRun
        Else
            Return True
        End If

    End Function

    Public Function CheckString() As String
        ' Selects a constant 'Y' rather than any column, so only whether a row exists matters, and
        ' Top 1 caps the result at one row.
        Return "Select Top 1 'Y' from  " + TableName() + " Where " + GetOnlyidAnd()
    End Function

    ''' <summary>
    ''' The two-string UpdateString overload runs with both flags at their defaults, so the stamps
    ''' are refreshed too, and the empty second argument excludes no field.
    ''' </summary>
    Public Function CheckHaveRun() As String
        ' The key field list is passed, so the where part is built from the key fields after
        ' UpdateString runs SetOnlyId.
        Return UpdateString(GetOnlyId, "")
    End Function

    Public Function CheckNoHaveRun() As String
        ' Two string arguments select the first InsertString overload, so "id" becomes sOnlyidList
        ' and "" becomes sNoInsert. The stamps and onlyid are refreshed before the insert text is
        ' built.
        Return InsertString(GetOnlyId, "")
    End Function

    ''' <summary>
    ''' Copies values from any object whose public properties hold InfoBase fields, matching them by
    ''' each field's name. Fields with no counterpart here are ignored, and only values move, so
    ''' oldvalue and the other members here stay as they were.
    ''' </summary>
    Public Sub CopyValuesToMe(ByVal oInfo As Object)
        Dim oTmpInfo As VipTableInfo.InfoBase
        Dim pInfo As System.Reflection.PropertyInfo
        If oInfo Is Nothing Then
            Exit Sub
        End If

        For Each pInfo In oInfo.GetType.GetProperties
            ' TryCast skips source properties that are not field objects, so sources with other
            ' members can be passed.
            oTmpInfo = TryCast(pInfo.GetValue(oInfo, Nothing), VipTableInfo.InfoBase)
            If Not oTmpInfo Is Nothing Then
                ' SetValue matches the name case-insensitively and ignores names this class lacks.
                SetValue(oTmpInfo.name, oTmpInfo.value)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The comma-separated key list read by SetOnlyId, GetOnlyidAnd, CheckHaveRun and
    ''' CheckNoHaveRun. It currently names the single field id.
    ''' </summary>
    Public Function GetOnlyId() As String
        Return "id"
    End Function

    ''' <summary>
    ''' NonSerialized keeps the subscriber list out of the BinaryFormatter stream in clone, so
    ''' listeners are not written along with the record.
    ''' </summary>
    <NonSerialized()> _
    Public Event ValueChanging(ByVal FieldName As String, ByVal value As Object)

    ''' <summary>
    ''' Excluded from serialization for the same reason as ValueChanging.
    ''' </summary>
    <NonSerialized()> _
    Public Event ValueChanged(ByVal FieldName As String, ByVal value As Object)


End Class
