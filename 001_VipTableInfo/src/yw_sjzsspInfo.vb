''' <summary>
''' Holds one row of the yw_sjzssp table as a set of InfoBase properties, each carrying a current
''' value, an old value and column metadata, and turns that row into SQL text for insert, update,
''' delete, select and existence checks. Lookups, loading, copying and AcceptChanges all find
''' members by reflection over the public properties, matching names case-insensitively, so they
''' rely on each public property holding an InfoBase. The constructors attach every InfoBase's
''' change events to this class's own ValueChanging and ValueChanged, so callers subscribe in one
''' place. Before insert or update text is built, SetDateTime and SetOnlyId refresh chgdate, chgtime
''' and onlyid unless the caller turns that off, and SharedTools assembles the statement. Data comes
''' in through Convert from a DataRow or an ArrayList and goes out through the Convert overload that
''' fills a DataRow.
''' </summary>
<System.Serializable()> _
Public Class yw_sjzsspInfo


#Region "AddEvent"
#Region "Change Event"
    ''' <summary>
    ''' Re-raised from any InfoBase property's ValueChanging, with the field name and value that
    ''' InfoBase passed.
    ''' </summary>
    Public Delegate Sub ValueChangingEventHandler(ByVal FieldName As String, ByVal value As Object)
    ''' <summary>
    ''' NonSerialized keeps subscribers out of the binary stream, so a subscriber's type does not
    ''' have to be serializable for clone to work.
    ''' </summary>
    <NonSerialized()> Public Event ValueChanging As ValueChangingEventHandler
    Public Delegate Sub ValueChangedEventHandler(ByVal FieldName As String, ByVal value As Object)
    <NonSerialized()> Public Event ValueChanged As ValueChangedEventHandler


    ''' <summary>
    ''' Handlers are attached to the InfoBase objects that the properties hold at the moment of the
    ''' call; an InfoBase assigned later through a setter is not forwarded unless AddEvent runs
    ''' again, and a second call on the same objects attaches each handler twice, so each event
    ''' would then be raised twice.
    ''' </summary>
    Private Sub AddEvent()
        Dim _InfoBase As InfoBase = Nothing
        Dim pInfo As Reflection.PropertyInfo

        '循环所有的属性，增加事件
        For Each pInfo In Me.GetType().GetProperties
            ' TryCast skips properties that are not InfoBase, and the Nothing test skips a
            ' property whose value is Nothing.
            _InfoBase = TryCast(pInfo.GetValue(Me, Nothing), InfoBase)
            If Not _InfoBase Is Nothing Then
                AddHandler _InfoBase.ValueChanging, AddressOf VChanging
                AddHandler _InfoBase.ValueChanged, AddressOf VChanged
            End If
        Next
    End Sub
    ''' <summary>
    ''' Passes the arguments through unchanged, so subscribers see the InfoBase's own field name.
    ''' </summary>
    Private Sub VChanging(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanging(FieldName, value)
    End Sub
    Private Sub VChanged(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanged(FieldName, value)
    End Sub
#End Region

#End Region

#Region "Fields"
    ''' <summary>
    ''' Each instance builds its own InfoBase objects here, so two instances share none of them
    ''' unless a setter assigns the same object to both.
    ''' </summary>
    Private _id As InfoBase = New InfoBase("id", "id", "", "自身的ID")
    Private _pid As InfoBase = New InfoBase("pid", "pid", "", "父级ID")
    Private _cid As InfoBase = New InfoBase("cid", "cid", "", "子级ID")
    Private _indexid As InfoBase = New InfoBase("indexid", "indexid", 0, "顺序ID")
    Private _state As InfoBase = New InfoBase("state", "state", "", "本业务状态[Y/N]")
    Private _zssp As InfoBase = New InfoBase("zssp", "zssp", "", "赠送的商品信息(此字段包含了商")
    Private _zsms As InfoBase = New InfoBase("zsms", "zsms", "", "赠送描述")
    Private _onlyid As InfoBase = New InfoBase("onlyid", "onlyid", "", "唯一值")
    ''' <summary>
    ''' The starting text has the same yyyy-MM-dd and HH:mm:ss shapes that SetDateTime writes.
    ''' </summary>
    Private _chgdate As InfoBase = New InfoBase("chgdate", "chgdate", "2000-01-01", "更新日期")
    Private _chgtime As InfoBase = New InfoBase("chgtime", "chgtime", "00:00:00", "更新时间")
    Private _chgmode As InfoBase = New InfoBase("chgmode", "chgmode", "N", "更新模式(N=New,C=Chg)")
#Region " 属性 "
    ''' <summary>
    ''' 自身的ID
    ''' </summary>
    Public Property id() As InfoBase
        Get
            Return _id
        End Get
        Set(ByVal value As InfoBase)
            ' Replacing the InfoBase here does not hook the new object to this class's
            ' ValueChanging and ValueChanged; see AddEvent.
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
    ''' 赠送的商品信息(此字段包含了商品序列号，名称，说明，赠送品状态，数量)
    ''' </summary>
    Public Property zssp() As InfoBase
        Get
            Return _zssp
        End Get
        Set(ByVal value As InfoBase)
            _zssp = value
        End Set
    End Property
    ''' <summary>
    ''' 赠送描述
    ''' </summary>
    Public Property zsms() As InfoBase
        Get
            Return _zsms
        End Get
        Set(ByVal value As InfoBase)
            _zsms = value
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

    ''' <summary>
    ''' 设置更新时间..
    ''' </summary>
    Public Sub SetDateTime()
        ' Reading the clock once means the date and the time come from the same instant; two reads
        ' could straddle midnight and pair a new time with the previous day.
        Dim dNow As DateTime = DateTime.Now
        _chgdate.value = Format(dNow, "yyyy-MM-dd")
        _chgtime.value = Format(dNow, "HH:mm:ss")
        '重新设置，不然更新的时候不会加入
        _chgdate.isChanged = False
        _chgtime.isChanged = False
    End Sub

    ''' <summary>
    ''' Splits the GetOnlyId list into property names, reads each current value through getValue and
    ''' joins them with no separator. With id "A1", cid "B" and indexid 3, onlyid becomes "A1B3"; on
    ''' a fresh instance it becomes "0", from the numeric indexid default. A name with no matching
    ''' property, or a value of Nothing, makes the ToString call throw.
    ''' </summary>
    Public Sub SetOnlyId()
        Dim sString() As String = GetOnlyId.Split(",")
        Dim inString As String
        ' Clearing first means repeated calls rebuild onlyid instead of appending to it.
        _onlyid.value = ""
        For Each inString In sString
            _onlyid.value += getValue(inString).ToString
        Next
    End Sub
#End Region

#End Region

#Region " 初始化 "
    ''' <summary>
    ''' In VB the field initializers run right after MyBase.New, so every InfoBase already exists
    ''' when AddEvent walks the properties.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        AddEvent()
    End Sub
    Public Sub New(ByVal dDate As Boolean)
        MyBase.New()
        ' The time stamp is written before AddEvent runs, so these assignments cannot reach
        ' subscribers of this class's events.
        If dDate Then SetDateTime()
        AddEvent()
    End Sub
#End Region

#Region " 复制数据 "
    ''' <summary>
    '''  复制自己.
    ''' </summary>
    Public Function clone() As yw_sjzsspInfo
        ' Deep copy through BinaryFormatter with a Clone streaming context; each InfoBase and
        ' every value it holds must be serializable or Serialize throws. Deserialization does not
        ' run a constructor, so AddEvent is not called on the copy.
        Dim bf As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        Dim ms As New System.IO.MemoryStream
        Dim _cloneyw_sjzsspInfo As yw_sjzsspInfo
        Dim context As New System.Runtime.Serialization. _
            StreamingContext(System.Runtime.Serialization.StreamingContextStates.Clone)
        bf = New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter( _
                        Nothing, context)
        ' The handlers attached to ValueChanging or ValueChanged are not serialized, so the copy
        ' starts with no subscribers of its own. The result
        ' shares no InfoBase objects with this instance.
        bf.Serialize(ms, Me)
        ' Serialize leaves the stream position at the end; without rewinding, Deserialize would
        ' find nothing to read.
        ms.Seek(0, System.IO.SeekOrigin.Begin)
        _cloneyw_sjzsspInfo = CType(bf.Deserialize(ms), yw_sjzsspInfo)
        ms.Close()
        Return _cloneyw_sjzsspInfo
    End Function

#End Region

#Region " 取值 "
    ''' <summary>
    ''' 取当前的值.
    ''' </summary>
    ''' <param name="sName">名称:ControlName或是FieldName</param>
    Public Function getValue(ByVal sName As String) As Object
        ' This and the other getValue wrappers return Nothing when no property matches sName, so
        ' Nothing can mean either an unknown name or a stored Nothing.
        Return getValueS(sName, ValueOne.Value)
    End Function
    ''' <summary>
    ''' 取原来的值.
    ''' </summary>
    ''' <param name="sName">名称:ControlName或是FieldName</param>
    Public Function getOldValue(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.OldValue)
    End Function
    ''' <summary>
    ''' 取MYSQL中的描述.
    ''' </summary>
    ''' <param name="sName">名称:ControlName或是FieldName</param>
    Public Function getValueDescriptor(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.Descriptor)
    End Function
    ''' <summary>
    ''' 是否显示.
    ''' </summary>
    ''' <param name="sName">名称:ControlName或是FieldName</param>
    Public Function getValueVisible(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.Visible)
    End Function
    ''' <summary>
    ''' 取列名.[Name]
    ''' </summary>
    ''' <param name="sName">名称:ControlName或是FieldName</param>
    Public Function getValueFieldName(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.FieldName)
    End Function
    ''' <summary>
    ''' 是否被更新
    ''' </summary>
    ''' <param name="sName">名称:ControlName或是FieldName</param>
    Public Function getValueIsChanged(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.IsChanged)
    End Function
    Public Function getValueType(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.ValueType)
    End Function

    ''' <summary>
    ''' Chooses which InfoBase member getValueS returns.
    ''' </summary>
    Public Enum ValueOne
        Value        '     当前值
        OldValue     '     原来值
        ValueType    '     数据类型
        IsChanged    '     是否被改变
        FieldName    '     数据库中列名
        Visible      '     是否显示
        Descriptor   '     数据库中的描述
    End Enum


    ''' <summary>
    ''' 取指定的单个字段值.
    ''' </summary>
    ''' <param name="sName">名称:ControlName或是FieldName</param>
    ''' <param name="GetValueOne">值类型(原来值，当前值，数据类型)</param>
    Public Function getValueS(ByVal sName As String, ByVal GetValueOne As ValueOne) As Object
        ' Scans the public properties on every call and compares names in upper case, so "ID",
        ' "Id" and "id" all reach the id property; the match is made against property names only.
        ' The first match wins, CType throws if the matched property is not an InfoBase, and
        ' Nothing is returned when no name matches.
        Dim _InfoBase As InfoBase
        Dim pInfo As Reflection.PropertyInfo
        '' 循环使(注意使用大小写，避免多个DataGrid同时使用一个对象.)
        For Each pInfo In Me.GetType().GetProperties
            If UCase(pInfo.Name) = UCase(sName) Then
                _InfoBase = CType(pInfo.GetValue(Me, Nothing), InfoBase)
                Select Case GetValueOne
                    Case ValueOne.Value
                        Return _InfoBase.value
                    Case ValueOne.OldValue
                        Return _InfoBase.oldvalue
                    Case ValueOne.ValueType
                        Return _InfoBase.valueType
                    Case ValueOne.Descriptor
                        Return _InfoBase.Descriptor
                    Case ValueOne.FieldName
                        Return _InfoBase.fieldName
                    Case ValueOne.Visible
                        Return _InfoBase.visible
                    Case ValueOne.IsChanged
                        Return _InfoBase.isChanged
                End Select
            End If
        Next
        Return Nothing
    End Function

#End Region

#Region " 插入 "
    ''' <summary>
    ''' 插入语句.
    ''' </summary>
    ''' <param name="sOnlyidList">唯一列清单.</param>
    ''' <param name="sNoInsert">不写入的值.</param>
    ''' <param name="dAutoOnlyid">是否自动生成唯一列值-ONLYID是特殊列，通常一个表要修改是通过唯一值来更新的，一般约定为唯一索引的字段清单.</param>
    ''' <param name="dAutoChgDate">是否自动生成更改日期和时间(chgdate,chgtime).</param>
    Public Function InsertString(ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        ' The time stamp and onlyid are refreshed before MakeDbInsert reads this instance, so the
        ' generated text carries the new values. This overload passes Nothing where the other
        ' passes sOnlyId.
        If dAutoChgDate Then SetDateTime()
        If dAutoOnlyid Then SetOnlyId()
        Return SharedTools.MakeDbInsert(Me, Nothing, sOnlyidList, sNoInsert)
    End Function
    ''' <summary>
    ''' 插入.
    ''' </summary>
    ''' <param name="sOnlyId">唯一值.</param>
    ''' <param name="sOnlyidList">唯一列清单.</param>
    ''' <param name="sNoInsert">不写入的列.</param>
    Public Function InsertString(ByVal sOnlyId As String, _
                                 ByVal sOnlyidList As String, _
                                 ByVal sNoInsert As String, _
                                 Optional ByVal dAutoOnlyid As Boolean = True, _
                                 Optional ByVal dAutoChgDate As Boolean = True) As String
        ' Same steps as the overload above, but sOnlyId goes to MakeDbInsert.
        If dAutoChgDate Then SetDateTime()
        If dAutoOnlyid Then SetOnlyId()
        Return SharedTools.MakeDbInsert(Me, sOnlyId, sOnlyidList, sNoInsert)
    End Function

#End Region

#Region " 修改 "

    ''' <summary>
    ''' No access modifier, so in a VB class this Function is Public. It refreshes the time stamp
    ''' and onlyid like the insert methods, then hands every argument to MakeDbUpdate.
    ''' </summary>
    Function UpdateString(ByVal sUpdateString As String, _
                          ByVal sWhereFieldList As String, _
                          ByVal sNoUpDate As String, _
                          ByVal sWhere As String, _
                          Optional ByVal dAutoOnlyid As Boolean = True, _
                          Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then SetDateTime()
        If dAutoOnlyid Then SetOnlyId()
        Return SharedTools.MakeDbUpdate(Me, sUpdateString, sWhereFieldList, sNoUpDate, sWhere)
    End Function

    Public Function UpdateString(ByVal sWhereFieldList As String, _
                   ByVal sNoUpDate As String, _
                   Optional ByVal dAutoOnlyid As Boolean = True, _
                   Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then SetDateTime()
        If dAutoOnlyid Then SetOnlyId()
        ' Passes Nothing for both the explicit update text and the where text, leaving
        ' sWhereFieldList and sNoUpDate to shape the statement.
        Return SharedTools.MakeDbUpdate(Me, Nothing, sWhereFieldList, sNoUpDate, Nothing)
    End Function
#End Region

#Region " 删除 "
    ''' <summary>
    ''' 删除字符
    ''' </summary>
    ''' <param name="sWhere">Where条件</param>
    Public Function DeleteString(ByVal sWhere) As String
        ' sWhere has no declared type, so any object is accepted and used late-bound.
        Dim sWhereString As String
        ' " Where " is prefixed only when the text is non-empty and contains no WHERE in any case:
        ' "id='5'" gives "Delete from yw_sjzssp  Where id='5'". The test looks anywhere in the
        ' text, so a condition whose text already contains those letters is used unchanged. An
        ' empty sWhere leaves the statement with no condition at all.
        If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
            sWhereString = " Where " + sWhere
        Else
            sWhereString = sWhere
        End If
        ' The table name is written literally here and in GetOne and GetMore, while CheckString
        ' uses TableName().
        Return "Delete from yw_sjzssp " + sWhereString
    End Function
#End Region

#Region " Select "
    Public Function GetOneString(ByVal sSelect As String, ByVal sWhere As String) As String
        ' Passing Nothing as the field and value lists sends GetOne down the sWhere branch. A
        ' caller who passes Nothing as sWhere instead gets GetSelectWhere called with two Nothing
        ' lists.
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
    ''' The where text comes from GetSelectWhere when sWhere is Nothing; otherwise the same
    ''' WHERE-prefix rule as DeleteString applies. GetOne("id,cid", "state='Y'") yields "Select Top
    ''' 1 id,cid from yw_sjzssp  Where state='Y'", with TOP limiting the result to one row.
    ''' </summary>
    Private Function GetOne(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim sString As String = Nothing
        Dim sSelectWhere As String = ""
        Try
            '生成SELECT 条件语句
            If sWhere Is Nothing Then
                sSelectWhere = SharedTools.GetSelectWhere(sFieldList, sValueList)
            Else
                If UCase(sWhere).Contains("WHERE") = False And sWhere <> "" Then
                    sSelectWhere = " Where " + sWhere
                Else
                    sSelectWhere = sWhere
                End If
            End If
            sString = "Select Top 1 " + sSelect + " from yw_sjzssp " + sSelectWhere
            Return sString
        Catch ex As Exception
            ' Any failure is rethrown as ApplicationException, keeping the original message and
            ' the original exception as InnerException.
            Throw New ApplicationException(ex.Message, ex)
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Same construction as GetOne, but without Top 1, so every matching row is selected.
    ''' </summary>
    Private Function GetMore(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim sString As String = Nothing
        Dim sSelectWhere As String = ""
        Try
            '生成SELECT 条件语句
            If sWhere Is Nothing Then
                sSelectWhere = SharedTools.GetSelectWhere(sFieldList, sValueList)
            Else
                If UCase(sWhere).Contains("WHERE") = False And sWhere <> "" Then
                    sSelectWhere = " Where " + sWhere
                Else
                    sSelectWhere = sWhere
                End If
            End If
            sString = "Select  " + sSelect + " from yw_sjzssp " + sSelectWhere
            Return sString
        Catch ex As Exception
            Throw New ApplicationException(ex.Message, ex)
        Finally
        End Try
    End Function
    ''' <summary>
    ''' 从一个数据行中转成本结构.
    ''' </summary>
    ''' <param name="dRow">数据行.</param>
    Public Function Convert(ByVal dRow As DataRow) As yw_sjzsspInfo
        ' Loads into this instance and returns Me rather than a new object. Each column name is
        ' lowercased before GetProperty, which matches case-sensitively against these
        ' all-lowercase property names. A matched column is read back through the InfoBase's
        ' fieldName, so that fieldName must also name a column in the row or the indexer throws.
        ' Value and oldvalue get the same cell, DBNull included, and isChanged is cleared
        ' afterwards so a fresh load does not look edited. Returns Nothing when no column matched;
        ' properties without a column keep their earlier values.
        Dim _InfoBase As InfoBase
        If dRow Is Nothing Then Return Nothing
        Dim pInfo As Reflection.PropertyInfo
        Dim dFind As Boolean = False
        Dim _col As DataColumn
        '' 循环使(注意使用大小写，避免多个DataGrid同时使用一个对象.)
        For Each _col In dRow.Table.Columns
            pInfo = Me.GetType().GetProperty(LCase(_col.ColumnName))
            If Not pInfo Is Nothing Then
                _InfoBase = CType(pInfo.GetValue(Me, Nothing), InfoBase)
                _InfoBase.value = dRow(_InfoBase.fieldName)
                _InfoBase.oldvalue = dRow(_InfoBase.fieldName)
                _InfoBase.isChanged = False
                _InfoBase.visible = True
                dFind = True
            End If
        Next
        If dFind Then Return Me
        Return Nothing
    End Function


    ''' <summary>
    ''' 将数据行中的值赋到这个结构中.
    ''' </summary>
    ''' <param name="Reader">数据库读取行.</param>
    Public Function Convert(ByVal Reader As ArrayList) As yw_sjzsspInfo
        ' Elements are read late-bound through .name and .value, so each element must expose both
        ' members or a MissingMemberException is thrown at run time. The value is taken straight
        ' from the element, not looked up by fieldName; the rest follows the DataRow overload.
        Dim _InfoBase As InfoBase
        If Reader Is Nothing Then Return Nothing
        Dim pInfo As Reflection.PropertyInfo
        Dim dFind As Boolean = False
        For i As Integer = 0 To Reader.Count - 1
            pInfo = Me.GetType().GetProperty(LCase(Reader(i).name))
            If Not pInfo Is Nothing Then
                _InfoBase = CType(pInfo.GetValue(Me, Nothing), InfoBase)
                _InfoBase.value = Reader(i).value
                _InfoBase.oldvalue = Reader(i).value
                _InfoBase.isChanged = False
                _InfoBase.visible = True
                dFind = True
            End If
        Next
        If dFind Then Return Me
        Return Nothing
    End Function


    ''' <summary>
    ''' Writes from the passed instance, not from Me, into the existing row. Columns with no
    ''' matching lowercase property are left untouched, and each value passes through
    ''' SharedTools.ReturnValue before it is stored.
    ''' </summary>
    Public Sub Convert(ByVal _yw_sjzsspInfo As yw_sjzsspInfo, ByRef dRow As DataRow)
        Dim _InfoBase As InfoBase
        If dRow Is Nothing Then Exit Sub
        Dim pInfo As Reflection.PropertyInfo
        Dim dFind As Boolean = False
        Dim _col As DataColumn
        '' 循环使(注意使用大小写，避免多个DataGrid同时使用一个对象.)
        For Each _col In dRow.Table.Columns
            pInfo = _yw_sjzsspInfo.GetType().GetProperty(LCase(_col.ColumnName))
            If Not pInfo Is Nothing Then
                _InfoBase = CType(pInfo.GetValue(_yw_sjzsspInfo, Nothing), InfoBase)
                dRow(_InfoBase.fieldName) = SharedTools.ReturnValue(_InfoBase.value)
            End If
        Next
    End Sub

    ''' <summary>
    ''' 根据列名设置值.
    ''' </summary>
    ''' <param name="sName">列名.</param>
    ''' <param name="value">當前值.</param>
    Public Sub SetValue(ByVal sName As String, ByVal value As Object)
        ' Only value is set, so oldvalue keeps the earlier value for later comparison. The first
        ' case-insensitive match ends the loop, and an unknown name does nothing.
        Dim _InfoBase As InfoBase
        Dim pInfo As Reflection.PropertyInfo
        ' 循环使(注意使用大小写，避免多个DataGrid同时使用一个对象.)
        For Each pInfo In Me.GetType().GetProperties
            If UCase(pInfo.Name) = UCase(sName) Then
                _InfoBase = CType(pInfo.GetValue(Me, Nothing), InfoBase)
                _InfoBase.value = value
                Exit For
            End If
        Next

    End Sub
    ''' <summary>
    ''' 设置不保留上一次值.
    ''' </summary>
    Public Sub AcceptChanges()
        ' Copies value into oldvalue on every property, so getOldValue and getValue agree
        ' afterwards; isChanged is not touched here. A property that is not an InfoBase, or that
        ' holds Nothing, would make this throw.
        Dim _InfoBase As InfoBase
        Dim pInfo As Reflection.PropertyInfo
        '' 循环使(注意使用大小写，避免多个DataGrid同时使用一个对象.)
        For Each pInfo In Me.GetType().GetProperties
            _InfoBase = CType(pInfo.GetValue(Me, Nothing), InfoBase)
            _InfoBase.oldvalue = _InfoBase.value
        Next
    End Sub
#End Region

#Region " 其它用的函数 "
    ''' <summary>
    ''' Gives SharedTools.MakeOnlyidString this instance and the key list "id,cid,indexid";
    ''' CheckString places the result after " Where ".
    ''' </summary>
    Public Function GetOnlyidAnd() As String
        Return SharedTools.MakeOnlyidString(Me, GetOnlyId)
    End Function

    ''' <summary>
    ''' True only for a non-null table with at least one row; the row contents are not examined, so
    ''' this suits the result of CheckString's query.
    ''' </summary>
    Public Function iFExistInTab(ByVal oTab As DataTable) As Boolean
        Dim iFExist As Boolean = False
        If oTab Is Nothing Then Return iFExist
        If oTab.Rows.Count <= 0 Then Return iFExist
        Return True
    End Function
    ''' <summary>
    ''' 检查自己的值是否存在于表中的SQL语句..
    ''' </summary>
    Public Function CheckString() As String
        ' TableName() already has surrounding spaces, so the extra spaces in the joined text do
        ' not change the SQL.
        Return "Select Top 1 'Y' from  " + TableName() + " Where " + GetOnlyidAnd()
    End Function
    ''' <summary>
    ''' 检查自己存在时的执行语句.
    ''' </summary>
    Public Function CheckHaveRun() As String
        ' Update text keyed on the GetOnlyId columns, with nothing excluded and both refresh
        ' defaults on.
        Return UpdateString(GetOnlyId(), "")
    End Function
    ''' <summary>
    ''' 检查自己不存在时的执行语句.
    ''' </summary>
    Public Function CheckNoHaveRun() As String
        ' With two string arguments this resolves to the first InsertString overload, so
        ' "id,cid,indexid" becomes sOnlyidList and "" becomes sNoInsert.
        Return InsertString(GetOnlyId, "")
    End Function

    ''' <summary>
    ''' 相同的表可以从一个内存表COPY到另一个内存表.
    ''' </summary>
    ''' <param name="oInfo">原内存表.</param>
    Public Sub CopyValuesToMe(ByVal oInfo As Object)
        ' Accepts any object and reads only its InfoBase properties, skipping the rest through
        ' TryCast. Matching uses the source InfoBase's name, not its property name, compared
        ' case-insensitively in SetValue; names with no counterpart here are ignored. Only value
        ' is copied, so oldvalue is left as it was.
        Dim _InfoBase As InfoBase
        Dim pInfo As Reflection.PropertyInfo
        If oInfo Is Nothing Then Exit Sub
        '' 循环使(注意使用大小写，避免多个DataGrid同时使用一个对象.)
        For Each pInfo In oInfo.GetType().GetProperties
            _InfoBase = TryCast(pInfo.GetValue(oInfo, Nothing), InfoBase)
            If Not _InfoBase Is Nothing Then SetValue(_InfoBase.name, _InfoBase.value)
        Next
    End Sub

#End Region

#Region "表名 字段名 字段含义 主键 索引 主键字段 唯一索引字段 索引字段"
    Public Function TableName() As String
        ' The padding spaces let callers put the name directly between SQL keywords.
        Return " yw_sjzssp "
    End Function
    ''' <summary>
    ''' 唯一性ID
    ''' </summary>
    Public Function GetOnlyId() As String
        ' SetOnlyId splits this text on commas without trimming, so the order sets the order in
        ' which values are joined into onlyid, and a space after a comma would stop that name from
        ' matching any property.
        Return "id,cid,indexid"
    End Function
#End Region

End Class
