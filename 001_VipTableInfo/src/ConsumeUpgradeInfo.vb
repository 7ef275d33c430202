''' <summary>
''' Holds one row of the yw_xfsj table as a set of InfoBase field objects, one per column, and
''' builds SQL text to insert, update, delete and select that row. Every public property returns an
''' InfoBase, and most members find fields by reflecting over the public properties and matching
''' names. So a new column must be added as an InfoBase property whose name is the lowercase column
''' name. The constructors create the fields with defaults and then subscribe to each field's change
''' events, raising them again from this object. Before insert or update text is built, the change
''' date and time are stamped and onlyid is rebuilt from the id, cid and indexid values, unless the
''' caller switches those steps off. The Convert overloads move values in from a DataRow or a
''' name/value ArrayList, and out to a DataRow.
''' </summary>
<System.Serializable()> _
Public Class ConsumeUpgradeInfo
#Region "Initialization event and Values for Data Table"

    ''' <summary>
    ''' _id, _cid and _indexid together make up the key list returned by GetOnlyId, so their values
    ''' also feed onlyid.
    ''' </summary>
    Private _id As InfoBase            '自身的ID
    Private _pid As InfoBase            '父级ID
    Private _cid As InfoBase            '子级ID
    Private _indexid As InfoBase            '顺序ID
    Private _state As InfoBase            '本业务状态[Y/N]
    ''' <summary>
    ''' Starts at the number 0 rather than an empty string, as _indexid does.
    ''' </summary>
    Private _xfze As InfoBase            '升级所需的消费总额
    Private _ywbz As InfoBase            '所升级的到的会员类型标识(业务
    ''' <summary>
    ''' SetOnlyId fills this by joining the id, cid and indexid values; it starts empty.
    ''' </summary>
    Private _onlyid As InfoBase            '唯一值
    ''' <summary>
    ''' _chgdate and _chgtime hold formatted text, not DateTime values, and SetDateTime overwrites
    ''' both.
    ''' </summary>
    Private _chgdate As InfoBase            '更新日期
    Private _chgtime As InfoBase            '更新时间
    Private _chgmode As InfoBase            '更新模式(N=New,C=Chg)

    '以下一段如果有日历控件,可选择添加上，不想要事件可 从The begin to The end 从代码中排除
#Region "Events Used for Date Time Picker"

    ''' <summary>
    ''' Both events are marked NonSerialized, so their subscribers are left out when clone
    ''' serializes this object.
    ''' </summary>
    <NonSerialized()> Public Event ValueChanging(ByVal FieldName As String, ByVal value As Object)
    <NonSerialized()> Public Event ValueChanged(ByVal FieldName As String, ByVal value As Object)
    ' 初始化自动事件
    Private Sub AddEvent()
        Dim mInfoBase As InfoBase = Nothing
        Dim myPropertyInfo As System.Reflection.PropertyInfo
        ' Reads every public property through reflection and subscribes to those that hold an
        ' InfoBase. It must run after the fields are assigned: a property that still returns
        ' Nothing fails TryCast and is skipped.
        For Each myPropertyInfo In Me.GetType().GetProperties()
            mInfoBase = TryCast(myPropertyInfo.GetValue(Me, Nothing), InfoBase)
            If mInfoBase IsNot Nothing Then
                AddHandler mInfoBase.ValueChanging, AddressOf VChanging
                AddHandler mInfoBase.ValueChanged, AddressOf VChanged
            End If
        Next
    End Sub
    ' 接收发生改变事件
    Private Sub VChanging(ByVal FieldName As String, ByVal value As Object)
        ' Passes on the field name and new value unchanged, so listeners on this object can tell
        ' which column is changing.
        RaiseEvent ValueChanging(FieldName, value)
    End Sub
    ' 接收发生改变事件
    Private Sub VChanged(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanged(FieldName, value)
    End Sub
#End Region

    ''' <summary>
    ''' 自身的ID
    ''' </summary>
    Public Property id() As InfoBase
        Get
            Return _id
        End Get
        Set(ByVal value As InfoBase)
            ' The setter replaces the whole InfoBase object. The new instance is not wired to
            ' ValueChanging/ValueChanged, because AddEvent runs only in the constructors; the same
            ' holds for every property below.
            _id = value
        End Set
    End Property

    ''' <summary>
    ''' 父级ID
    ''' </summary>
    Public Property pid() As InfoBase
        Get
            Return _pid
        End Get
        Set(ByVal value As InfoBase)
            _pid = value
        End Set
    End Property

    ''' <summary>
    ''' 子级ID
    ''' </summary>
    Public Property cid() As InfoBase
        Get
            Return _cid
        End Get
        Set(ByVal value As InfoBase)
            _cid = value
        End Set
    End Property

    ''' <summary>
    ''' 顺序ID
    ''' </summary>
    Public Property indexid() As InfoBase
        Get
            Return _indexid
        End Get
        Set(ByVal value As InfoBase)
            _indexid = value
        End Set
    End Property

    ''' <summary>
    ''' 本业务状态[Y/N]
    ''' </summary>
    Public Property state() As InfoBase
        Get
            Return _state
        End Get
        Set(ByVal value As InfoBase)
            _state = value
        End Set
    End Property

    ''' <summary>
    ''' 升级所需的消费总额
    ''' </summary>
    Public Property xfze() As InfoBase
        Get
            Return _xfze
        End Get
        Set(ByVal value As InfoBase)
            _xfze = value
        End Set
    End Property

    ''' <summary>
    ''' 所升级的到的会员类型标识(业务
    ''' </summary>
    Public Property ywbz() As InfoBase
        Get
            Return _ywbz
        End Get
        Set(ByVal value As InfoBase)
            _ywbz = value
        End Set
    End Property

    ''' <summary>
    ''' 唯一值
    ''' </summary>
    Public Property onlyid() As InfoBase
        Get
            Return _onlyid
        End Get
        Set(ByVal value As InfoBase)
            _onlyid = value
        End Set
    End Property

    ''' <summary>
    ''' 更新日期
    ''' </summary>
    Public Property chgdate() As InfoBase
        Get
            Return _chgdate
        End Get
        Set(ByVal value As InfoBase)
            _chgdate = value
        End Set
    End Property

    ''' <summary>
    ''' 更新时间
    ''' </summary>
    Public Property chgtime() As InfoBase
        Get
            Return _chgtime
        End Get
        Set(ByVal value As InfoBase)
            _chgtime = value
        End Set
    End Property

    ''' <summary>
    ''' 更新模式(N=New,C=Chg)
    ''' </summary>
    Public Property chgmode() As InfoBase
        Get
            Return _chgmode
        End Get
        Set(ByVal value As InfoBase)
            _chgmode = value
        End Set
    End Property
#End Region

    Public Sub SetDateTime()
        ' DateTime.Now is read once, so the date and time parts come from the same instant.
        Dim dNow As DateTime = DateTime.Now
        ' Both values are text. The date uses the yyyy-MM-dd pattern, and a current time of
        ' 14:05:09 is stored as "14:05:09".
        _chgdate.value = Format(dNow, "yyyy-MM-dd")
        _chgtime.value = Format(dNow, "HH:mm:ss")
        ' After the stamp, isChanged is reset on both fields, so they are reported as unchanged.
        _chgdate.isChanged = False
        _chgtime.isChanged = False
    End Sub

    ''' <summary>
    ''' 取唯一关键字值[不自动更新唯一值时使用]
    ''' </summary>
    Public Sub SetOnlyId()
        ' Splits the key list "id,cid,indexid" on commas and appends each field's current value
        ' with no separator; with id "A1", cid "B" and indexid 3 the result is "A1B3".
        Dim sList As String = GetOnlyId()
        Dim sArr As String() = sList.Split(","c)
        Dim s As String
        ' Cleared first, so repeated calls rebuild the value instead of adding to the old one.
        _onlyid.value = ""
        For Each s In sArr
            _onlyid.value += getValue(s).ToString()
        Next
    End Sub

    Sub New()
        ' Each field gets the same name as its first two arguments, then a default value and a
        ' descriptor; text columns default to an empty string and numeric ones to 0.
        _id = New InfoBase("id", "id", "", "自身的ID")
        _pid = New InfoBase("pid", "pid", "", "父级ID")
        _cid = New InfoBase("cid", "cid", "", "子级ID")
        _indexid = New InfoBase("indexid", "indexid", 0, "顺序ID")
        _state = New InfoBase("state", "state", "", "本业务状态[Y/N]")
        _xfze = New InfoBase("xfze", "xfze", 0, "升级所需的消费总额")
        _ywbz = New InfoBase("ywbz", "ywbz", "", "所升级的到的会员类型标识(业务")
        _onlyid = New InfoBase("onlyid", "onlyid", "", "唯一值")
        _chgdate = New InfoBase("chgdate", "chgdate", "2000-01-01", "更新日期")
        _chgtime = New InfoBase("chgtime", "chgtime", "00:00:00", "更新时间")
        _chgmode = New InfoBase("chgmode", "chgmode", "N", "更新模式(N=New,C=Chg)")
        ' AddEvent runs last because it reads the fields through the properties and only wires
        ' those already created.
        AddEvent()
    End Sub

    ''' <summary>
    ''' Any Boolean argument selects this overload, but only True stamps the current date and time;
    ''' False gives the same state as New().
    ''' </summary>
    Sub New(ByVal dDate As Boolean) '调用时带了任意参数则自动更新日期时间
        _id = New InfoBase("id", "id", "", "自身的ID")
        _pid = New InfoBase("pid", "pid", "", "父级ID")
        _cid = New InfoBase("cid", "cid", "", "子级ID")
        _indexid = New InfoBase("indexid", "indexid", 0, "顺序ID")
        _state = New InfoBase("state", "state", "", "本业务状态[Y/N]")
        _xfze = New InfoBase("xfze", "xfze", 0, "升级所需的消费总额")
        _ywbz = New InfoBase("ywbz", "ywbz", "", "所升级的到的会员类型标识(业务")
        _onlyid = New InfoBase("onlyid", "onlyid", "", "唯一值")
        _chgdate = New InfoBase("chgdate", "chgdate", "2000-01-01", "更新日期")
        _chgtime = New InfoBase("chgtime", "chgtime", "00:00:00", "更新时间")
        _chgmode = New InfoBase("chgmode", "chgmode", "N", "更新模式(N=New,C=Chg)")
        If dDate Then
            SetDateTime()
        End If
        AddEvent()
    End Sub

    Public Function TableName() As String '取表名
        ' The name is padded with spaces so CheckString can put it straight between "from" and
        ' "Where". DeleteString and the select builders write yw_xfsj themselves and do not call
        ' this.
        Return " yw_xfsj "
    End Function

    ''' <summary>
    ''' Makes a deep copy by writing this object to a memory stream with BinaryFormatter and reading
    ''' it back, so the copy gets its own InfoBase instances. This needs every InfoBase to be
    ''' serializable. Deserialization does not run New, so AddEvent is not called for the copy.
    ''' </summary>
    Public Function clone() As ConsumeUpgradeInfo
        Dim _yw_xfsjInfo As ConsumeUpgradeInfo
        Dim ms As New System.IO.MemoryStream
        Dim SerializingStreamingContex As New System.Runtime.Serialization.StreamingContext(System.Runtime.Serialization.StreamingContextStates.Clone)
        Dim bf As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter(Nothing, SerializingStreamingContex)
        bf.Serialize(ms, Me)
        ' The stream is rewound before reading; otherwise Deserialize would start at the end of
        ' the written data.
        ms.Seek(0, IO.SeekOrigin.Begin)
        _yw_xfsjInfo = CType(bf.Deserialize(ms), ConsumeUpgradeInfo)
        ms.Close()
        Return _yw_xfsjInfo
    End Function

    ''' <summary>
    ''' Each getValue helper hands off to getValueS and differs only in which InfoBase member it
    ''' asks for.
    ''' </summary>
    Public Function getValue(ByVal sName As String) As Object  '通过表中的字段名去取属性值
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

    Public Function getValueS(ByVal sName As String, ByVal GetValueOne As ValueOne) As Object  '通过表中的字段名去取属性值
        Dim myPropertyInfo As System.Reflection.PropertyInfo
        ' Property names are compared case-insensitively, so "XFZE" and "xfze" both reach _xfze.
        ' The method returns from inside the loop at the first match and returns Nothing when no
        ' property matches.
        For Each myPropertyInfo In Me.GetType().GetProperties()
            If UCase(myPropertyInfo.Name) = UCase(sName) Then
                Dim _InfoBase As InfoBase = CType(myPropertyInfo.GetValue(Me, Nothing), InfoBase)
                ' The case numbers are the ValueOne member values: Value 0, OldValue 1, ValueType
                ' 2, IsChanged 3, FieldName 4, Visible 5, Descriptor 6.
                Select Case CInt(GetValueOne)
                    Case 0
                        Return _InfoBase.value
                    Case 1
                        Return _InfoBase.oldvalue
                    Case 2
                        Return _InfoBase.valueType
                    Case 6 '两种写法都支持
                        Return _InfoBase.Descriptor
                    Case 4
                        Return _InfoBase.fieldName
                    Case 5
                        Return _InfoBase.visible
                    Case 3
                        Return _InfoBase.isChanged
                End Select

            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' 产生一个简单的insert SQL语句
    ''' </summary>
    ''' <param name="dAutoOnlyid">自动更新唯一关健字</param>
    ''' <param name="dAutoChgDate">自动更新更新日期</param>    
    ''' <param name="sNoInsert">不更新的字段清单</param>
    ''' <param name="sOnlyidList">唯一关健字清单</param>
    ''' <returns>insert语句</returns>
    ''' <remarks>示例Part1: 标准写法</remarks>
    ''' <history></history>
    Public Function InsertString(ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        '示例Part1:  标准写法
        If dAutoChgDate Then
            ' The stamp and the key rebuild run before SharedTools.MakeDbInsert, so the generated
            ' text carries the new chgdate, chgtime and onlyid. Passing False for either flag
            ' keeps the values already held.
            SetDateTime()
        End If
        If dAutoOnlyid Then '自动更新唯一关健字
            SetOnlyId()
        End If
        ' Nothing is passed for the key value; the other overload passes the caller's sOnlyId
        ' instead.
        Return SharedTools.MakeDbInsert(Me, Nothing, sOnlyidList, sNoInsert)
    End Function

    ''' <summary>
    ''' 产生一个简单的insert SQL语句
    ''' </summary>
    ''' <param name="sOnlyId">唯一关健字的值[设置时 '不能'为Null]</param>
    ''' <param name="dAutoOnlyid">自动更新唯一关健字</param>
    ''' <param name="dAutoChgDate">自动更新更新日期</param>
    ''' <param name="sNoInsert">不更新的字段清单</param>
    ''' <param name="sOnlyidList">唯一关健字清单</param>
    ''' <returns>insert语句</returns>
    ''' <remarks></remarks>
    ''' <history></history>
    Public Function InsertString(ByVal sOnlyId As String, ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then
            SetDateTime()
        End If
        If dAutoOnlyid Then '自动更新唯一关健字
            SetOnlyId()
        End If
        Return SharedTools.MakeDbInsert(Me, sOnlyId, sOnlyidList, sNoInsert)
    End Function

    ''' <summary>
    ''' 产生一个简单的Update SQl语句
    ''' </summary>
    ''' <param name="sWhereFieldList">Where条件字段清单</param>
    ''' <param name="sNoUpDate">不产生更新的字段清单</param> 
    ''' <param name="sOnlyidList">唯一关健字清单</param>
    ''' <param name="sUpdateString">需要更新的字段清单</param>
    ''' <param name="sWhere">Where条件</param>
    ''' <param name="dAutoOnlyid">自动更新唯一关健字</param>
    ''' <param name="dAutoChgDate">自动更新更新日期</param>
    ''' <returns>返回更新语句</returns>    
    ''' <remarks>示例Part2
    ''' (如果你的表中的唯一关健字是一个字段,则只需要赋一个值,
    ''' 更新时使用此字段做Where条件)</remarks>
    ''' <history></history>
    Public Function UpdateString(ByVal sUpdateString As String, ByVal sWhereFieldList As String, ByVal sNoUpDate As String, ByVal sWhere As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        ' Same stamp-then-rebuild order as InsertString; the four text arguments go to
        ' SharedTools.MakeDbUpdate unchanged.
        If dAutoChgDate Then
            SetDateTime()
        End If
        If dAutoOnlyid Then
            SetOnlyId()
        End If
        Return SharedTools.MakeDbUpdate(Me, sUpdateString, sWhereFieldList, sNoUpDate, sWhere)
    End Function


    ''' <summary>
    ''' 产生一个简单的Update SQL语句
    ''' </summary>
    ''' <param name="sWhereFieldList">Where条件字段清单[默认"ONLYID"]</param>
    ''' <param name="sNoUpDate">不产生更新的字段清单</param>
    ''' <returns>返回更新语句</returns>
    ''' <remarks></remarks>
    ''' <history></history>
    Public Function UpdateString(ByVal sWhereFieldList As String, ByVal sNoUpDate As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then
            SetDateTime()
        End If
        If dAutoOnlyid Then
            SetOnlyId()
        End If
        ' Nothing is passed for the update list and the explicit condition, so only
        ' sWhereFieldList and sNoUpDate come from the caller.
        Return SharedTools.MakeDbUpdate(Me, Nothing, sWhereFieldList, sNoUpDate, Nothing)
   
    End Function


    ''' <summary>
    ''' 产生一个简单的Delete SQL语句
    ''' </summary>
    ''' <param name="sWhere">删除条件</param>
    ''' <returns>sql语句</returns>
    ''' <remarks></remarks>
    ''' <history></history>
    Public Function DeleteString(ByVal sWhere) As String
        Dim sTmp As String
        ' A non-empty condition that lacks the word WHERE, in any case, gets " Where " in front;
        ' one that already contains it, or an empty one, is used as is. For "id='1'" the result is
        ' "Delete from yw_xfsj  Where id='1'", and for "" it is "Delete from yw_xfsj " with no
        ' condition.
        If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
            sTmp = " Where " + sWhere
        Else
            sTmp = sWhere
        End If
        Return "Delete from yw_xfsj " + sTmp
    End Function

    ''' <summary>
    ''' 检索表的一行固定行数
    ''' </summary>
    ''' <param name="sSelect">要检索的字段清单,例: value as id </param>
    ''' <param name="sWhere">检索的Where条件[Where 可选]</param>
    ''' <returns>带Where的select语句</returns>
    ''' <remarks>返回的语句示例"Select Top 1 " + sSelect + " from yw_xfsj " + sWhere</remarks>
    ''' <history></history>
    Public Function GetOneString(ByVal sSelect As String, ByVal sWhere As String) As String
        ' Passing Nothing for both lists makes GetOne use sWhere directly.
        Return GetOne(sSelect, sWhere, Nothing, Nothing)
    End Function


    ''' <summary>
    ''' 检索表的一行固定行数
    ''' </summary>
    ''' <param name="sSelect">要检索的字段清单,例: value as id </param>
    ''' <param name="sFieldList">Where条件的字段清单[用于产生Where条件]</param>
    ''' <param name="sValueList">Where条件的值清单[用于产生Where条件]</param>
    ''' <returns>带Where的select语句</returns>
    ''' <remarks>返回的语句示例"Select Top 1 " + sSelect + " from yw_xfsj " + sWhere</remarks>
    ''' <history></history>
    Public Function GetOneString(ByVal sSelect As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        ' Passing Nothing for sWhere makes GetOne build the condition from the field and value
        ' lists instead.
        Return GetOne(sSelect, Nothing, sFieldList, sValueList)
    End Function


    ''' <summary>
    ''' 检索表返回多行
    ''' </summary>
    ''' <param name="sSelect">要检索的字段清单,例: value as id</param>
    ''' <param name="sWhere">检索的Where条件[Where 可选]</param>
    ''' <returns>带Where的select语句</returns>
    ''' <remarks>返回的语句示例"Select " + sSelect + " from yw_xfsj " + sWhere</remarks>
    ''' <history></history>
    Public Function GetMoreString(ByVal sSelect As String, ByVal sWhere As String) As String
        Return GetMore(sSelect, sWhere, Nothing, Nothing)
    End Function


    ''' <summary>
    ''' 检索表返回多行
    ''' </summary>
    ''' <param name="sSelect">要检索的字段清单,例: value as id</param>
    ''' <param name="sFieldList">Where条件的字段清单[用于产生Where条件]</param>
    ''' <param name="sValueList">Where条件的值清单[用于产生Where条件]</param>
    ''' <returns>带Where的select语句</returns>
    ''' <remarks>返回的语句示例"Select " + sSelect + " from yw_xfsj " + sWhere</remarks>
    ''' <history></history>
    Public Function GetMoreString(ByVal sSelect As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Return GetMore(sSelect, Nothing, sFieldList, sValueList)
    End Function

    Private Function GetOne(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim sTmp As String = ""
        Try
            ' The list-based path is chosen only when sWhere is Nothing. An empty string goes
            ' through the wrap check and adds no condition.
            If sWhere Is Nothing Then
                sTmp = SharedTools.GetSelectWhere(sFieldList, sValueList)
            Else
                If UCase(sWhere).Contains("WHERE") = False And sWhere <> "" Then
                    sTmp = " Where " & sWhere
                Else
                    sTmp = sWhere
                End If
            End If
            ' For sSelect "xfze" and sWhere "id='1'" this gives "Select Top 1 xfze from yw_xfsj
            ' Where id='1'".
            Return "Select Top 1 " + sSelect + " from yw_xfsj " + sTmp
        Catch ex As Exception
            ' Any failure is thrown again as an ApplicationException with the same message, with
            ' the original as its inner exception.
            Throw New ApplicationException(ex.Message, ex)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Works the same as GetOne except that the statement has no Top 1, so it selects every
    ''' matching row.
    ''' </summary>
    Private Function GetMore(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim sTmp As String = ""
        Try
            If sWhere Is Nothing Then
                sTmp = SharedTools.GetSelectWhere(sFieldList, sValueList)
            Else
                If UCase(sWhere).Contains("WHERE") = False And sWhere <> "" Then
                    sTmp = " Where " & sWhere
                Else
                    sTmp = sWhere
                End If
            End If
            Return "Select  " + sSelect + " from yw_xfsj " + sTmp
        Catch ex As Exception
            Throw New ApplicationException(ex.Message, ex)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' 将一个DataRow的值复制给类
    ''' </summary>
    ''' <param name="dRow">datarow 要处理的行(readonly)</param>    
    ''' <returns>_yw_xfsjInfoClass or Nothing</returns>
    ''' <remarks>如 Dim myCopy as mInfo Call mInfo.Convert(_yw_xfsjInfoDr)</remarks>
    Public Function Convert(ByVal dRow As System.Data.DataRow) As ConsumeUpgradeInfo
        If dRow Is Nothing Then
            Return Nothing
        End If
        Dim dRet As Boolean = False
        Dim DataCol As DataColumn
        ' Loops over the row's columns rather than the class's properties. Columns with no
        ' matching property are ignored, and properties with no column keep their current values.
        For Each DataCol In dRow.Table.Columns '对datarow的型行循环
            Dim _InfoBase As InfoBase
            '列名一定要小写,避免大写时匹配不上而不能赋值
            Dim myPropertyInfo As System.Reflection.PropertyInfo = Me.GetType.GetProperty(LCase(DataCol.ColumnName))
            If myPropertyInfo IsNot Nothing Then '属性不为Nothing
                _InfoBase = CType(myPropertyInfo.GetValue(Me, Nothing), InfoBase)
                ' value and oldvalue get the same row value and isChanged is cleared, so a freshly
                ' loaded field counts as unchanged.
                _InfoBase.value = dRow(_InfoBase.fieldName)
                _InfoBase.oldvalue = dRow(_InfoBase.fieldName)
                _InfoBase.isChanged = False
                _InfoBase.visible = True
                dRet = True
            End If
        Next
        ' When at least one column matched, returns this same instance, not a copy. A row with no
        ' matching column gives Nothing.
        If dRet Then
            Return Me
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' 将一个DataReader的值复制给类
    ''' </summary>
    ''' <param name="Reader">ArrayList 要处理的Reader(readonly)</param>    
    ''' <returns>_yw_xfsjInfoClass or Nothing</returns>
    ''' <remarks>如 Dim myCopy as mInfo Call mInfo.Convert(_yw_xfsjInfoDr)</remarks>
    ''' <history>
    '''    2013.07.23 将dr改为ArrayList
    ''' </history>
    Public Function Convert(ByVal Reader As System.Collections.ArrayList) As ConsumeUpgradeInfo
        If Reader Is Nothing Then
            Return Nothing
        End If
        Dim dRet As Boolean = False
        Dim dcount As Integer
        For dcount = 0 To Reader.Count - 1
            ' Each element is read late-bound through its name and value members, which works only
            ' with Option Strict off. Any element type that exposes those members is accepted.
            Dim myPropertyInfo As System.Reflection.PropertyInfo = Me.GetType.GetProperty(LCase(Reader(dcount).name))
            If myPropertyInfo IsNot Nothing Then '属性不为Nothing
                Dim _InfoBase = CType(myPropertyInfo.GetValue(Me, Nothing), InfoBase)
                _InfoBase.value = Reader(dcount).value
                _InfoBase.oldvalue = Reader(dcount).value
                _InfoBase.isChanged = False
                _InfoBase.visible = True
                dRet = True
            End If
        Next
        ' Same return rule as the DataRow overload: this instance if any entry matched, otherwise
        ' Nothing.
        If dRet Then
            Return Me
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' 将一个类的有赋值的属性复制给DataRow
    ''' </summary>
    ''' <param name="dRow">datarow 要处理的行</param>
    ''' <param name="_yw_xfsjInfo">class</param>    
    ''' <remarks>如 Call _yw_xfsjInfo.Convert(_yw_xfsjInfoDr)</remarks>
    Public Sub Convert(ByVal _yw_xfsjInfo As ConsumeUpgradeInfo, ByRef dRow As System.Data.DataRow)
        ' A Nothing row is ignored. Values are taken from the _yw_xfsjInfo argument, not from this
        ' instance.
        If dRow Is Nothing Then
        Else
            Dim dRet As Boolean = False
            Dim DataCol As DataColumn
            For Each DataCol In dRow.Table.Columns '对datarow的型行列循环
                Dim _InfoBase As InfoBase
                Dim myPropertyInfo As System.Reflection.PropertyInfo = _yw_xfsjInfo.GetType.GetProperty(LCase(DataCol.ColumnName))
                If myPropertyInfo IsNot Nothing Then '属性不为Nothing
                    _InfoBase = CType(myPropertyInfo.GetValue(_yw_xfsjInfo, Nothing), InfoBase)

                    ' Each value passes through SharedTools.ReturnValue before it is stored in the
                    ' column.
                    dRow(_InfoBase.fieldName) = SharedTools.ReturnValue(_InfoBase.value)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' 设置一个值
    ''' </summary>
    ''' <param name="sName">value 属性名</param>
    ''' <remarks>如 SetValue("field.value","这个字段值") </remarks>
    Public Sub SetValue(ByVal sName As String, ByVal value As Object)
        Dim myPropertyInfo As System.Reflection.PropertyInfo
        For Each myPropertyInfo In Me.GetType().GetProperties()
            ' Matches the property name case-insensitively, sets only value and stops at the first
            ' match; an unknown name does nothing.
            If UCase(myPropertyInfo.Name) = UCase(sName) Then
                Dim _InfoBase As InfoBase = CType(myPropertyInfo.GetValue(Me, Nothing), InfoBase)
                _InfoBase.value = value
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' 将所有的字段设置为无改变状态[不发生更新动作]
    ''' </summary>
    Public Sub AcceptChanges()
        Dim _InfoBase As InfoBase
        Dim myPropertyInfo As System.Reflection.PropertyInfo
        ' Copies value into oldvalue for every public property, so every property must return a
        ' non-null InfoBase. isChanged is not touched here.
        For Each myPropertyInfo In Me.GetType().GetProperties()
            _InfoBase = CType(myPropertyInfo.GetValue(Me, Nothing), InfoBase)
            _InfoBase.oldvalue = _InfoBase.value
        Next
    End Sub

    ''' <summary>
    ''' 设置为用Where连接唯一关健字
    ''' </summary>
    ''' <returns>返回Where + 唯一关健字值 [适用于所有的唯一关健字]</returns>
    Public Function GetOnlyidAnd() As String
        ' Passes this object and the key list "id,cid,indexid" to SharedTools.MakeOnlyidString.
        Return SharedTools.MakeOnlyidString(Me, GetOnlyId())
    End Function

    ''' <summary>
    ''' 我是否在表中已存在
    ''' </summary>
    ''' <param name="oTab">要检查的表(readonly)</param>
    ''' <returns>Boolean:true存在;false不存在</returns>
    Public Function iFExistInTab(ByVal oTab As DataTable) As Boolean
        ' Only checks that the table exists and has at least one row. The row contents are not
        ' compared with this object, so any non-empty table gives True.
        Dim ifExist As Boolean = False
        If oTab Is Nothing Then
            Return ifExist
        End If
        If oTab.Rows.Count <= 0 Then
            Return ifExist
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' 检查是否已经有此行(取唯一关健字值的"Select")
    ''' </summary>
    ''' <returns>string SELECT sql 语句</returns>
    Public Function CheckString() As String
        ' TableName already has spaces on both sides, so the text is "Select Top 1 'Y' from
        ' yw_xfsj  Where " followed by GetOnlyidAnd's result.
        Return "Select Top 1 'Y' from  " + TableName() + " Where " + GetOnlyidAnd()
    End Function
    ''' <summary>
    ''' 检查行不存在则插入,如果存在则更新
    ''' </summary>
    ''' <returns>string of insert or update</returns>
    Public Function CheckHaveRun() As String
        ' Calls the four-argument UpdateString with "id,cid,indexid" as the Where field list and
        ' no excluded fields, stamping and rebuilding onlyid first; it does not query the table.
        Return UpdateString(GetOnlyId(), "", True, True)
    End Function
    ''' <summary>
    ''' 检查行不存在则插入,如果存在则更新
    ''' </summary>
    ''' <returns>string of insert or update</returns>
    ''' <remarks>支持using(obj)</remarks>
    Public Function CheckNoHaveRun() As String
        ' With two strings and two Booleans this binds to the four-argument InsertString, so the
        ' key list goes in as sOnlyidList and "" as sNoInsert, and no key value is passed.
        Return InsertString(GetOnlyId(), "", True, True)
    End Function

    ''' <summary>
    ''' 拷贝有值的属性到本类
    ''' </summary>
    ''' <param name="oInfo">源对象(readonly)</param>
    Public Sub CopyValuesToMe(ByVal oInfo As Object)
        ' A Nothing source is ignored. Any object type is accepted: each of its properties that
        ' holds an InfoBase is copied by that InfoBase's name through SetValue, so only value
        ' moves across and names with no match here are skipped.
        If oInfo Is Nothing Then
            Return
        End If
        Dim _infoBase As InfoBase
        Dim myPropertyInfo As System.Reflection.PropertyInfo '取属性
        For Each myPropertyInfo In oInfo.GetType().GetProperties()
            _infoBase = TryCast(myPropertyInfo.GetValue(oInfo, Nothing), InfoBase)
            If _infoBase IsNot Nothing Then
                '每个属性都判断是否为InfoBase类
                SetValue(_infoBase.name, _infoBase.value)
            End If
        Next
    End Sub

    ''' <summary>
    ''' 取唯一关健字字符串
    ''' </summary>
    ''' <returns>返回唯一关健字,If just One Id ,then return ONLYID</returns>
    Public Function GetOnlyId() As String
        ' SetOnlyId, GetOnlyidAnd, CheckHaveRun and CheckNoHaveRun all use this list, and its
        ' names must match properties of this class for getValue to find them.
        Return "id,cid,indexid"
    End Function

#Region "嵌套类"
    ''' <summary>
    ''' Members take the default values 0 to 6 in declaration order, and getValueS switches on these
    ''' numbers, so reordering the members changes what each getValue helper returns.
    ''' </summary>
    Public Enum ValueOne
        [Value]
        OldValue
        ValueType
        IsChanged
        FieldName
        Visible
        Descriptor
    End Enum
#End Region
End Class
