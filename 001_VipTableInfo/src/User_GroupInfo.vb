Imports VipTools

''' <summary>
''' Holds one User_Group record as fifteen public InfoBase properties, reached by name through
''' reflection, and builds SQL text for it. Serializable is needed because clone copies the object
''' with BinaryFormatter.
''' </summary>
<Serializable()> _
Public Class User_GroupInfo

    ''' <summary>
    ''' On an event, NonSerialized applies to its hidden delegate field, so subscribers to this
    ''' object are not carried into the copy that clone makes.
    ''' </summary>
    <NonSerialized()> Public Event ValueChanging(ByVal FieldName As String, ByVal value As Object)
    <NonSerialized()> Public Event ValueChanged(ByVal FieldName As String, ByVal value As Object)
    ''' <summary>
    ''' Walks every public property and subscribes to the change events of each one that holds an
    ''' InfoBase, forwarding them through VChanging and VChanged so that one listener on this object
    ''' hears about any field. TryCast skips properties that are still Nothing. Only the
    ''' constructors call it, so an InfoBase put in place later through a property setter is not
    ''' hooked, and a copy made by clone does not run it either.
    ''' </summary>
    Private Sub AddEvent()
        Dim PInfo As System.Reflection.PropertyInfo
        Dim oInfo As InfoBase = Nothing
        For Each PInfo In Me.GetType.GetProperties()
            oInfo = TryCast(PInfo.GetValue(Me, Nothing), InfoBase)
            If oInfo IsNot Nothing Then
                AddHandler oInfo.ValueChanging, AddressOf VChanging
                AddHandler oInfo.ValueChanged, AddressOf VChanged
            End If
        Next
    End Sub
    ''' <summary>
    ''' Relays a field's ValueChanging event unchanged, with the field name and value that the
    ''' InfoBase supplied.
    ''' </summary>
    Private Sub VChanging(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanging(FieldName, value)
    End Sub
    ''' <summary>
    ''' Relays a field's ValueChanged event in the same way.
    ''' </summary>
    Private Sub VChanged(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanged(FieldName, value)
    End Sub

#Region "设置系统变量值"

    'pid            'S:30, 父级ID		
    Private _pid As InfoBase
    'id             'S:30, 自身的ID		
    Private _id As InfoBase
    'cid            'S:30, 子级ID		
    Private _cid As InfoBase
    'indexid        'I:4, 顺序ID		
    Private _indexid As InfoBase
    'state          'S:20, 会员业务的状态		
    Private _state As InfoBase
    'name           'S:80, 会员业务的名称		
    Private _name As InfoBase
    'ms             'S:200, 本条会员业务组的描述		
    Private _ms As InfoBase
    'type           'S:20, 自己所属的类型[Base=基础|Sub=子|Opr=操作用权限|Stor=仓库用权限][是一串定义的字符细节在菜单中有。用，分开的例：base,stor，自己添加的权限可以加在最后。用，号分开]	*	
    Private _type As InfoBase
    'userlevel      'I:4, 级别,本业务的级别[基级为0....10]		
    Private _userlevel As InfoBase
    'newdate        'S:10, 第一次添加时的日期		
    Private _newdate As InfoBase
    'newtime        'S:8, 第一次添加时的时间		
    Private _newtime As InfoBase
    'onlyid         'S:250, 唯一值		
    Private _onlyid As InfoBase
    'chgdate        'S:10, 更新日期		
    Private _chgdate As InfoBase
    'chgtime        'S:8, 更新时间		
    Private _chgtime As InfoBase
    'chgmode        'S:1, 更新模式(N=New,C=Chg)		
    Private _chgmode As InfoBase
#End Region

#Region "系统变量的属性"

    ''' <summary>
    ''' Like every property below, this hands out the InfoBase itself, so callers change the value
    ''' through it. The setter replaces the object without attaching the event forwarding that
    ''' AddEvent gave the original.
    ''' </summary>
    Public Property pid() As InfoBase
        Get
            Return _pid
        End Get
        Set(ByVal value As InfoBase)
            _pid = value
        End Set
    End Property

    Public Property id() As InfoBase
        Get
            Return _id
        End Get
        Set(ByVal value As InfoBase)
            _id = value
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

    Public Property name() As InfoBase
        Get
            Return _name
        End Get
        Set(ByVal value As InfoBase)
            _name = value
        End Set
    End Property

    Public Property ms() As InfoBase
        Get
            Return _ms
        End Get
        Set(ByVal value As InfoBase)
            _ms = value
        End Set
    End Property

    ''' <summary>
    ''' Brackets let the keyword Type serve as a name. Reflection still sees the property as "type",
    ''' which is the name getValue, SetValue and Convert match.
    ''' </summary>
    Public Property [type]() As InfoBase
        Get
            Return _type
        End Get
        Set(ByVal value As InfoBase)
            _type = value
        End Set
    End Property

    Public Property userlevel() As InfoBase
        Get
            Return _userlevel
        End Get
        Set(ByVal value As InfoBase)
            _userlevel = value
        End Set
    End Property

    Public Property newdate() As InfoBase
        Get
            Return _newdate
        End Get
        Set(ByVal value As InfoBase)
            _newdate = value
        End Set
    End Property

    Public Property newtime() As InfoBase
        Get
            Return _newtime
        End Get
        Set(ByVal value As InfoBase)
            _newtime = value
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

#Region "初始化系统变量的类型 SetPass=密码进行特殊设置   SetDateTime=根据当前的时间日期进行设置"
    ''' <summary>
    ''' Stamps chgdate and chgtime from a single DateTime.Now reading so the two parts agree. It
    ''' uses the 10- and 8-character layouts that the field sizes call for, then resets isChanged on
    ''' both. newdate and newtime are left alone.
    ''' </summary>
    Public Sub SetDateTime()
        Dim dNow As DateTime = DateTime.Now
        _chgdate.value = Format(dNow, "yyyy-MM-dd")
        _chgtime.value = Format(dNow, "HH:mm:ss")
        _chgdate.isChanged = False
        _chgtime.isChanged = False
    End Sub


    ''' <summary>
    ''' 根据定义的唯一值的设置生成唯一值
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetOnlyId()
        ' GetOnlyId returns "pid,id", so the key is the text of pid followed directly by the text
        ' of id, with no separator. For example, pid "A1" and id "23" give onlyid "A123". A name
        ' in the list that matches no property makes getValue return Nothing, and ToString then
        ' throws.
        Dim sOnlyid() As String = GetOnlyId.Split(",")
        Dim sValue As String
        ' Cleared first so that repeated calls rebuild the key instead of appending to the
        ' previous one.
        _onlyid.value = ""
        For Each sValue In sOnlyid
            _onlyid.value += getValue(sValue).ToString
        Next

    End Sub


    ''' <summary>
    ''' 初始化本类的对象的定义
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' Each field gets its name and starting value here. The numeric fields start at 0, chgmode
        ' at "N", and chgdate and chgtime at fixed text in the same date and time layouts that
        ' SetDateTime writes.
        _pid = New InfoBase("pid", "pid", "", "父级ID")
        _id = New InfoBase("id", "id", "", "自身的ID")
        _cid = New InfoBase("cid", "cid", "", "子级ID")
        _indexid = New InfoBase("indexid", "indexid", 0, "顺序ID")
        _state = New InfoBase("state", "state", "", "会员业务的状态")
        _name = New InfoBase("name", "name", "", "会员业务的名称")
        _ms = New InfoBase("ms", "ms", "", "本条会员业务组的描述")
        _type = New InfoBase("type", "type", "无", "自己所属的类型[Base=基础|Sub=")
        _userlevel = New InfoBase("userlevel", "userlevel", 0, "级别,本业务的级别[基级为0....1")
        _newdate = New InfoBase("newdate", "newdate", "", "第一次添加时的日期")
        _newtime = New InfoBase("newtime", "newtime", "", "第一次添加时的时间")
        _onlyid = New InfoBase("onlyid", "onlyid", "", "唯一值")
        _chgdate = New InfoBase("chgdate", "chgdate", "2000-01-01", "更新日期")
        _chgtime = New InfoBase("chgtime", "chgtime", "00:00:00", "更新时间")
        _chgmode = New InfoBase("chgmode", "chgmode", "N", "更新模式(N=New,C=Chg)")
        ' Must come after every field is created, since AddEvent finds the InfoBase objects
        ' through the properties and skips any that are still Nothing.
        AddEvent()
    End Sub

    ''' <summary>
    ''' 初始化本类的对象的定义
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal dDate As Boolean)
        ' Repeats the parameterless constructor's setup line for line, so a field added to one
        ' must also be added to the other.
        _pid = New InfoBase("pid", "pid", "", "父级ID")
        _id = New InfoBase("id", "id", "", "自身的ID")
        _cid = New InfoBase("cid", "cid", "", "子级ID")
        _indexid = New InfoBase("indexid", "indexid", 0, "顺序ID")
        _state = New InfoBase("state", "state", "", "会员业务的状态")
        _name = New InfoBase("name", "name", "", "会员业务的名称")
        _ms = New InfoBase("ms", "ms", "", "本条会员业务组的描述")
        _type = New InfoBase("type", "type", "无", "自己所属的类型[Base=基础|Sub=")
        _userlevel = New InfoBase("userlevel", "userlevel", 0, "级别,本业务的级别[基级为0....1")
        _newdate = New InfoBase("newdate", "newdate", "", "第一次添加时的日期")
        _newtime = New InfoBase("newtime", "newtime", "", "第一次添加时的时间")
        _onlyid = New InfoBase("onlyid", "onlyid", "", "唯一值")
        _chgdate = New InfoBase("chgdate", "chgdate", "2000-01-01", "更新日期")
        _chgtime = New InfoBase("chgtime", "chgtime", "00:00:00", "更新时间")
        _chgmode = New InfoBase("chgmode", "chgmode", "N", "更新模式(N=New,C=Chg)")
        ' With dDate True, the change stamp is set to the current moment before AddEvent runs, so
        ' this assignment raises nothing through this object's own events.
        If dDate Then SetDateTime()
        AddEvent()
    End Sub

#End Region

#Region "得到数据库的表对象名"

    ''' <summary>
    ''' The name is padded with a space on each side so it can be concatenated straight into SQL, as
    ''' CheckString does.
    ''' </summary>
    Public Function TableName() As String
        Return " User_Group "
    End Function

#End Region

#Region "克隆系统的变量"


    ''' <summary>
    ''' Makes a deep copy by serializing the whole object graph into memory and reading it back,
    ''' which requires InfoBase and everything it holds to be serializable too. No constructor runs
    ''' on the copy, so AddEvent is never called for it and it starts with no subscribers of its
    ''' own.
    ''' </summary>
    Public Function clone() As User_GroupInfo
        Dim mem As New System.IO.MemoryStream
        Dim b As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        Dim s As New System.Runtime.Serialization.StreamingContext(System.Runtime.Serialization.StreamingContextStates.Clone)

        b = New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter(Nothing, s)
        b.Serialize(mem, Me)
        ' Deserialize reads from the current position, so the stream is rewound to its start after
        ' writing.
        mem.Seek(0, 0)
        clone = b.Deserialize(mem)
        mem.Close()
    End Function


#End Region


#Region "根据变量名得到相类值"
    ''' <summary>
    ''' 根据变量名得到相类值
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum ValueOne
        ''' <summary>
        ''' Selects which part of a field's InfoBase getValueS returns.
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
    ''' The get helpers below differ only in the ValueOne member they pass on to getValueS.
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
    ''' Matches sName against property names without regard to case, so "NAME" and "name" both find
    ''' the name property, then returns the chosen part of its InfoBase. An unknown name returns
    ''' Nothing instead of failing. Each call searches all properties in turn.
    ''' </summary>
    Public Function getValueS(ByVal sName As String, ByVal GetValueOne As ValueOne) As Object
        Dim PInfo As System.Reflection.PropertyInfo
        Dim oInfo As InfoBase
        For Each PInfo In Me.GetType.GetProperties()
            If UCase(PInfo.Name) = UCase(sName) Then
                ' The property is assumed to hold an InfoBase; one left as Nothing makes the
                ' member access below throw.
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
        Return Nothing

    End Function

#End Region

    ''' <summary>
    ''' 根据对象得到insert的string语句
    ''' </summary>
    ''' <param name="sOnlyidList">唯一值的列表</param>
    ''' <param name="sNoInsert">不插入的列表 还有3个系统的自动加入的不计算</param>
    ''' <param name="dAutoOnlyid">是否自动对唯一值及更新时间等自动处理</param>
    ''' <param name="dAutoChgDate">是否自动更新时间设置</param>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public Function InsertString(ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        ' The stamp and onlyid are rewritten on this object before the statement is built, so
        ' these changes stay on it even if the SQL is never run. Pass False to keep the existing
        ' values.
        If dAutoChgDate Then SetDateTime()
        If dAutoOnlyid Then SetOnlyId()
        ' Nothing is passed where the other overload passes its sOnlyId argument.
        Return MakeDbInsert(Me, Nothing, sOnlyidList, sNoInsert)
    End Function

    ''' <summary>
    '''根据对象得到insert的string语句
    ''' </summary>
    ''' <param name="sOnlyId"></param>
    ''' <param name="sOnlyidList">唯一值的列表</param>
    ''' <param name="sNoInsert">不插入的列表 还有3个系统的自动加入的不计算</param>
    ''' <param name="dAutoOnlyid"></param>
    ''' <param name="dAutoChgDate">是否自动更新时间设置</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function InsertString(ByVal sOnlyId As String, ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        ' Same order as the overload above, except that sOnlyId goes to MakeDbInsert in place of
        ' Nothing.
        If dAutoChgDate Then SetDateTime()
        If dAutoOnlyid Then SetOnlyId()
        Return MakeDbInsert(Me, sOnlyId, sOnlyidList, sNoInsert)
    End Function


    ''' <summary>
    ''' 根据对象得到Update的string语句
    ''' </summary>
    ''' <param name="sWhereFieldList">微据那此字段当成条件来更新</param>
    ''' <param name="sNoUpDate">不更新的列表 还有3个系统的自动加入的不计算</param>
    ''' <param name="dAutoChgDate">是否自动更新时间设置</param>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public Function UpdateString(ByVal sUpdateString As String, ByVal sWhereFieldList As String, ByVal sNoUpDate As String, ByVal sWhere As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        ' Refreshes the stamp and onlyid first, as InsertString does, then passes the caller's
        ' update text and where clause through unchanged.
        If dAutoChgDate Then SetDateTime()
        If dAutoOnlyid Then SetOnlyId()
        Return MakeDbUpdate(Me, sUpdateString, sWhereFieldList, sNoUpDate, sWhere)
    End Function

    Public Function UpdateString(ByVal sWhereFieldList As String, ByVal sNoUpDate As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then SetDateTime()
        If dAutoOnlyid Then SetOnlyId()
        ' This short form passes Nothing for both the update text and the explicit where clause,
        ' so only sWhereFieldList and sNoUpDate carry the caller's choices.
        Return MakeDbUpdate(Me, Nothing, sWhereFieldList, sNoUpDate, Nothing)
    End Function

    ''' <summary>
    ''' Delete语句
    ''' </summary>
    ''' <param name="sWhere">删除的条件</param>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public Function DeleteString(ByVal sWhere) As String
        ' Adds the WHERE keyword when the text lacks it. The test is a case-insensitive substring
        ' check, so text such as "where id='7'" is used as is, while "id='7'" becomes "Delete from
        ' User_Group  Where id='7'". An empty condition yields a statement with no WHERE clause,
        ' which removes every row. sWhere has no declared type, so it is taken as Object.
        If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then sWhere = " Where " & sWhere
        Return "Delete from User_Group " & sWhere
    End Function


#Region "得到select语句"

    ''' <summary>
    ''' 得到返回按sWhere的取一条记录的语句
    ''' </summary>
    ''' <param name="sSelect"></param>
    ''' <param name="sWhere"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetOneString(ByVal sSelect As String, ByVal sWhere As String) As String
        ' This form routes through sWhere. Passing Nothing sends both lists to GetSelectWhere as
        ' Nothing, while an empty string produces a query with no condition.
        Return GetOne(sSelect, sWhere, Nothing, Nothing)
    End Function

    ''' <summary>
    ''' 得到按sFieldList值相同的条件的第一条记录
    ''' </summary>
    ''' <param name="sSelect"></param>
    ''' <param name="sFieldList"></param>
    ''' <param name="sValueList"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetOneString(ByVal sSelect As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        ' The field and value lists are passed with sWhere as Nothing, which is what makes GetOne
        ' use GetSelectWhere.
        Return GetOne(sSelect, Nothing, sFieldList, sValueList)
    End Function

    ''' <summary>
    ''' 得到返回按sWhere的取前几条记录的语句
    ''' </summary>
    ''' <param name="sSelect"></param>
    ''' <param name="sWhere"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetMoreString(ByVal sSelect As String, ByVal sWhere As String) As String
        ' Same split as GetOneString, but the result carries no Top limit.
        Return GetMore(sSelect, sWhere, Nothing, Nothing)
    End Function

    ''' <summary>
    ''' 得到前几条的select的语句
    ''' </summary>
    ''' <param name="sSelect"></param>
    ''' <param name="sFieldList"></param>
    ''' <param name="sValueList"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetMoreString(ByVal sSelect As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Return GetMore(sSelect, Nothing, sFieldList, sValueList)
    End Function

#End Region

    ''' <summary>
    ''' 根据提交的语句生成取一条记录的语句
    ''' </summary>
    ''' <param name="sSelect">查询的字段</param>
    ''' <param name="sWhere">搜索条件</param>
    ''' <param name="sFieldList">按那个字符相值的条件</param>
    ''' <param name="sValueList">按这个字符相值的条件</param>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Private Function GetOne(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim sRetuenValue As String = ""
        Try
            ' Nothing, not an empty string, is the signal to build the condition from sFieldList
            ' and sValueList. An empty sWhere falls to the Else branch and leaves the query
            ' without a condition.
            If sWhere Is Nothing Then
                sRetuenValue = GetSelectWhere(sFieldList, sValueList)
            Else
                If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
                    sRetuenValue = " Where " & sWhere
                Else
                    sRetuenValue = sWhere
                End If
            End If
            ' Example: sSelect "*" and sWhere "id='7'" give "Select Top 1 * from User_Group  Where
            ' id='7'".
            Return "Select Top 1 " & sSelect & " from User_Group " & sRetuenValue
        Catch ex As Exception
            ' Any failure, including one from GetSelectWhere, is rethrown as ApplicationException,
            ' keeping the original message and the inner exception.
            Throw New ApplicationException(ex.Message, ex)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' 根据提交的语句生成取多条记录语句
    ''' </summary>
    ''' <param name="sSelect">查询的字段</param>
    ''' <param name="sWhere">搜索条件</param>
    ''' <param name="sFieldList">按那个字符相值的条件</param>
    ''' <param name="sValueList">按这个字符相值的条件</param>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Private Function GetMore(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim sRetuenValue As String = ""
        Try
            If sWhere Is Nothing Then
                sRetuenValue = GetSelectWhere(sFieldList, sValueList)
            Else
                If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
                    sRetuenValue = " Where " & sWhere
                Else
                    sRetuenValue = sWhere
                End If
            End If
            ' Differs from GetOne only in leaving out Top 1, so every matching row is returned.
            Return "Select  " & sSelect & " from User_Group " & sRetuenValue
        Catch ex As Exception
            Throw New ApplicationException(ex.Message, ex)
        Finally
        End Try
    End Function

#Region "在类里面得到返回值的程序的"

    ''' <summary>
    ''' 设置类里的所有的值
    ''' </summary>
    ''' <param name="dRow">DataRow</param>
    ''' <returns>User_GroupInfo</returns>
    ''' <remarks></remarks>
    Public Function Convert(ByVal dRow As DataRow) As User_GroupInfo
        ' Fills this instance in place from the row and returns Me, or Nothing when no column
        ' matches a property. Column names are lower-cased before the case-sensitive GetProperty
        ' lookup, so "PID" finds pid. Unmatched columns are ignored, and properties without a
        ' column keep their values. Example: columns ID, Name and Extra set id and name, skip
        ' Extra, and return Me.
        If dRow Is Nothing Then Return Nothing

        Dim dCol As DataColumn
        Dim dOk As Boolean = False
        For Each dCol In dRow.Table.Columns
            Dim PInfo As System.Reflection.PropertyInfo = Me.GetType.GetProperty(LCase(dCol.ColumnName))
            If PInfo IsNot Nothing Then
                Dim oInfo As InfoBase = PInfo.GetValue(Me, Nothing)
                ' The cell is read by the InfoBase's fieldName rather than by dCol, so fieldName
                ' must also be a column of the table or the DataRow indexer throws. A database
                ' null arrives as DBNull.Value and is stored as it is.
                oInfo.value = dRow(oInfo.fieldName)
                ' Value and oldvalue are set equal and isChanged is cleared, so a freshly loaded
                ' field counts as unchanged.
                oInfo.oldvalue = dRow(oInfo.fieldName)
                oInfo.isChanged = False
                oInfo.visible = True
                dOk = True
            End If
        Next
        If dOk Then
            Return Me
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' 得到ArrayList 里的所有的名或相相类值
    ''' </summary>
    ''' <param name="Reader">ArrayList</param>
    ''' <returns>User_GroupInfo</returns>
    ''' <remarks></remarks>
    Public Function Convert(ByVal Reader As ArrayList) As User_GroupInfo
        ' Follows the same loading rules as the DataRow form. Elements are late-bound, so each
        ' must expose name and value members or the access fails at run time.
        If Reader Is Nothing Then Return Nothing

        Dim iCount As Integer
        Dim dOk As Boolean = False
        For iCount = 0 To Reader.Count - 1
            Dim PInfo As System.Reflection.PropertyInfo = Me.GetType.GetProperty(LCase(Reader(iCount).name))
            If PInfo IsNot Nothing Then
                Dim oInfo As InfoBase = PInfo.GetValue(Me, Nothing)
                oInfo.value = Reader(iCount).value
                oInfo.oldvalue = Reader(iCount).value
                oInfo.isChanged = False
                oInfo.visible = True
                dOk = True
            End If
        Next
        If dOk Then
            Return Me
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' 把类的值付到DataRow里来
    ''' </summary>
    ''' <param name="_User_GroupInfo">User_GroupInfo</param>
    ''' <param name="dRow">DataRow</param>
    ''' <remarks></remarks>
    Public Sub Convert(ByVal _User_GroupInfo As User_GroupInfo, ByRef dRow As DataRow)
        ' Copies values from _User_GroupInfo, not from Me, into the matching columns of dRow,
        ' passing each through ReturnValue first. A Nothing row is ignored.
        If dRow Is Nothing Then Exit Sub

        Dim dCol As DataColumn
        For Each dCol In dRow.Table.Columns
            Dim PInfo As System.Reflection.PropertyInfo = _User_GroupInfo.GetType.GetProperty(LCase(dCol.ColumnName))
            If PInfo IsNot Nothing Then
                Dim oInfo As InfoBase = PInfo.GetValue(_User_GroupInfo, Nothing)
                dRow(oInfo.fieldName) = ReturnValue(oInfo.value)
            End If
        Next
    End Sub

#End Region

    ''' <summary>
    ''' 按Sname值里来改变值
    ''' </summary>
    ''' <param name="sName"></param>
    ''' <param name="value"></param>
    ''' <remarks></remarks>
    Public Sub SetValue(ByVal sName As String, ByVal value As Object)
        ' Stops at the first case-insensitive match, and an unknown sName is silently ignored.
        ' Only value is written, so oldvalue keeps the earlier value until AcceptChanges.
        Dim PInfo As System.Reflection.PropertyInfo
        Dim oInfo As InfoBase
        For Each PInfo In Me.GetType.GetProperties()
            If UCase(PInfo.Name) = UCase(sName) Then
                oInfo = PInfo.GetValue(Me, Nothing)
                oInfo.value = value
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' 改值成功的话把新值付到老值客中
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub AcceptChanges()
        ' Copies value into oldvalue on every property, making the current values the new
        ' baseline; isChanged is not touched. Every property must hold an InfoBase here, since the
        ' result is used without a Nothing check.
        Dim PInfo As System.Reflection.PropertyInfo
        Dim oInfo As InfoBase
        For Each PInfo In Me.GetType.GetProperties()
            oInfo = PInfo.GetValue(Me, Nothing)
            oInfo.oldvalue = oInfo.value
        Next
    End Sub

    ''' <summary>
    ''' 得到where 唯一性字
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetOnlyidAnd() As String
        ' Builds the condition for the unique key "pid,id" from this object's values through
        ' MakeOnlyidString.
        Return MakeOnlyidString(Me, GetOnlyId())
    End Function
    ''' <summary>
    ''' 判断一个表里有没有本行
    ''' </summary>
    ''' <param name="oTab"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function iFExistInTab(ByVal oTab As DataTable) As Boolean
        ' Returns True for any non-Nothing table with at least one row; the row contents are not
        ' compared with this object.
        Dim dOk As Boolean = False
        If oTab Is Nothing Then Return dOk
        If oTab.Rows.Count <= 0 Then Return dOk
        Return True
    End Function
    ''' <summary>
    ''' 得到唯一性判断的语句
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CheckString() As String
        ' Example result: "Select Top 1 'Y' from   User_Group  Where " followed by the key
        ' condition. The extra spaces come from TableName's padding.
        Return "Select Top 1 'Y' from  " & Me.TableName() & " Where " & Me.GetOnlyidAnd()
    End Function
    ''' <summary>
    ''' 如果存在就更新的sql语句
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CheckHaveRun() As String
        ' Resolves to the four-argument UpdateString, with "pid,id" as sWhereFieldList and no
        ' fields excluded. It also refreshes the stamp and onlyid as a side effect.
        Return Me.UpdateString(Me.GetOnlyId(), "", True, True)
    End Function
    ''' <summary>
    ''' 如果不存在插入的语句
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CheckNoHaveRun() As String
        ' With four arguments this binds to the first InsertString overload, not the one that
        ' takes sOnlyId. So "pid,id" goes in as sOnlyidList and sNoInsert is empty.
        Return Me.InsertString(Me.GetOnlyId(), "", True, True)
    End Function

    ''' <summary>
    ''' 复制infobase的值到自己的对像里
    ''' </summary>
    ''' <param name="oInfo"></param>
    ''' <remarks></remarks>
    Public Sub CopyValuesToMe(ByVal oInfo As Object)
        ' Accepts any object. Each of its properties that holds an InfoBase is copied, by that
        ' InfoBase's name, into the matching property here through SetValue, so matching ignores
        ' case and names with no counterpart are dropped. Only value moves; oldvalue and the flags
        ' here stay as they were.
        If oInfo Is Nothing Then Exit Sub
        Dim oPro As System.Reflection.PropertyInfo
        Dim oCInfo As InfoBase
        For Each oPro In oInfo.GetType.GetProperties()
            oCInfo = TryCast(oPro.GetValue(oInfo, Nothing), InfoBase)
            If oCInfo IsNot Nothing Then Me.SetValue(oCInfo.name, oCInfo.value)
        Next
    End Sub


    ''' <summary>
    ''' 得到唯一的索引 可以是同时可以是多个用,隔开的，按顺序来
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetOnlyId() As String
        ' The order matters: SetOnlyId concatenates pid before id, and the same list feeds
        ' GetOnlyidAnd, CheckHaveRun and CheckNoHaveRun.
        Return "pid,id"
    End Function

End Class
