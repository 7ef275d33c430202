''' <summary>
''' Holds one row of the yw_jeczje table as twelve InfoBase-wrapped fields and builds SQL text and
''' DataRow conversions around them. The generic members find fields by reflection over the public
''' properties. getValueS and SetValue match names case-insensitively, Convert matches the
''' lower-cased column name, and AcceptChanges casts every public property to InfoBase, so any new
''' public property must return an InfoBase. Both constructors create all wrappers first and then
''' call AddEvent, which relays each wrapper's change events through this object's own events. The
''' insert and update builders first stamp chgdate/chgtime and rebuild onlyid from the key list
''' id,cid,indexid, then pass the object to SharedTools for the statement text.
''' </summary>
<Serializable()> _
Public Class yw_jeczjeInfo

    '写一个缺省的属性,让人家使用类的时候,调用的是这个缺省的属性,再封装一些其他的属性,比如判断是否有某个值
    '等等
#Region " 自身的属性 "

    ''' <summary>
    ''' Each backing field is an InfoBase wrapper created in both constructors. The reflection-based
    ''' members reach these fields only through the matching public properties below, never
    ''' directly.
    ''' </summary>
    Private _id As InfoBase              '自身的ID
    Private _pid As InfoBase              '父级ID
    Private _cid As InfoBase              '子级ID
    Private _indexid As InfoBase              '顺序ID
    Private _state As InfoBase              '本业务状态[Y/N]
    Private _cznumber As InfoBase              '所要达到的储值金额
    Private _jenumber As InfoBase              '赠送的金额
    Private _iftimes As InfoBase              '是否成倍赠送
    Private _onlyid As InfoBase              '唯一值
    Private _chgdate As InfoBase              '更新日期
    Private _chgtime As InfoBase              '更新时间
    Private _chgmode As InfoBase              '更新模式(N=New,C=Chg)
#End Region


#Region " "

    ''' <summary>
    ''' 知道某个字段或某个属性改变的时候是要通过事件来实现
    ''' </summary>
    ''' <history>
    '''    2008-1-22 
    ''' </history>
    <NonSerialized()> Public Event ValueChanging(ByVal FieldName As String, ByVal value As Object)

    ''' <summary>
    ''' Raised by VChanged with whatever field name and value the wrapper reported. Like
    ''' ValueChanging, the backing delegate is NonSerialized, so subscribers are not written into
    ''' the stream that clone uses.
    ''' </summary>
    <NonSerialized()> Public Event ValueChanged(ByVal FieldName As String, ByVal value As Object)

    ''' <summary>
    ''' 应该在创建类的时候增加事件
    ''' </summary>
    ''' <history>
    '''    2008-1-22 
    ''' </history>
    Private Sub AddEvent()
        ' Stays Nothing for any property whose value is not an InfoBase, and such properties are
        ' skipped.
        Dim sInfoBase As InfoBase = Nothing

        ' Scans the public properties rather than the private fields. The wrappers must already
        ' exist when this runs, which is why both constructors call it last: a property still
        ' holding Nothing would get no handlers.
        For Each pInfo As System.Reflection.PropertyInfo In Me.GetType().GetProperties
            sInfoBase = TryCast(pInfo.GetValue(Me, Nothing), InfoBase)
            If sInfoBase IsNot Nothing Then
                ' VChanging and VChanged re-raise the wrapper's events here, so a consumer
                ' subscribes once to this object instead of to each of the twelve wrappers.
                AddHandler sInfoBase.ValueChanging, AddressOf VChanging
                AddHandler sInfoBase.ValueChanged, AddressOf VChanged
            End If
        Next
    End Sub

    '''<summary>
    ''' 发生ChangeValue的时候触发事件
    ''' </summary>
    Private Sub VChanging(ByVal FieldName As String, ByVal value As Object)
        ' Passes the wrapper's field name and value through unchanged, so listeners can tell which
        ' column is changing.
        RaiseEvent ValueChanging(FieldName, value)
    End Sub

    ''' <summary>
    ''' 发生ValueChanged的时候触发的事件
    ''' </summary>
    ''' <history>
    '''    2008-1-22
    ''' </history>
    Private Sub VChanged(ByVal FieldName As String, ByVal value As Object)
        ' Fires after the wrapper reports the change, mirroring VChanging.
        RaiseEvent ValueChanged(FieldName, value)
    End Sub
#End Region

#Region "自身的属性"
    ''' <summary>
    ''' Property names are all lower case, and this matters: Convert looks them up with the
    ''' lower-cased column name through the case-sensitive GetProperty. AddEvent runs only in the
    ''' constructors, so an InfoBase assigned through a setter later has no relay handlers attached.
    ''' </summary>
    Public Property id() As InfoBase
        Get
            Return Me._id
        End Get
        Set(ByVal value As InfoBase)
            Me._id = value
        End Set
    End Property
    Public Property pid() As InfoBase
        Get
            Return Me._pid
        End Get
        Set(ByVal value As InfoBase)
            Me._pid = value
        End Set
    End Property
    Public Property cid() As InfoBase
        Get
            Return Me._cid
        End Get
        Set(ByVal value As InfoBase)
            Me._cid = value
        End Set
    End Property
    Public Property indexid() As InfoBase
        Get
            Return Me._indexid
        End Get
        Set(ByVal value As InfoBase)
            Me._indexid = value
        End Set
    End Property
    ''' <summary>
    ''' Per the field's comment, the expected values are Y or N. It starts as an empty string.
    ''' </summary>
    Public Property state() As InfoBase
        Get
            Return Me._state
        End Get
        Set(ByVal value As InfoBase)
            Me._state = value
        End Set
    End Property
    ''' <summary>
    ''' Starts as the integer 0, as do jenumber and indexid. All other wrappers start with string
    ''' values.
    ''' </summary>
    Public Property cznumber() As InfoBase
        Get
            Return Me._cznumber
        End Get
        Set(ByVal value As InfoBase)
            Me._cznumber = value
        End Set
    End Property
    Public Property jenumber() As InfoBase
        Get
            Return Me._jenumber
        End Get
        Set(ByVal value As InfoBase)
            Me._jenumber = value
        End Set
    End Property
    Public Property iftimes() As InfoBase
        Get
            Return Me._iftimes
        End Get
        Set(ByVal value As InfoBase)
            Me._iftimes = value
        End Set
    End Property
    Public Property onlyid() As InfoBase
        Get
            Return Me._onlyid
        End Get
        Set(ByVal value As InfoBase)
            Me._onlyid = value
        End Set
    End Property
    Public Property chgdate() As InfoBase
        Get
            Return Me._chgdate
        End Get
        Set(ByVal value As InfoBase)
            Me._chgdate = value
        End Set
    End Property
    Public Property chgtime() As InfoBase
        Get
            Return Me._chgtime
        End Get
        Set(ByVal value As InfoBase)
            Me._chgtime = value
        End Set
    End Property
    Public Property chgmode() As InfoBase
        Get
            Return Me._chgmode
        End Get
        Set(ByVal value As InfoBase)
            Me._chgmode = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Takes a single Now snapshot so the date and time parts agree. Two separate Now calls could
    ''' straddle midnight.
    ''' </summary>
    Public Sub SetDateTime()
        Dim dNow As DateTime = DateTime.Now
        ' Text forms, for example "2024-03-05" and "14:07:09", which replace the "2000-01-01" and
        ' "00:00:00" constructor defaults.
        Me._chgdate.value = Format(dNow, "yyyy-MM-dd")
        Me._chgtime.value = Format(dNow, "HH:mm:ss")
        ' Clears isChanged after the writes, so whatever the value setter does to the flag, the
        ' automatic stamp leaves both fields reported as unchanged.
        Me._chgdate.isChanged = False
        Me._chgtime.isChanged = False
    End Sub

    ''' <summary>
    ''' 直接Set OnlyId
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetOnlyId()
        ' GetOnlyId returns "id,cid,indexid". Split does not trim, so the names in that list must
        ' have no spaces around the commas.
        Dim arrOnlyid As String = GetOnlyId() '获取onlyid的值 'id,name
        Dim strName As String
        Dim onlys As String() = arrOnlyid.Split(",")
        ' Resets the key first, so repeated calls rebuild it rather than keep appending.
        Me._onlyid.value = ""
        For Each strName In onlys
            ' Concatenates the key values with no separator. For example, id "A", cid "B" and
            ' indexid 0 give onlyid "AB0". Every listed name must match a property, because an
            ' unmatched name makes getValue return Nothing.
            _onlyid.value += Me.getValue(strName).ToString
        Next


    End Sub


    ''' <summary>
    ''' 构造函数
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' New() keeps the fixed defaults chgdate "2000-01-01", chgtime "00:00:00" and chgmode "N".
        ' New(True) additionally stamps the current date and time.
        _id = New InfoBase("id", "id", "", "自身的ID")
        _pid = New InfoBase("pid", "pid", "", "父级ID")
        _cid = New InfoBase("cid", "cid", "", "子级ID")
        _indexid = New InfoBase("indexid", "indexid", 0, "顺序ID")
        _state = New InfoBase("state", "state", "", "本业务状态[Y/N]")
        _cznumber = New InfoBase("cznumber", "cznumber", 0, "所要达到的储值金额")
        _jenumber = New InfoBase("jenumber", "jenumber", 0, "赠送的金额")
        _iftimes = New InfoBase("iftimes", "iftimes", "", "是否成倍赠送")
        _onlyid = New InfoBase("onlyid", "onlyid", "", "唯一值")
        _chgdate = New InfoBase("chgdate", "chgdate", "2000-01-01", "更新日期")
        _chgtime = New InfoBase("chgtime", "chgtime", "00:00:00", "更新时间")
        _chgmode = New InfoBase("chgmode", "chgmode", "N", "更新模式(N=New,C=Chg)")

        ' Must follow the wrapper creation above, because AddEvent reads the wrappers through the
        ' properties.
        AddEvent()

    End Sub
    ''' <summary>
    ''' 新建实体的时候构建这个
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal dDate As Boolean)
        _id = New InfoBase("id", "id", "", "自身的ID")
        _pid = New InfoBase("pid", "pid", "", "父级ID")
        _cid = New InfoBase("cid", "cid", "", "子级ID")
        _indexid = New InfoBase("indexid", "indexid", 0, "顺序ID")
        _state = New InfoBase("state", "state", "", "本业务状态[Y/N]")
        _cznumber = New InfoBase("cznumber", "cznumber", 0, "所要达到的储值金额")
        _jenumber = New InfoBase("jenumber", "jenumber", 0, "赠送的金额")
        _iftimes = New InfoBase("iftimes", "iftimes", "", "是否成倍赠送")
        _onlyid = New InfoBase("onlyid", "onlyid", "", "唯一值")
        _chgdate = New InfoBase("chgdate", "chgdate", "2000-01-01", "更新日期")
        _chgtime = New InfoBase("chgtime", "chgtime", "00:00:00", "更新时间")
        _chgmode = New InfoBase("chgmode", "chgmode", "N", "更新模式(N=New,C=Chg)")

        ' Passing False gives exactly the same result as New().
        If dDate = True Then
            SetDateTime()
        End If

        ' Runs after SetDateTime, so the date and time stamp happens before any relay handler is
        ' attached.
        AddEvent()

    End Sub

    ''' <summary>
    ''' 返回表名
    ''' </summary>
    ''' <returns>[string] 表名</returns>
    ''' <remarks>可在子类中重写该函数</remarks>
    Public Function TableName() As String
        ' The surrounding spaces let CheckString concatenate the name directly between "from" and
        ' "Where". The other builders hard-code the table name instead of calling this.
        Return " yw_jeczje "
    End Function

    ''' <summary>
    ''' 复制一个自身的克隆
    ''' </summary>
    ''' <returns>[],yw_jeczjeInfo</returns>
    ''' <remarks>用法:比如DIM OInfo as New yw_jeczjeInfo ,然后用OInfo=Clone,使OInfo的值和源有一样
    ''' </remarks>
    Public Function clone() As yw_jeczjeInfo
        ' Deep copy through a binary round trip. Every field type reached from this object must be
        ' serializable for Serialize to succeed.
        Dim mStream As New System.IO.MemoryStream
        Dim ContextStream As New System.Runtime.Serialization.StreamingContext(Runtime.Serialization.StreamingContextStates.Clone)
        Dim m_BinaryFormatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter(Nothing, ContextStream)
        m_BinaryFormatter.Serialize(mStream, Me)
        ' Rewinds to the start: after Serialize the position is at the end of the stream, and
        ' Deserialize would find nothing to read.
        mStream.Seek(0, System.IO.SeekOrigin.Begin)
        ' Deserialization does not run either constructor, so AddEvent is not called on the copy.
        Dim oInfo As yw_jeczjeInfo = CType(m_BinaryFormatter.Deserialize(mStream), yw_jeczjeInfo)
        mStream.Close()
        Return oInfo

    End Function

    ''' <summary>
    ''' !!!!!!为了调用方便,增加属性的动态调用,输入属性名称就得到那个值
    ''' </summary>
    ''' <param name="sName">[string] 名称</param>
    ''' <returns>[object] 返回这个名称的值,如果没有定义返回Null</returns>
    ''' <remarks></remarks>
    ''' <example>
    ''''假如存在 Me.wwwid .value =1,那么 Me.getvalue("wwwid")就返回1
    ''' </example>
    Public Function getValue(ByVal sName As String) As Object
        ' Returns the wrapper's current value. An unknown name gives Nothing instead of an error.
        Return Me.getValueS(sName, ValueOne.Value)
    End Function

    ''' <summary>
    ''' 返回原值
    ''' </summary>
    ''' <param name="sName">[string] 名称</param>
    ''' <returns>[object]返回原值</returns>
    ''' <remarks></remarks>
    Public Function getOldValue(ByVal sName As String) As Object
        ' oldvalue is set by Convert and AcceptChanges. SetValue does not touch it, so comparing
        ' it with getValue shows edits made since the last load or accept.
        Return Me.getValueS(sName, ValueOne.OldValue)
    End Function

    ''' <summary>
    ''' 返回一个名称的解释
    ''' </summary>
    ''' <param name="sName">[string]名称</param>
    ''' <returns>[object]返回一个名称的解释</returns>
    ''' <remarks></remarks>
    Public Function getValueDescriptor(ByVal sName As String) As Object
        Return Me.getValueS(sName, ValueOne.Descriptor)
    End Function

    ''' <summary>
    ''' 返回 visible
    ''' </summary>
    ''' <param name="sName">[string]名称</param>
    ''' <returns>[Object]返回visible</returns>
    ''' <remarks></remarks>
    Public Function getValueVisible(ByVal sName As String) As Object
        Return Me.getValueS(sName, ValueOne.Visible)
    End Function

    ''' <summary>
    ''' 返回 fieldName
    ''' </summary>
    ''' <param name="sName">[string]名称</param>
    ''' <returns>[object]返回fieldName</returns>
    Public Function getValueFieldName(ByVal sName As String) As Object
        Return Me.getValueS(sName, ValueOne.FieldName)
    End Function

    ''' <summary>
    ''' 返回 ischanged
    ''' </summary>
    ''' <param name="sName">[string]名称</param>
    ''' <returns>[object]返回ischanged</returns>
    Public Function getValueIsChanged(ByVal sName As String) As Object
        Return Me.getValueS(sName, ValueOne.IsChanged)
    End Function

    ''' <summary>
    ''' 返回类型[用于自定义属性](值有string,datetime,int,float)
    ''' </summary>
    ''' <param name="sName">[string]名称</param>
    ''' <returns>[object]</returns>
    Public Function getValueType(ByVal sName As String) As Object
        Return Me.getValueS(sName, ValueOne.ValueType)
    End Function

    'ValueOne为一些属性的枚举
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
    ''' The linear scan compares with UCase on both sides, so getValueS("CZNUMBER", ValueOne.Value)
    ''' finds the cznumber property and returns _cznumber.value.
    ''' </summary>
    Public Function getValueS(ByVal sName As String, ByVal GetValueOne As ValueOne) As Object
        Dim oInfo As InfoBase

        For Each pInfo As System.Reflection.PropertyInfo In Me.GetType().GetProperties
            If UCase(pInfo.Name) = UCase(sName) Then
                ' The cast happens only for the matched property. Every public property of this
                ' class returns an InfoBase, so it succeeds here.
                oInfo = CType(pInfo.GetValue(Me, Nothing), InfoBase)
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
        ' Reached when no property name matches.
        Return Nothing
    End Function

    ''' <summary>
    '''  组织insert语句
    ''' </summary>
    ''' <param name="sOnlyidList">[string]表示这些字段为cByOnly字段,比如'Key_no,Key_Number'</param>
    ''' <param name="sNoInsert">[string]这些字段不做组织:比如"id,checkOK"等等</param>
    ''' <returns>[string]一个insert语句</returns>
    ''' <remarks></remarks>
    ''' <example>
    '''  Dim oInfo As New yw_jeczjeInfo
    ''' oInfo.Key_No.value="1"
    ''' oInfo.Key_Number="1"
    ''' oInfo.Key_xx.value="2"   Key_no,Key_Number为唯一性关键字
    ''' insertString("Key_No,Key_Number","")
    '''  insert into yw_jeczje (Key_No,Key_Number) VALUES ('1',1)
    ''' </example>
    Public Function InsertString(ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        ' Stamping and key rebuilding both change this object, so building the text has side
        ' effects. onlyid is rebuilt before MakeDbInsert reads the object, so the statement
        ' carries the current key.
        If dAutoChgDate Then
            Me.SetDateTime()
        End If
        If dAutoOnlyid Then
            Me.SetOnlyId()
        End If
        ' Nothing for sOnlyId tells MakeDbInsert that no separate onlyid text was supplied. The
        ' three-string overload below passes one.
        Return SharedTools.MakeDbInsert(Me, Nothing, sOnlyidList, sNoInsert)
    End Function
    ''' <summary>
    ''' Overload resolution picks this version only when three strings are given. A call with two
    ''' strings, as in CheckNoHaveRun, binds to the version above.
    ''' </summary>
    Public Function InsertString(ByVal sOnlyId As String, ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then
            Me.SetDateTime()
        End If
        If dAutoOnlyid Then
            Me.SetOnlyId()
        End If
        Return SharedTools.MakeDbInsert(Me, sOnlyId, sOnlyidList, sNoInsert)
    End Function

    ''' <summary>
    ''' 组织update语句，请注意Where后面如果有索引or检索 必须要以"and"开头，举例：Where id is not Null and "
    ''' </summary>
    ''' <param name="sUpdateString">[string]更新的update语句，如果是""表示要自己生成，比如"id='1'"</param>
    ''' <param name="sWhereFieldList">[string]关键字段表,'id,ve_key_no,ve_key_name'等等</param>
    ''' <param name="sNoUpDate">[string]不想修改的字段，比如name,但先决条件是要变成""，'name,birthday'</param>
    ''' <param name="sWhere">[string]Where and (......)</param>
    ''' <returns>[string]一个update语句</returns>
    ''' <remarks></remarks>
    ''' <example>
    ''' update yw_jeczje Set id='1',name='ww',isValid=1 Where  id is not Null  and  (id='1')
    ''' </example>
    Public Function UpdateString(ByVal sUpdateString As String, ByVal sWhereFieldList As String, ByVal sNoUpDate As String, ByVal sWhere As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        ' Same order as the insert builders: stamp first, then the key, then the statement.
        If dAutoChgDate Then
            Me.SetDateTime()
        End If
        If dAutoOnlyid Then
            Me.SetOnlyId()
        End If
        Return SharedTools.MakeDbUpdate(Me, sUpdateString, sWhereFieldList, sNoUpDate, sWhere)
    End Function
    ''' <summary>
    ''' Two-string overload: it passes Nothing for both the custom SET text and the extra where
    ''' text, leaving MakeDbUpdate to build both from the object and sWhereFieldList.
    ''' </summary>
    Public Function UpdateString(ByVal sWhereFieldList As String, ByVal sNoUpDate As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then
            Me.SetDateTime()
        End If
        If dAutoOnlyid Then
            Me.SetOnlyId()
        End If
        Return SharedTools.MakeDbUpdate(Me, Nothing, sWhereFieldList, sNoUpDate, Nothing)
    End Function

    ''' <summary>
    ''' 返回Delete语句
    ''' </summary>
    ''' <param name="sWhere">[string]where语句，也可以直接 id='1' ，但如果要多个 必须含"and"</param>
    ''' <returns>[string]一个DELETE语句</returns>
    ''' <remarks></remarks>
    ''' <example>
    '''  Delete from yw_jeczje where    id='1'
    ''' </example>
    Public Function DeleteString(ByVal sWhere As Object) As String
        ' Holds the WHERE part, either taken as given or prefixed with " Where ".
        Dim sSql As String

        ' A non-empty condition without the word WHERE (any case) gets the keyword prepended. For
        ' example, "id='1'" yields "Delete from yw_jeczje  Where id='1'". An empty string produces
        ' no WHERE clause at all, so the statement covers every row.
        If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
            sSql = " Where " + sWhere
        Else
            sSql = sWhere
        End If

        Return "Delete from yw_jeczje " + sSql
    End Function

    ''' <summary>
    ''' 获取一个（select 连接）
    ''' </summary>
    ''' <param name="sSelect">[string]要select的字段列表,如果是""表示检索全部</param>
    ''' <param name="sWhere">[string]where语句，可以直接字符串组装，比如 id='1' ，复合sql，但必须含where和and</param>
    ''' <returns>[string] 一个单值的sql</returns>
    ''' <remarks></remarks>
    ''' <example>
    ''' Select top 1 * 
    ''' </example>
    Public Function GetOneString(ByVal sSelect As String, ByVal sWhere As String) As String
        ' Passing Nothing for the field and value lists makes GetOne use sWhere. Passing Nothing
        ' for sWhere in the other overload selects the list path instead.
        Return Me.GetOne(sSelect, sWhere, Nothing, Nothing)
    End Function

    ''' <summary>
    ''' 获取一个（多条件）
    ''' </summary>
    ''' <param name="sSelect">[string]要select的字段列表,如果是""表示检索全部</param>
    ''' <param name="sFieldList">[string]比如ID,Name 表示id='1' and name='2'</param>
    ''' <param name="sValueList">[string]比如'1','2'</param>
    ''' <returns>[string] 一个单值的sql</returns>
    Public Function GetOneString(ByVal sSelect As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Return Me.GetOne(sSelect, Nothing, sFieldList, sValueList)
    End Function

    ''' <summary>
    ''' 获取多个（SELECT),
    ''' </summary>
    ''' <param name="sSelect">[string]要select的字段列表,如果是""表示检索全部</param>
    ''' <param name="sWhere">[string]where语句，可以直接字符串组装，比如 id='1' ，复合sql，但必须含where和and</param>
    ''' <returns>[string] 一个单值的sql</returns>
    Public Function GetMoreString(ByVal sSelect As String, ByVal sWhere As String) As String
        ' Same dispatch as GetOneString but without Top 1, so every matching row is selected.
        Return Me.GetMore(sSelect, sWhere, Nothing, Nothing)
    End Function

    ''' <summary>
    ''' 获取多个（SELECT),
    ''' </summary>
    ''' <param name="sSelect">[string]要select的字段列表,如果是""表示检索全部</param>
    ''' <param name="sFieldList">[string]比如ID,Name 表示id='1' and name='2'</param>
    ''' <param name="sValueList">[string]比如'1','2'</param>
    ''' <returns>[string] 一个单值的sql</returns>
    Public Function GetMoreString(ByVal sSelect As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Return Me.GetMore(sSelect, Nothing, sFieldList, sValueList)
    End Function

    ''' <summary>
    ''' 获取一个
    ''' </summary>
    ''' <param name="sSelect">[string]要select的字段列表,如果是""表示检索全部</param>
    ''' <param name="sWhere">[string]where语句，可以直接字符串组装，比如 id='1' ，复合sql，但必须含where和and</param>
    ''' <returns>[string] 一个单值的sql</returns>
    ''' <remarks></remarks>
    ''' <example>
    ''' Select top 1 *
    ''' </example>
    Private Function GetOne(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim sReturn As String
        Dim sFinalWhere As String = ""
        Try

            ' Nothing and "" are different here. Nothing builds the condition from the field and
            ' value lists through SharedTools.GetSelectWhere, while "" means no WHERE clause.
            If sWhere Is Nothing Then
                sFinalWhere = SharedTools.GetSelectWhere(sFieldList, sValueList)
            Else
                ' Same prefix rule as DeleteString, so callers may pass either "id='1'" or " Where
                ' id='1'".
                If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
                    sFinalWhere = " Where " + sWhere
                Else
                    sFinalWhere = sWhere
                End If
            End If
            ' "Top 1" is SQL Server syntax. An empty sSelect selects all columns.
            If sSelect = "" Then sSelect = "*"
            sReturn = "Select Top 1 " & sSelect & " from yw_jeczje " & sFinalWhere
            Return sReturn
        Catch ex As Exception
            ' Wraps any failure, for example from GetSelectWhere, in an ApplicationException that
            ' keeps the original as InnerException.
            Throw New ApplicationException(ex.Message, ex)
        Finally

        End Try
    End Function

    ''' <summary>
    ''' 获取多个
    ''' </summary>
    ''' <param name="sSelect">[string]要select的字段列表,如果是""表示检索全部</param>
    ''' <param name="sWhere">[string]where语句，可以直接字符串组装如 id='1',复合sql，但必须含WHERE和and</param>
    ''' <param name="sFieldList">[string]比如ID,Name 表示id='1' and name='2'</param>
    ''' <param name="sValueList">[string]比如'1','2'</param>
    ''' <returns>[string] 一个select语句</returns>
    ''' <remarks></remarks>
    Private Function GetMore(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim sReturn As String
        Dim sFinalWhere As String = ""
        Try


            ' Identical WHERE handling to GetOne. A change to one should be mirrored in the other.
            If sWhere Is Nothing Then
                sFinalWhere = SharedTools.GetSelectWhere(sFieldList, sValueList)
            Else
                If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
                    sFinalWhere = " Where " + sWhere
                Else
                    sFinalWhere = sWhere
                End If
            End If
            If sSelect = "" Then sSelect = "*"
            ' For example, GetMore("", "id='1'", Nothing, Nothing) gives "Select  * from yw_jeczje
            ' Where id='1'".
            sReturn = "Select  " & sSelect & " from yw_jeczje " & sFinalWhere
            Return sReturn

        Catch ex As Exception
            Throw New ApplicationException(ex.Message, ex)
        Finally

        End Try
    End Function

    ''' <summary>
    ''' 将从数据库中取出来的一行dRow数据,转化到info中
    ''' </summary>
    ''' <param name="dRow">[datarow]要转化的DataRow</param>
    ''' <returns>V [object]如果成功返回yw_jeczjeInfo，否则返回Nothing</returns>
    ''' <remarks></remarks>
    Public Function [Convert](ByVal dRow As DataRow) As yw_jeczjeInfo
        ' Fills this instance in place and returns Me, not a new object. Load each row into a
        ' separate instance if several are kept.
        If dRow Is Nothing Then Return Nothing
        Dim dFind As Boolean = False

        For Each _DataColumn As DataColumn In dRow.Table.Columns
            ' GetProperty is case-sensitive, so lower-casing the column name is what lets a column
            ' such as "ID" reach the id property. Columns without a matching property are ignored.
            Dim pInfoBase As System.Reflection.PropertyInfo = Me.GetType().GetProperty(LCase(_DataColumn.ColumnName))
            If Not pInfoBase Is Nothing Then
                Dim oInfo As InfoBase = CType(pInfoBase.GetValue(Me, Nothing), InfoBase)
                ' The cell is read by the wrapper's fieldName, not by the loop's column name, so
                ' that fieldName must also name a column of the row's table.
                oInfo.value = dRow(oInfo.fieldName)
                ' Value and oldvalue start equal and isChanged is cleared, so the loaded row
                ' becomes the unchanged baseline that getOldValue compares against.
                oInfo.oldvalue = dRow(oInfo.fieldName)
                oInfo.isChanged = False
                oInfo.visible = True
                dFind = True
            End If
        Next
        ' Returns Nothing only when no column matched any property. Even one match counts as
        ' success.
        If dFind Then
            Return Me
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' 将从数据库中取出来的一行dRow数据,转化到info中
    ''' </summary>
    ''' <param name="Reader">[string] 取出来的数据 sqlDataReader</param>
    ''' <returns>[object] 如果成功返回yw_jeczjeInfo,否则返回Nothing</returns>
    ''' <remarks>你也可以使用XML方式转换的方法做</remarks>
    Public Function [Convert](ByVal Reader As ArrayList) As yw_jeczjeInfo
        ' Same in-place fill as the DataRow version, but over a list whose items are read
        ' late-bound.
        If Reader Is Nothing Then Return Nothing
        Dim dFind As Boolean = False

        For i As Integer = 0 To Reader.Count - 1
            ' Each element must expose name and value members, which are read late-bound.
            Dim pInfoBase As System.Reflection.PropertyInfo = Me.GetType().GetProperty(LCase(Reader(i).name))
            If Not pInfoBase Is Nothing Then
                Dim oInfo As InfoBase = CType(pInfoBase.GetValue(Me, Nothing), InfoBase)
                oInfo.value = Reader(i).value
                oInfo.oldvalue = Reader(i).value
                oInfo.isChanged = False
                oInfo.visible = True
                dFind = True
            End If
        Next
        If dFind Then
            Return Me
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' 将实体转化成数据库
    ''' </summary>
    ''' <param name="_yw_jeczjeInfo">[Struct] yw_jeczjeInfo</param>
    ''' <param name="dRow">[object] 接受转化结果的DataRow</param>
    ''' <remarks></remarks>
    Public Sub [Convert](ByVal _yw_jeczjeInfo As yw_jeczjeInfo, ByRef dRow As DataRow)
        ' Copies from the passed info, not from Me, into an existing row. A Nothing row is ignored
        ' silently.
        If dRow Is Nothing Then Exit Sub
        Dim dFind As Boolean = False
        For Each _DataColumn As DataColumn In dRow.Table.Columns
            Dim pInfoBase As System.Reflection.PropertyInfo = _yw_jeczjeInfo.GetType().GetProperty(LCase(_DataColumn.ColumnName))
            If Not pInfoBase Is Nothing Then            'Reflection
                Dim oInfo As InfoBase = CType(pInfoBase.GetValue(_yw_jeczjeInfo, Nothing), InfoBase)
                ' Each value goes through SharedTools.ReturnValue before it is stored in the
                ' column named by the wrapper's fieldName.
                dRow(oInfo.fieldName) = SharedTools.ReturnValue(oInfo.value)

            End If
        Next

    End Sub


    ''' <summary>
    ''' 动态的增加自定属性，如果Name不存在就不加入。主要用在ondatachanged上
    ''' </summary>
    ''' <param name="sName">[string] Name</param>
    ''' <param name="value">[object]Value</param>
    ''' <remarks></remarks>
    Public Sub SetValue(ByVal sName As String, ByVal value As Object)
        ' Holds the matched wrapper, if any.
        Dim oInfo As InfoBase

        For Each pInfo As System.Reflection.PropertyInfo In Me.GetType().GetProperties
            ' Names are compared case-insensitively, as in getValueS. An unknown name changes
            ' nothing and raises no error.
            If UCase(pInfo.Name) = UCase(sName) Then
                oInfo = CType(pInfo.GetValue(Me, Nothing), InfoBase)
                ' Only value is set: oldvalue stays as loaded, so a later comparison with
                ' getOldValue still shows the edit.
                oInfo.value = value
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' 将所有的值=>oldValue
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub AcceptChanges()
        Dim oInfo As InfoBase
        ' Assumes every public property returns an InfoBase, since a Nothing or foreign type would
        ' fail at the cast or the member access.
        For Each pInfo As System.Reflection.PropertyInfo In Me.GetType().GetProperties
            oInfo = CType(pInfo.GetValue(Me, Nothing), InfoBase)
            ' isChanged is not reset here, only the old value is moved up.
            oInfo.oldvalue = oInfo.value
        Next
    End Sub

    ''' <summary>
    ''' where语句
    ''' </summary>
    ''' <returns>[string] 返回完全符合条件的where语句</returns>
    Public Function GetOnlyidAnd() As String
        ' The key list "id,cid,indexid" drives the condition, so it matches the same fields that
        ' SetOnlyId concatenates.
        Return SharedTools.MakeOnlyidString(Me, GetOnlyId)
    End Function

    ''' <summary>
    ''' 判断是否存在于一个表中
    ''' </summary>
    ''' <param name="oTab">待检测的表</param>
    ''' <returns>[true]表示存在,[fale]表示没有</returns>
    ''' <remarks></remarks>
    Public Function iFExistInTab(ByVal oTab As DataTable) As Boolean
        ' Only the row count is checked, not the row contents, so any non-empty table counts as
        ' found and a Nothing or empty table as not found.
        Dim iFExist As Boolean = False
        If oTab Is Nothing Then
            Return iFExist
        Else
            If oTab.Rows.Count <= 0 Then
                Return iFExist
            Else
                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' 判断是否存在的String
    ''' </summary>
    ''' <returns>[string]检查存在语句，比如Select 'Y' where ('1'='1')</returns>
    ''' <remarks></remarks>
    Public Function CheckString() As String
        ' Produces "Select Top 1 'Y' from   yw_jeczje  Where " followed by the key condition. A
        ' result table with a row means the key exists, which iFExistInTab can test.
        Return "Select Top 1 'Y' from  " & Me.TableName() & " Where " & GetOnlyidAnd()
    End Function

    ''' <summary>
    ''' 如果存在就返回UPDATE,不存在就返回INSERT基本实现了CRUD
    ''' </summary>
    ''' <returns>[string]动态组装insert语句，比如目前不存在此值，我们就会生成一个insert语句</returns>
    ''' <remarks></remarks>
    Public Function CheckHaveRun() As String

        ' The two strings bind to the shorter UpdateString overload. The key list becomes the
        ' where-field list, and "" leaves no field excluded from the update. Date stamping and
        ' onlyid rebuilding run by default.
        Return Me.UpdateString(GetOnlyId(), "")

    End Function

    ''' <summary>
    ''' 如果存在就返回UPDATE,不存在就返回INSERT基本实现了CRUD
    ''' </summary>
    ''' <returns>[string]动态组装insert语句，比如目前不存在此值，我们就会生成一个insert语句</returns>
    ''' <remarks></remarks>
    Public Function CheckNoHaveRun() As String


        ' The two strings bind to the first InsertString overload, with the key list as
        ' sOnlyidList and "" as sNoInsert. Choosing between this and CheckHaveRun, for example
        ' from CheckString's result, is left to the caller.
        Return Me.InsertString(GetOnlyId(), "")

    End Function

    ''' <summary>
    ''' 复制Me的值到自身
    ''' </summary>
    ''' <param name="oInfo">InfoBase</param>
    ''' <remarks>请注意，如果对象相同，属性的名称也相同，才可以进行Copy赋值给自身</remarks>
    Public Sub CopyValuesToMe(ByVal oInfo As Object)
        If oInfo Is Nothing Then Exit Sub

        ' The source may be any object. Only its public properties that hold an InfoBase are used,
        ' and others are skipped by TryCast.
        For Each pInfo As System.Reflection.PropertyInfo In oInfo.GetType().GetProperties
            Dim sOInfo As InfoBase = TryCast(pInfo.GetValue(oInfo, Nothing), InfoBase)
            If sOInfo IsNot Nothing Then
                ' Matches by the source wrapper's name rather than its property name, and copies
                ' only the value. Names with no counterpart here are ignored by SetValue.
                Me.SetValue(sOInfo.name, sOInfo.value)
            End If
        Next

    End Sub

    ''' <summary>
    ''' The single place defining the key fields. SetOnlyId, GetOnlyidAnd, CheckHaveRun and
    ''' CheckNoHaveRun all read it, so changing the list changes the stored key and every generated
    ''' condition together.
    ''' </summary>
    Public Function GetOnlyId() As String
        Return "id,cid,indexid"
    End Function


End Class
