''' <summary>
''' Holds one row of the yw_dpzk table as eleven InfoBase fields and builds SQL text from them. Each
''' public property wraps one InfoBase, and the reflection helpers (getValueS, SetValue, Convert,
''' AcceptChanges, AddEvent) find fields by matching property names, so a new column needs a
''' property of the same name. Data comes in through Convert from a DataRow or an ArrayList of
''' name/value items and is edited through SetValue or the properties. InsertString, UpdateString,
''' DeleteString and the Get*String methods then turn the current state into statements, with
''' SharedTools building the column lists. Insert and update first stamp chgdate/chgtime and rebuild
''' onlyid unless told not to.
''' </summary>
<Serializable()> _
Public Class DiscountInfo
    ''' <summary>
    ''' Each field starts with its default value, the fourth argument holding the description that
    ''' getValueDescriptor returns; SetOnlyId later overwrites _onlyid from id, cid and indexid.
    ''' </summary>
    Private _id As New InfoBase("id", "id", "", "自身的ID")
    Private _pid As New InfoBase("pid", "pid", "", "父级ID")
    Private _cid As New InfoBase("cid", "cid", "", "子级ID")
    Private _indexid As New InfoBase("indexid", "indexid", 0, "顺序ID")
    Private _state As New InfoBase("state", "state", "", "本业务状态[Y/N]")
    Private _discount As New InfoBase("discount", "discount", 0, "折扣率")
    Private _ifrzk As New InfoBase("ifrzk", "ifrzk", "", "是否多重折扣")
    Private _onlyid As New InfoBase("onlyid", "onlyid", "", "唯一值")
    ''' <summary>
    ''' The defaults for chgdate and chgtime use the same "yyyy-MM-dd" and "HH:mm:ss" layouts that
    ''' SetDateTime writes, so the text shape stays the same before and after stamping.
    ''' </summary>
    Private _chgdate As New InfoBase("chgdate", "chgdate", "2000-01-01", "更新日期")
    Private _chgtime As New InfoBase("chgtime", "chgtime", "00:00:00", "更新时间")
    Private _chgmode As New InfoBase("chgmode", "chgmode", "N", "更新模式(N=New,C=Chg)")

    ''' <summary>赋值改变时发生事件</summary>
    ''' <param name="FieldName">字段名称</param>
    ''' <param name="value">修改后的值</param>
    <NonSerialized()> Public Event ValueChanging(ByVal FieldName As String, ByVal value As Object)

    ''' <summary>赋值改变后发生事件</summary>
    ''' <param name="FieldName">字段名称</param>
    ''' <param name="value">修改后的值</param>
    <NonSerialized()> Public Event ValueChanged(ByVal FieldName As String, ByVal value As Object)

    ''' <summary>
    ''' Hooks the two events of every InfoBase returned by the public properties to
    ''' VChanging/VChanged, so a listener on this object hears changes to any field. Only the
    ''' instances present when this runs are hooked, so an InfoBase assigned later through a
    ''' property setter is not forwarded.
    ''' </summary>
    Private Sub AddEvent()
        Dim myFi As System.Reflection.PropertyInfo
        Dim obj As InfoBase = Nothing
        For Each myFi In Me.GetType().GetProperties
            ' TryCast rather than CType, so a property that does not hold an InfoBase is skipped
            ' instead of throwing.
            obj = TryCast(myFi.GetValue(Me, Nothing), InfoBase)
            If Not obj Is Nothing Then
                AddHandler obj.ValueChanging, AddressOf VChanging
                AddHandler obj.ValueChanged, AddressOf VChanged
            End If
        Next
    End Sub

    ''' <summary>
    ''' Forwards a field's ValueChanging to this object's own ValueChanging, keeping the field name
    ''' so listeners can tell which column is being edited.
    ''' </summary>
    Private Sub VChanging(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanging(FieldName, value)
    End Sub

    ''' <summary>
    ''' Forwards a field's ValueChanged to this object's own ValueChanged, keeping the field name.
    ''' </summary>
    Private Sub VChanged(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanged(FieldName, value)
    End Sub

    '''<summary>自身的ID</summary>		
    Public Property id() As InfoBase
        Get
            Return _id
        End Get
        Set(ByVal value As InfoBase)
            _id = value
        End Set
    End Property

    '''<summary>父级ID</summary>		
    Public Property pid() As InfoBase
        Get
            Return _pid
        End Get
        Set(ByVal value As InfoBase)
            _pid = value
        End Set
    End Property

    '''<summary>子级ID</summary>		
    Public Property cid() As InfoBase
        Get
            Return _cid
        End Get
        Set(ByVal value As InfoBase)
            _cid = value
        End Set
    End Property

    '''<summary>顺序ID</summary>		
    Public Property indexid() As InfoBase
        Get
            Return _indexid
        End Get
        Set(ByVal value As InfoBase)
            _indexid = value
        End Set
    End Property

    '''<summary>本业务状态[Y/N]</summary>		
    Public Property state() As InfoBase
        Get
            Return _state
        End Get
        Set(ByVal value As InfoBase)
            _state = value
        End Set
    End Property

    '''<summary>折扣率</summary>		
    Public Property discount() As InfoBase
        Get
            Return _discount
        End Get
        Set(ByVal value As InfoBase)
            _discount = value
        End Set
    End Property

    '''<summary>是否多重折扣</summary>		
    Public Property ifrzk() As InfoBase
        Get
            Return _ifrzk
        End Get
        Set(ByVal value As InfoBase)
            _ifrzk = value
        End Set
    End Property

    '''<summary>唯一值</summary>		
    Public Property onlyid() As InfoBase
        Get
            Return _onlyid
        End Get
        Set(ByVal value As InfoBase)
            _onlyid = value
        End Set
    End Property

    '''<summary>更新日期</summary>		
    Public Property chgdate() As InfoBase
        Get
            Return _chgdate
        End Get
        Set(ByVal value As InfoBase)
            _chgdate = value
        End Set
    End Property

    '''<summary>更新时间</summary>		
    Public Property chgtime() As InfoBase
        Get
            Return _chgtime
        End Get
        Set(ByVal value As InfoBase)
            _chgtime = value
        End Set
    End Property

    '''<summary>更新模式(N=New,C=Chg)</summary>		
    Public Property chgmode() As InfoBase
        Get
            Return _chgmode
        End Get
        Set(ByVal value As InfoBase)
            _chgmode = value
        End Set
    End Property

    ''' <summary>
    ''' 设置更新日期
    ''' </summary>
    Sub SetDateTime()
        ' DateTime.Now is read once so the date and time come from the same instant; two separate
        ' reads could straddle midnight and give a date and time a day apart.
        Dim dNow As DateTime = DateTime.Now
        _chgdate.value = Format(dNow, "yyyy-MM-dd")
        _chgtime.value = Format(dNow, "HH:mm:ss")

        ' The stamp is set by the object itself, so the change flag on both fields is cleared
        ' again and the timestamps are not left flagged as edited.
        _chgdate.IsChanged = False
        _chgtime.IsChanged = False
    End Sub

    ''' <summary>
    ''' 设置唯一值
    ''' </summary>
    Sub SetOnlyId()
        ' Concatenates the current values of the fields listed by GetOnlyId with no separator. For
        ' example id "A1", cid "B" and indexid 3 give onlyid "A1B3".
        Dim sOnlyidList() As String
        Dim svalue As String

        sOnlyidList = GetOnlyId.Split(","c)
        ' Cleared first so repeated calls rebuild the key from scratch instead of appending to the
        ' previous result.
        _onlyid.value = ""
        For Each svalue In sOnlyidList
            ' getValue looks the name up case-insensitively through getValueS; each of the listed
            ' fields must hold a non-Nothing value for ToString to succeed.
            _onlyid.value = _onlyid.value + getValue(svalue).ToString()
        Next
    End Sub

    Public Sub New()
        ' AddEvent must run in every constructor, otherwise the object's
        ' ValueChanging/ValueChanged never fire for field edits.
        AddEvent()
    End Sub

    Public Sub New(ByVal dDate As Boolean)
        ' The stamp is applied before AddEvent, so any change events it raises are not forwarded
        ' to this object's listeners.
        If dDate Then SetDateTime()
        AddEvent()
    End Sub

    '''<summary>
    '''获得TableName的函数
    '''</summary>
    Public Function TableName() As String
        ' Padded with spaces on both sides so callers such as CheckString can concatenate it
        ' directly between SQL keywords.
        Return " yw_dpzk "
    End Function

    '''<summary>
    '''得到一个新的值的对象，类克隆
    '''</summary>
    Public Function clone() As DiscountInfo
        ' Makes a deep copy by running the whole object through BinaryFormatter, so every InfoBase
        ' is duplicated rather than shared with the original. The events are marked NonSerialized,
        ' so the copy starts with no listeners of its own.
        Dim oBase As DiscountInfo
        Dim MStream As New System.IO.MemoryStream
        Dim sc As New System.Runtime.Serialization.StreamingContext(System.Runtime.Serialization.StreamingContextStates.Clone)
        Dim binfor As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter(Nothing, sc)
        binfor.Serialize(MStream, Me)
        ' The stream must be rewound after writing, otherwise Deserialize would start reading at
        ' the end and fail.
        MStream.Seek(0, IO.SeekOrigin.Begin)
        oBase = CType(binfor.Deserialize(MStream), DiscountInfo)
        MStream.Close()
        Return oBase
    End Function

    '''<summary>
    '''得到一个值的属性
    '''<param name="sName">字段名或属性名 是一样的</param>
    '''<returns>取得表value属性的值</returns> 
    '''</summary>
    Public Function getValue(ByVal sName As String) As Object
        ' Returns the current value; for a name that matches no property the result is Nothing, as
        ' in every getValueS-based getter.
        Return getValueS(sName, ValueOne.Value)
    End Function

    '''<summary>
    '''得到一个值的原始值的属性
    '''<param name="sName">字段名或属性名 是一样的</param>
    '''<returns>得到一个值的原始值的属性值</returns> 
    '''</summary>
    Public Function getOldValue(ByVal sName As String) As Object
        ' Returns the value recorded when the field was loaded by Convert or last accepted by
        ' AcceptChanges.
        Return getValueS(sName, ValueOne.OldValue)
    End Function

    '''<summary>
    '''得到一个值的描述
    '''<param name="sName">字段名或属性名 是一样的</param>
    '''<returns>取得表value属性的描述</returns> 
    '''</summary>
    Public Function getValueDescriptor(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.Descriptor)
    End Function

    '''<summary>
    '''得到值的可视状态
    '''<param name="sName">字段名或属性名 是一样的</param>
    '''<returns>取得表value属性的可视状态</returns> 
    '''</summary>
    Public Function getValueVisible(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.Visible)
    End Function

    '''<summary>
    '''得到对应值的字段的名称
    '''<param name="sName">字段名或属性名 是一样的</param>
    '''<returns>取得表对应value属性的fieldname</returns> 
    '''</summary>
    Public Function getValueFieldName(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.FieldName)
    End Function

    '''<summary>
    '''得到一个值是否改变
    '''<param name="sName">字段名或属性名 是一样的</param>
    '''<returns>取得表value属性的是否改变</returns> 
    '''</summary>
    Public Function getValueIsChanged(ByVal sName As String) As Object
        ' Reports the field's isChanged flag, which Convert and SetDateTime reset to False.
        Return getValueS(sName, ValueOne.IsChanged)
    End Function

    '''<summary>
    '''得到一个值的类型
    '''<param name="sName">字段名或属性名 是一样的</param>
    '''<returns>取得表对应value属性的值类型</returns> 
    '''</summary>
    Public Function getValueType(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.ValueType)
    End Function

    '''<summary>
    '''内部函数 得到一个值的各项属性
    '''<param name="sName">字段名或属性名 是一样的</param>
    '''<param name="GetValueOne">ValueOne类型，默认为value属性值</param>
    '''<returns>取得表对应属性的各项值</returns> 
    '''</summary>
    Public Function getValueS(ByVal sName As String, ByVal GetValueOne As ValueOne) As Object

        ' Shared lookup for all the getValue* functions: scans the public properties, compares
        ' names case-insensitively ("ID" finds id) and returns the part of the matching InfoBase
        ' chosen by GetValueOne.
        Dim myFi As System.Reflection.PropertyInfo
        For Each myFi In Me.GetType().GetProperties
            If UCase(myFi.Name) = UCase(sName) Then
                Dim oFi As InfoBase
                ' CType is safe here only because every public property of this class returns an
                ' InfoBase.
                oFi = CType(myFi.GetValue(Me, Nothing), InfoBase)
                Select Case GetValueOne
                    Case ValueOne.Value
                        Return oFi.value
                    Case ValueOne.OldValue
                        Return oFi.oldvalue
                    Case ValueOne.ValueType
                        Return oFi.valueType
                    Case ValueOne.Descriptor
                        Return oFi.Descriptor
                    Case ValueOne.FieldName
                        Return oFi.fieldName
                    Case ValueOne.Visible
                        Return oFi.visible
                    Case ValueOne.IsChanged
                        Return oFi.isChanged
                End Select
            End If
        Next
        ' Reached when no property name matches, so a misspelt name yields Nothing rather than an
        ' error.
        Return Nothing
    End Function

    ''' <summary>
    ''' 生成insert语句
    ''' </summary>
    ''' <param name="sOnlyidList">唯一值的field串</param>
    ''' <param name="sNoInsert">不入库的field串</param>
    ''' <param name="dAutoOnlyid">是否自动计算onlyid,默认True,自动处理</param>
    ''' <param name="dAutoChgDate">是否自动设置Chgdate,默认True,自动处理</param>
    ''' <returns>insert SQL语句</returns>
    Public Function InsertString(ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        ' Stamping and onlyid rebuilding happen before the statement is built so the generated SQL
        ' carries the fresh values; pass False to keep the values already set.
        If dAutoChgDate Then SetDateTime()
        If dAutoOnlyid Then SetOnlyId()
        ' Nothing for the onlyid argument; the other overload passes an explicit onlyid string
        ' instead.
        Return SharedTools.MakeDbInsert(Me, Nothing, sOnlyidList, sNoInsert)
    End Function

    ''' <summary>
    ''' Same as the overload above, but passes sOnlyId through to MakeDbInsert.
    ''' </summary>
    Public Function InsertString(ByVal sOnlyId As String, ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then SetDateTime()
        If dAutoOnlyid Then SetOnlyId()
        Return SharedTools.MakeDbInsert(Me, sOnlyId, sOnlyidList, sNoInsert)
    End Function

    ''' <summary>
    ''' 生成update语句
    ''' </summary>
    ''' <param name="sUpdateString">更新的字段串</param>
    ''' <param name="sWhereFieldList">更新的唯一field 组合</param>
    ''' <param name="sNoUpDate">不允许更新的field串</param>
    ''' <param name="sWhere">用于特殊的where生成，一般用于多值定位的情况</param>
    ''' <param name="dAutoOnlyid">是否自动计算onlyid,默认True,自动处理</param>
    ''' <param name="dAutoChgDate">是否自动设置Chgdate,默认True,自动处理</param>
    ''' <returns>sql语句</returns>
    Public Function UpdateString(ByVal sUpdateString As String, ByVal sWhereFieldList As String, ByVal sNoUpDate As String, ByVal sWhere As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        ' Same preparation as InsertString, then MakeDbUpdate builds the statement from
        ' sUpdateString, the locating fields in sWhereFieldList, the excluded fields in sNoUpDate
        ' and the optional sWhere.
        If dAutoChgDate Then SetDateTime()
        If dAutoOnlyid Then SetOnlyId()
        Return SharedTools.MakeDbUpdate(Me, sUpdateString, sWhereFieldList, sNoUpDate, sWhere)
    End Function

    ''' <summary>
    ''' Shorter form that passes Nothing for sUpdateString and sWhere, leaving MakeDbUpdate to use
    ''' only the locating fields and the exclusions.
    ''' </summary>
    Public Function UpdateString(ByVal sWhereFieldList As String, ByVal sNoUpDate As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then SetDateTime()
        If dAutoOnlyid Then SetOnlyId()
        Return SharedTools.MakeDbUpdate(Me, Nothing, sWhereFieldList, sNoUpDate, Nothing)
    End Function

    ''' <summary>
    ''' 生成一个delete语句
    ''' </summary>
    ''' <param name="sWhere">where 条件</param>
    ''' <returns>delete语句</returns>
    Public Function DeleteString(ByVal sWhere) As String
        Dim sReWhere As String
        ' A condition without the word WHERE (any case) gets it prefixed: "id='1'" becomes "Delete
        ' from yw_dpzk  Where id='1'". An empty string is passed through unchanged and gives a
        ' delete with no condition.
        If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
            sReWhere = " Where " + sWhere
        Else
            sReWhere = sWhere
        End If
        Return "Delete from yw_dpzk " + sReWhere
    End Function

    ''' <summary>
    ''' 生成查找单个值的语句
    ''' </summary>
    ''' <param name="sSelect">查找的字段列表</param>
    ''' <param name="sWhere">where查找条件列表</param>
    ''' <returns>返回sql语句</returns>
    Public Function GetOneString(ByVal sSelect As String, ByVal sWhere As String) As String
        ' Passing Nothing for the field and value lists means GetOne uses sWhere; if sWhere itself
        ' is Nothing, it falls back to GetSelectWhere with both lists Nothing.
        Return GetOne(sSelect, sWhere, Nothing, Nothing)
    End Function

    ''' <summary>
    ''' 生成查找单个值的语句
    ''' </summary>
    ''' <param name="sSelect">查找的字段列表</param>
    ''' <param name="sFieldList">where查找条件列表</param>
    ''' <param name="sValueList">where查找值列表</param>
    ''' <returns>返回sql语句</returns>
    Public Function GetOneString(ByVal sSelect As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        ' Passing Nothing for sWhere makes GetOne build the condition from the field and value
        ' lists through SharedTools.GetSelectWhere.
        Return GetOne(sSelect, Nothing, sFieldList, sValueList)
    End Function

    ''' <summary>
    ''' 生成查找多个值的语句
    ''' </summary>
    ''' <param name="sSelect">查找的字段列表</param>
    ''' <param name="sWhere">where查找条件列表</param>
    ''' <returns>返回sql语句</returns>
    Public Function GetMoreString(ByVal sSelect As String, ByVal sWhere As String) As String
        Return GetMore(sSelect, sWhere, Nothing, Nothing)
    End Function

    ''' <summary>
    ''' 生成查找多个值的语句
    ''' </summary>
    ''' <param name="sSelect">查找的字段列表</param>
    ''' <param name="sFieldList">where查找条件字段列表</param>
    ''' <param name="sValueList">where查找条件值列表</param>
    ''' <returns>返回sql语句</returns>
    Public Function GetMoreString(ByVal sSelect As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Return GetMore(sSelect, Nothing, sFieldList, sValueList)
    End Function

    ''' <summary>
    ''' Picks the condition in three ways: Nothing builds it from the field/value lists, a bare
    ''' condition gets " Where " prefixed, and text already containing WHERE or an empty string is
    ''' used as-is. Top 1 limits the result to a single row.
    ''' </summary>
    Private Function GetOne(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim sReWhere As String = ""
        Try
            If sWhere Is Nothing Then
                sReWhere = SharedTools.GetSelectWhere(sFieldList, sValueList)
            ElseIf Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
                sReWhere = " Where " + sWhere
            Else
                sReWhere = sWhere
            End If
            Return "Select Top 1 " & sSelect & " from yw_dpzk " & sReWhere
        Catch ex As Exception
            ' Any failure, including one from GetSelectWhere, is rethrown as ApplicationException
            ' with the original kept as InnerException.
            Throw New ApplicationException(ex.Message, ex)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Same condition handling as GetOne, but with no row limit, so all matching rows are selected.
    ''' </summary>
    Private Function GetMore(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim sReWhere As String = ""
        Try
            If sWhere Is Nothing Then
                sReWhere = SharedTools.GetSelectWhere(sFieldList, sValueList)
            ElseIf Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
                sReWhere = " Where " + sWhere
            Else
                sReWhere = sWhere
            End If
            Return "Select  " & sSelect & " from yw_dpzk " & sReWhere
        Catch ex As Exception
            Throw New ApplicationException(ex.Message, ex)
        Finally
        End Try
    End Function

    '''<summary>
    '''把dataRow转化为本对象的一个属性
    '''<param name="dRow">一般使用GetDataRow函数得到需要的Converow行对象</param>
    '''<returns>对象自身/出错且行为空时返回nothing/出错且行不为空时返回nothing</returns> 
    '''</summary>
    Public Function Convert(ByVal dRow As System.Data.DataRow) As DiscountInfo
        ' Loads this object from a row: each column whose lower-cased name matches a property
        ' fills that field. GetProperty is case-sensitive, so a column named "ID" still finds the
        ' property id.
        If dRow Is Nothing Then Return Nothing
        Dim OBase As InfoBase
        Dim col As DataColumn
        Dim myF As System.Reflection.PropertyInfo
        Dim dFind As Boolean = False

        For Each col In dRow.Table.Columns
            myF = Me.GetType().GetProperty(LCase(col.ColumnName))
            If Not myF Is Nothing Then
                OBase = CType(myF.GetValue(Me, Nothing), InfoBase)
                ' The row is read by the field's fieldName, not by the column name that was
                ' matched, so fieldName must also be a column of the row.
                OBase.value = dRow.Item(OBase.fieldName)
                ' Value and oldvalue are set alike and the flag is cleared, so a freshly loaded
                ' field counts as unchanged.
                OBase.oldvalue = dRow.Item(OBase.fieldName)
                OBase.isChanged = False
                OBase.visible = True
                dFind = True
            End If
        Next

        ' Returns Me only if at least one column matched a property; a row with no matching
        ' columns gives Nothing even though this object is untouched.
        If dFind Then
            Return Me
        End If
        Return Nothing
    End Function

    '''<summary>
    '''将reader 中的数据赋值到本类中
    '''<param name="Reader">DataReader数据集游标，调用的时候传送入Dr.name.reader对象</param>
    '''<returns>赋值后的本类/读到记录为0/出错</returns> 
    '''</summary>
    Public Function Convert(ByVal Reader As ArrayList) As DiscountInfo
        ' Same loading as the DataRow overload, but from a list whose items are read late-bound
        ' through .name and .value, so each item must expose both members.
        Dim OBase As InfoBase
        Dim myF As System.Reflection.PropertyInfo
        Dim dFind As Boolean = False
        If Reader Is Nothing Then Return Nothing
        For i As Integer = 0 To Reader.Count - 1
            myF = Me.GetType().GetProperty(LCase(Reader.Item(i).name))
            If Not myF Is Nothing Then
                OBase = CType(myF.GetValue(Me, Nothing), InfoBase)
                OBase.value = Reader.Item(i).value
                OBase.oldvalue = Reader.Item(i).value
                OBase.isChanged = False
                OBase.visible = True
                dFind = True
            End If
        Next
        If dFind Then
            Return Me
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Writes the values of the given object (not Me) into the row's matching columns, passing each
    ''' value through SharedTools.ReturnValue before storing it; columns with no matching property
    ''' are left alone.
    ''' </summary>
    Public Sub Convert(ByVal _yw_dpzkInfo As DiscountInfo, ByRef dRow As System.Data.DataRow)
        Dim OBase As InfoBase
        Dim col As DataColumn
        Dim myF As System.Reflection.PropertyInfo
        Dim dFind As Boolean = False

        If dRow Is Nothing Then Exit Sub
        For Each col In dRow.Table.Columns
            myF = _yw_dpzkInfo.GetType().GetProperty(LCase(col.ColumnName))
            If Not myF Is Nothing Then
                OBase = CType(myF.GetValue(_yw_dpzkInfo, Nothing), InfoBase)
                dRow.Item(OBase.fieldName) = SharedTools.ReturnValue(OBase.value)
            End If
        Next
    End Sub

    ''' <summary>
    ''' 设置某项值的value
    ''' </summary>
    ''' <param name="sName">属性名/字段名</param>
    ''' <param name="value">值</param>
    Public Sub SetValue(ByVal sName As String, ByVal value As Object)
        ' Sets only the value of the first property whose name matches case-insensitively; an
        ' unknown name is silently ignored. Change flags are left to InfoBase.
        Dim myFi As System.Reflection.PropertyInfo
        For Each myFi In Me.GetType().GetProperties
            If UCase(myFi.Name) = UCase(sName) Then
                Dim oFi As InfoBase
                oFi = CType(myFi.GetValue(Me, Nothing), InfoBase)
                oFi.value = value
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' 将所有的项的值，设置为不改变
    ''' </summary>
    Public Sub AcceptChanges()
        ' Copies value into oldvalue for every field so that getOldValue afterwards matches
        ' getValue; the isChanged flags are not touched here.
        Dim myFi As System.Reflection.PropertyInfo
        For Each myFi In Me.GetType().GetProperties
            Dim oFi As InfoBase
            oFi = CType(myFi.GetValue(Me, Nothing), InfoBase)
            oFi.oldvalue = oFi.value
        Next
    End Sub

    ''' <summary>
    ''' 生成唯一的串的where子条件
    ''' </summary>
    Public Function GetOnlyidAnd() As String
        ' Builds the condition that locates this row by the fields named in GetOnlyId, using their
        ' current values.
        Return SharedTools.MakeOnlyidString(Me, GetOnlyId)
    End Function

    ''' <summary>
    ''' 判定内部是否存在数据
    ''' </summary>
    ''' <param name="oTab">datatable</param>
    ''' <returns>bool</returns>
    Public Function iFExistInTab(ByVal oTab As DataTable) As Boolean
        ' True only when the table exists and has at least one row; Nothing or an empty table both
        ' give False.
        Dim rValue As Boolean = False

        If oTab Is Nothing Then Return rValue
        If oTab.Rows.Count <= 0 Then Return rValue

        Return True
    End Function

    ''' <summary>
    ''' 创建检查的语句
    ''' </summary>
    Public Function CheckString() As String
        ' Yields a query that returns 'Y' when a row with the same id, cid and indexid already
        ' exists, e.g. "Select Top 1 'Y' from   yw_dpzk  Where " followed by the GetOnlyidAnd
        ' text.
        Return "Select Top 1 'Y' from  " + Me.TableName() + " Where " + Me.GetOnlyidAnd
    End Function


    ''' <summary>
    ''' 检查现有库中，如果有，则执行 Update 语句
    ''' </summary>
    Public Function CheckHaveRun() As String
        ' Calls the four-argument UpdateString with "id,cid,indexid" as the locating fields and no
        ' excluded fields, so onlyid and the timestamps are refreshed first.
        Return Me.UpdateString(Me.GetOnlyId(), "")
    End Function


    ''' <summary>
    ''' 检查现有库中，如果没有，则执行 insert 语句
    ''' </summary>
    Public Function CheckNoHaveRun() As String
        ' Two string arguments resolve to the InsertString(sOnlyidList, sNoInsert) overload, so
        ' "id,cid,indexid" is passed as the key field list and nothing is excluded.
        Return Me.InsertString(Me.GetOnlyId(), "")
    End Function

    ''' <summary>
    ''' 将传入的对象，所有的值，copy到自身
    ''' </summary>
    ''' <param name="oInfo">USERINFO等对象</param>
    Public Sub CopyValuesToMe(ByVal oInfo As Object)
        ' Copies only values, matched by each source InfoBase's name through SetValue; names this
        ' class lacks are skipped, and oldvalue and change flags here are left as they are.
        If oInfo Is Nothing Then Exit Sub

        Dim myF As System.Reflection.PropertyInfo
        For Each myF In oInfo.GetType().GetProperties
            Dim _infoBase As InfoBase
            _infoBase = TryCast(myF.GetValue(oInfo, Nothing), InfoBase)
            If _infoBase IsNot Nothing Then SetValue(_infoBase.name, _infoBase.value)
        Next
    End Sub

    ''' <summary>
    ''' 设置onlyid的语句
    ''' </summary>
    Public Function GetOnlyId() As String
        ' The comma-separated field list that SetOnlyId, GetOnlyidAnd and the Check* methods use
        ' as this table's key; changing it changes all four.
        Return "id,cid,indexid"
    End Function

    ''' <summary>
    ''' 得到一个值的各项属性
    ''' </summary>
    Public Enum ValueOne
        ''' <summary>
        ''' Selects which part of an InfoBase getValueS returns; each member maps to one Case in
        ''' getValueS, so a new member also needs a new Case or getValueS returns Nothing for it.
        ''' </summary>
        Value
        OldValue
        ValueType
        IsChanged
        FieldName
        Visible
        Descriptor
    End Enum

End Class
