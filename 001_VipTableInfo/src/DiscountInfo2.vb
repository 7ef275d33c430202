' Represents one row of the yw_xjzk table as a set of InfoBase fields, each holding a current
' value, an old value, a changed flag, a visible flag, a field name and a descriptor. Every public
' property returns one InfoBase. The generic members (getValueS, SetValue, AcceptChanges, Convert,
' CopyValuesToMe) reach fields by reflecting over those properties by name instead of naming each
' field. Both constructors create all eleven fields and then call AddEvent, which forwards each
' field's ValueChanging and ValueChanged through the class's own events. Insert and update
' builders first stamp chgdate and chgtime and rebuild onlyid from the key fields id, cid and
' indexid, then hand the object to SharedTools, while select and delete text is assembled here
' around caller-supplied conditions.
Imports System
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Runtime.Serialization

''' <summary>
''' Marked serializable so clone can copy it through BinaryFormatter; the two events are excluded so
''' their subscribers are not carried into the copy.
''' </summary>
<Serializable()> _
Public Class DiscountInfo2
    <NonSerialized()> _
    Public Event ValueChanging(ByVal FieldName As String, ByVal value As Object)
    <NonSerialized()> _
    Public Event ValueChanged(ByVal FieldName As String, ByVal value As Object)

    ''' <summary>
    ''' Selects which facet of an InfoBase getValueS returns; a value outside 0 to 6 matches no case
    ''' and getValueS then returns Nothing.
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

    ''' <summary>
    ''' Walks every public property and, for each that currently holds an InfoBase, subscribes
    ''' VChanging and VChanged to its events. It reads through the getters, so it must run after the
    ''' backing fields are assigned; a property still Nothing fails TryCast and gets no handler.
    ''' Replacing a field later through its setter does not subscribe the new InfoBase, and running
    ''' AddEvent twice would attach each handler twice.
    ''' </summary>
    Private Sub AddEvent()
        Dim _InfoBase As InfoBase = Nothing
        Dim PropertyOne As System.Reflection.PropertyInfo
        Dim nSetAll As Integer
        Dim Properties() As System.Reflection.PropertyInfo = Me.GetType().GetProperties()
        For nSetAll = 0 To Properties.Length - 1
            PropertyOne = Properties(nSetAll)
            _InfoBase = TryCast(PropertyOne.GetValue(Me, Nothing), InfoBase)
            If _InfoBase IsNot Nothing Then
                AddHandler _InfoBase.ValueChanging, AddressOf VChanging
                AddHandler _InfoBase.ValueChanged, AddressOf VChanged
            End If
        Next
    End Sub
    ''' <summary>
    ''' Re-raises a field's event unchanged so listeners can subscribe once on this object instead
    ''' of on each InfoBase.
    ''' </summary>
    Private Sub VChanging(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanging(FieldName, value)
    End Sub
    Private Sub VChanged(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanged(FieldName, value)
    End Sub
    ''' <summary>
    ''' 自身的ID
    ''' </summary>
    Public Property id() As InfoBase
        Get
            Return _id
        End Get
        Set(ByVal value As InfoBase)
            _id = value
        End Set
    End Property
    Private _id As InfoBase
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
    Private _pid As InfoBase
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
    Private _cid As InfoBase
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
    Private _indexid As InfoBase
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
    Private _state As InfoBase
    ''' <summary>
    ''' 折扣率
    ''' </summary>
    Public Property discount() As InfoBase
        Get
            Return _discount
        End Get
        Set(ByVal value As InfoBase)
            _discount = value
        End Set
    End Property
    Private _discount As InfoBase
    ''' <summary>
    ''' 是否多重折扣
    ''' </summary>
    Public Property ifrzk() As InfoBase
        Get
            Return _ifrzk
        End Get
        Set(ByVal value As InfoBase)
            _ifrzk = value
        End Set
    End Property
    Private _ifrzk As InfoBase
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
    ''' Holds the concatenated key values; SetOnlyId overwrites it, so anything set here directly is
    ''' replaced whenever an insert or update string is built with dAutoOnlyid True.
    ''' </summary>
    Private _onlyid As InfoBase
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
    Private _chgdate As InfoBase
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
    Private _chgtime As InfoBase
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
    Private _chgmode As InfoBase
    ''' <summary>
    ''' Stamps chgdate and chgtime from a single DateTime.Now read, so both come from the same
    ''' instant even across midnight, stored as text in yyyy-MM-dd and 24-hour HH:mm:ss form. Both
    ''' isChanged flags are cleared afterwards so the stamp itself does not show as a change.
    ''' </summary>
    Public Sub SetDateTime()
        Dim dNow As DateTime = DateTime.Now
        _chgdate.value = Format(dNow, "yyyy-MM-dd")
        _chgtime.value = Format(dNow, "HH:mm:ss")
        _chgdate.isChanged = False
        _chgtime.isChanged = False

    End Sub
    ''' <summary>
    ''' Rebuilds onlyid by concatenating, with no separator, the text of each key field named by
    ''' GetOnlyId in that order. For example id "A1", cid "C2" and indexid 3 give "A1C23". A listed
    ''' name that matches no property makes getValue return Nothing, and ToString then throws.
    ''' </summary>
    Public Sub SetOnlyId()
        Dim OnlyidList As String = Me.GetOnlyId()
        Dim AOnlyid() As String = OnlyidList.Split(","c)
        Dim FName As String
        ' Cleared first so the += loop starts from empty rather than appending to the previous
        ' key.
        Me._onlyid.value = ""
        For Each FName In AOnlyid
            Me._onlyid.value += Me.getValue(FName).ToString
        Next


    End Sub
    ''' <summary>
    ''' Creates all eleven fields with their defaults (empty text, 0 for indexid and discount, fixed
    ''' placeholders for chgdate and chgtime, N for chgmode) before AddEvent, which needs them in
    ''' place.
    ''' </summary>
    Public Sub New()
        _id = New InfoBase("id", "id", "", "自身的ID")
        _pid = New InfoBase("pid", "pid", "", "父级ID")
        _cid = New InfoBase("cid", "cid", "", "子级ID")
        _indexid = New InfoBase("indexid", "indexid", 0, "顺序ID")
        _state = New InfoBase("state", "state", "", "本业务状态[Y/N]")
        _discount = New InfoBase("discount", "discount", 0, "折扣率")
        _ifrzk = New InfoBase("ifrzk", "ifrzk", "", "是否多重折扣")
        _onlyid = New InfoBase("onlyid", "onlyid", "", "唯一值")
        _chgdate = New InfoBase("chgdate", "chgdate", "2000-01-01", "更新日期")
        _chgtime = New InfoBase("chgtime", "chgtime", "00:00:00", "更新时间")
        _chgmode = New InfoBase("chgmode", "chgmode", "N", "更新模式(N=New,C=Chg)")
        AddEvent()
    End Sub
    ''' <summary>
    ''' Same fields as the parameterless constructor; with dDate True the date and time are stamped
    ''' before AddEvent runs, so no events raised by that stamp are forwarded.
    ''' </summary>
    Public Sub New(ByVal dDate As Boolean)
        _id = New InfoBase("id", "id", "", "自身的ID")
        _pid = New InfoBase("pid", "pid", "", "父级ID")
        _cid = New InfoBase("cid", "cid", "", "子级ID")
        _indexid = New InfoBase("indexid", "indexid", 0, "顺序ID")
        _state = New InfoBase("state", "state", "", "本业务状态[Y/N]")
        _discount = New InfoBase("discount", "discount", 0, "折扣率")
        _ifrzk = New InfoBase("ifrzk", "ifrzk", "", "是否多重折扣")
        _onlyid = New InfoBase("onlyid", "onlyid", "", "唯一值")
        _chgdate = New InfoBase("chgdate", "chgdate", "2000-01-01", "更新日期")
        _chgtime = New InfoBase("chgtime", "chgtime", "00:00:00", "更新时间")
        _chgmode = New InfoBase("chgmode", "chgmode", "N", "更新模式(N=New,C=Chg)")
        If dDate Then
            SetDateTime()
        End If
        AddEvent()
    End Sub
    ''' <summary>
    ''' The name is padded with a space on each side so it can be concatenated directly, as
    ''' CheckString does; the other SQL builders here write the name inline instead.
    ''' </summary>
    Public Function TableName() As String
        Return " yw_xjzk "
    End Function
    ''' <summary>
    ''' clone one object
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function clone() As DiscountInfo2
        ' Deep-copies through an in-memory BinaryFormatter round trip with a Clone streaming
        ' context, so each InfoBase is duplicated rather than shared; this needs InfoBase to be
        ' serializable too.
        Dim ms As New MemoryStream
        Dim d As New StreamingContext(StreamingContextStates.Clone)
        Dim bf As New BinaryFormatter(Nothing, d)
        bf.Serialize(ms, Me)
        ' Rewinds because Serialize leaves the position at the end and Deserialize reads from the
        ' current position.
        ms.Seek(0, SeekOrigin.Begin)
        clone = CType(bf.Deserialize(ms), DiscountInfo2)
        ms.Close()
    End Function
#Region " Set or get the value "
    ''' <summary>
    ''' get the value
    ''' </summary>
    ''' <param name="sName">PropertyName</param>
    ''' <returns>value</returns>
    Public Function getValue(ByVal sName As String) As Object
        ' Each get* wrapper fixes one ValueOne facet and passes the name on to getValueS.
        Return getValueS(sName, DiscountInfo2.ValueOne.Value)
    End Function
    Public Function getOldValue(ByVal sName As String) As Object
        Return getValueS(sName, DiscountInfo2.ValueOne.OldValue)
    End Function
    Public Function getValueDescriptor(ByVal sName As String) As Object
        Return getValueS(sName, DiscountInfo2.ValueOne.Descriptor)
    End Function
    Public Function getValueVisible(ByVal sName As String) As Object
        Return getValueS(sName, DiscountInfo2.ValueOne.Visible)
    End Function
    Public Function getValueFieldName(ByVal sName As String) As Object
        Return getValueS(sName, DiscountInfo2.ValueOne.FieldName)
    End Function
    Public Function getValueIsChanged(ByVal sName As String) As Object
        Return getValueS(sName, DiscountInfo2.ValueOne.IsChanged)
    End Function
    Public Function getValueType(ByVal sName As String) As Object
        Return getValueS(sName, DiscountInfo2.ValueOne.ValueType)
    End Function
    ''' <summary>
    ''' get the value
    ''' </summary>
    ''' <param name="sName">PropertyName</param>
    ''' <returns>value</returns>
    Public Function getValueS(ByVal sName As String, ByVal GetValueOne As ValueOne) As Object
        ' Matches sName against property names case-insensitively with a linear scan, so "ID" and
        ' "id" both find id, then returns the requested facet of that InfoBase. An unknown name
        ' returns Nothing rather than throwing.
        Dim Properties() As System.Reflection.PropertyInfo = Me.GetType().GetProperties()
        Dim nSetAll As Integer
        For nSetAll = 0 To Properties.Length - 1
            Dim PropertyOne As System.Reflection.PropertyInfo = Properties(nSetAll)
            If UCase((PropertyOne.Name)) = UCase(sName) Then
                ' Assigned without a type check, so this relies on every public property returning
                ' an InfoBase.
                Dim _InfoBase As InfoBase = PropertyOne.GetValue(Me, Nothing)
                Select Case GetValueOne
                    Case DiscountInfo2.ValueOne.Value
                        Return _InfoBase.value
                    Case DiscountInfo2.ValueOne.OldValue
                        Return _InfoBase.oldvalue
                    Case DiscountInfo2.ValueOne.ValueType
                        Return _InfoBase.valueType
                    Case DiscountInfo2.ValueOne.Descriptor
                        Return _InfoBase.Descriptor
                    Case DiscountInfo2.ValueOne.FieldName
                        Return _InfoBase.fieldName
                    Case DiscountInfo2.ValueOne.Visible
                        Return _InfoBase.visible
                    Case DiscountInfo2.ValueOne.IsChanged
                        Return _InfoBase.isChanged
                End Select
            End If
        Next
        Return Nothing
    End Function
#End Region
#Region " Create SQL Sentence"
    ''' <summary>
    ''' 生成插入一条新记录的语句
    ''' </summary>
    ''' <param name="sOnlyidList">唯一字段列表</param>
    ''' <param name="sNoInsert">过滤的不更新的字段</param>
    ''' <returns></returns>
    Public Function InsertString(ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        ' Both flags default to True, so a plain call rewrites chgdate, chgtime and onlyid on this
        ' instance before SharedTools builds the statement; pass False to keep values already set.
        If dAutoChgDate Then
            SetDateTime()
        End If
        If dAutoOnlyid Then
            SetOnlyId()
        End If
        Return SharedTools.MakeDbInsert(Me, Nothing, sOnlyidList, sNoInsert)
    End Function
    ''' <summary>
    ''' 生成插入一条新记录的语句
    ''' </summary>
    ''' <param name="sOnlyId">主自动增加编号ID</param>
    ''' <param name="sOnlyidList">唯一字段列表</param>
    ''' <param name="sNoInsert">过滤的不更新的字段</param>
    ''' <returns></returns>
    Public Function InsertString(ByVal sOnlyId As String, ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then
            SetDateTime()
        End If
        If dAutoOnlyid Then
            SetOnlyId()
        End If
        ' Same as the other overload except that sOnlyId is forwarded to MakeDbInsert instead of
        ' Nothing.
        Return SharedTools.MakeDbInsert(Me, sOnlyId, sOnlyidList, sNoInsert)
    End Function
    ''' <summary>
    '''  生成修改一条记录语句
    ''' </summary>
    ''' <param name="sUpdateString">修改的语句值</param>
    ''' <param name="sWhereFieldList">作为修改的字段条件列表</param>
    ''' <param name="sNoUpDate">不要修改的字段列表</param>
    ''' <param name="sWhere">过滤的Where条件</param>
    ''' <returns></returns>
    ''' <remarks>update  yw_xjzk set  id='7645}', pid='7645}', cid='7645}', indexid='7645}', state='7645}', discount='7645}', ifrzk='7645}', onlyid='7645}', chgdate='7645}', chgtime='7645}', chgmode='7645}'  where  id='7645}' and  pid='7645}' and  cid='7645}' and  indexid='7645}' and  state='7645}' and  discount='7645}' and  ifrzk='7645}' and  onlyid='7645}' and  chgdate='7645}' and  chgtime='7645}' and  chgmode='7645}' </remarks>
    Public Function UpdateString(ByVal sUpdateString As String, ByVal sWhereFieldList As String, ByVal sNoUpDate As String, ByVal sWhere As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        ' Same stamping and onlyid rebuild as InsertString, so the object handed to MakeDbUpdate
        ' already holds the new chgdate, chgtime and onlyid.
        If dAutoChgDate Then
            SetDateTime()
        End If
        If dAutoOnlyid Then
            SetOnlyId()
        End If
        Return SharedTools.MakeDbUpdate(Me, sUpdateString, sWhereFieldList, sNoUpDate, sWhere)
    End Function
    ''' <summary>
    '''  生成修改一条记录语句
    ''' </summary>
    ''' <param name="sWhereFieldList">作为修改的字段条件列表</param>
    ''' <param name="sNoUpDate">不要修改的字段列表</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function UpdateString(ByVal sWhereFieldList As String, ByVal sNoUpDate As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then
            SetDateTime()
        End If
        If dAutoOnlyid Then
            SetOnlyId()
        End If
        ' Passes Nothing for both the update text and the extra where condition, leaving
        ' MakeDbUpdate to work from sWhereFieldList and sNoUpDate alone.
        Return SharedTools.MakeDbUpdate(Me, Nothing, sWhereFieldList, sNoUpDate, Nothing)
    End Function
    ''' <summary>
    ''' 生成删除的语句
    ''' </summary>
    ''' <param name="sWhere"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DeleteString(ByVal sWhere) As String
        Dim sAddWhere As String
        ' sWhere is used as is when it is empty or already contains WHERE anywhere, in any case;
        ' otherwise " Where " is put in front. For example "id='1'" gives "Delete from yw_xjzk
        ' Where id='1'". An empty sWhere leaves the statement with no condition, so it removes
        ' every row.
        If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
            sAddWhere = " Where " & sWhere
        Else
            sAddWhere = sWhere
        End If
        Return "Delete from yw_xjzk " & sAddWhere
    End Function
    ''' <summary>
    ''' 获取第一个返回数据表的Select语句
    ''' </summary>
    ''' <param name="sSelect">Select的字段值</param>
    ''' <param name="sWhere">Where语句</param>
    ''' <returns></returns>
    Public Function GetOneString(ByVal sSelect As String, ByVal sWhere As String) As String
        Return GetOne(sSelect, sWhere, Nothing, Nothing)
    End Function
    ''' <summary>
    ''' 获取第一个返回数据表的Select语句
    ''' </summary>
    ''' <param name="sSelect">Select的字段值</param>
    ''' <param name="sFieldList"> as a condition</param>
    ''' <param name="sValueList"> values for this </param>
    ''' <returns></returns>
    Public Function GetOneString(ByVal sSelect As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        ' Passing Nothing as sWhere is what makes GetOne build the condition from the field and
        ' value lists.
        Return GetOne(sSelect, Nothing, sFieldList, sValueList)
    End Function
    ''' <summary>
    ''' 获取不是第一个返回数据表的Select语句
    ''' </summary>
    ''' <param name="sSelect">Select的字段值</param>
    ''' <param name="sWhere">Where语句</param>
    ''' <returns></returns>
    Public Function GetMoreString(ByVal sSelect As String, ByVal sWhere As String) As String
        Return GetMore(sSelect, sWhere, Nothing, Nothing)
    End Function
    ''' <summary>
    ''' 获取不是第一个返回数据表的Select语句
    ''' </summary>
    ''' <param name="sSelect"></param>
    ''' <param name="sFieldList"> as a condition</param>
    ''' <param name="sValueList"> values for this </param>
    ''' <returns></returns>
    Public Function GetMoreString(ByVal sSelect As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Return GetMore(sSelect, Nothing, sFieldList, sValueList)
    End Function
    ''' <summary>
    ''' 获取第一个返回数据表的Select语句
    ''' </summary>
    ''' <param name="sSelect"></param>
    ''' <param name="sWhere">Where语句</param>
    ''' <param name="sFieldList"></param>
    ''' <param name="sValueList"></param>
    ''' <returns></returns>
    Private Function GetOne(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim sAddWhere As String = ""
        Try
            ' Only a Nothing sWhere triggers SharedTools.GetSelectWhere; an empty string takes the
            ' other branch and yields no condition at all.
            If sWhere Is Nothing Then
                sAddWhere = SharedTools.GetSelectWhere(sFieldList, sValueList)
            Else
                If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
                    sAddWhere = " Where " & sWhere
                Else
                    sAddWhere = sWhere
                End If
            End If
            ' Top 1 limits the result to one row, the only difference from the text GetMore
            ' builds.
            Return "Select Top 1 " & sSelect & " from yw_xjzk " & sAddWhere
        Catch ex As Exception
            ' Any failure is rethrown as ApplicationException with the same message, keeping the
            ' original as the inner exception.
            Throw New ApplicationException(ex.Message, ex)
        Finally
        End Try
    End Function
    ''' <summary>
    ''' 获取不是第一个返回数据表的Select语句
    ''' </summary>
    ''' <param name="sSelect"></param>
    ''' <param name="sWhere">Where语句</param>
    ''' <returns></returns>
    Private Function GetMore(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim sAddWhere As String = ""
        Try
            If sWhere Is Nothing Then
                sAddWhere = SharedTools.GetSelectWhere(sFieldList, sValueList)
            Else
                If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
                    sAddWhere = " Where " & sWhere
                Else
                    sAddWhere = sWhere
                End If
            End If
            ' Same as GetOne but without Top 1, so every matching row is selected.
            Return "Select  " & sSelect & " from yw_xjzk " & sAddWhere
        Catch ex As Exception
            Throw New ApplicationException(ex.Message, ex)
        Finally
        End Try
    End Function
#End Region
#Region " Convert one DataRow to Obj"
    ''' <summary>
    ''' Convert one DataRow to Obj
    ''' </summary>
    ''' <param name="dRow">DataRow</param>
    ''' <returns>Obj</returns>
    Public Function Convert(ByVal dRow As System.Data.DataRow) As DiscountInfo2
        ' Fills this instance, not a new one: each column whose lowercased name equals a property
        ' name sets that field's value and oldvalue alike, clears isChanged and sets visible.
        ' Other columns are skipped and fields with no column keep their previous values; columns
        ' ID and DISCOUNT change only id and discount. Returns Me if at least one column matched,
        ' otherwise Nothing.
        Dim ADC As System.Data.DataColumn
        Dim dHas As Boolean
        If dRow Is Nothing Then Return Nothing
        dHas = False
        For Each ADC In dRow.Table.Columns
            Dim PropertyOne As System.Reflection.PropertyInfo = Me.GetType().GetProperty(LCase(ADC.ColumnName))
            If PropertyOne IsNot Nothing Then
                Dim _InfoBase As InfoBase = PropertyOne.GetValue(Me, Nothing)
                ' The cell is read by the InfoBase's fieldName, not by ADC.ColumnName, so the two
                ' must name the same column.
                _InfoBase.value = dRow.Item(_InfoBase.fieldName)
                _InfoBase.oldvalue = dRow.Item(_InfoBase.fieldName)
                _InfoBase.isChanged = False
                _InfoBase.visible = True

                dHas = True
            End If
        Next
        If dHas Then
            Return Me
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' convert ArrayList to Me (Info)
    ''' </summary>
    ''' <param name="Reader"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Convert(ByVal Reader As System.Collections.ArrayList) As DiscountInfo2
        ' Same as the DataRow overload, but each element is read late-bound through its name and
        ' value members, so any element type having those members is accepted and one lacking them
        ' fails at run time.
        Dim i As Integer
        Dim dHas As Boolean
        If Reader Is Nothing Then Return Nothing
        dHas = False
        For i = 0 To Reader.Count - 1
            Dim PropertyOne As System.Reflection.PropertyInfo = Me.GetType().GetProperty(LCase(Reader(i).name))
            If PropertyOne IsNot Nothing Then
                Dim _InfoBase As InfoBase = PropertyOne.GetValue(Me, Nothing)
                _InfoBase.value = Reader(i).value
                _InfoBase.oldvalue = Reader(i).value
                _InfoBase.isChanged = False
                _InfoBase.visible = True
                dHas = True
            End If
        Next
        If dHas Then
            Return Me
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Convert one object to DataRow
    ''' </summary>
    ''' <param name="_yw_xjzkInfo">Info</param>
    ''' <param name="dRow">DataRow</param>
    Public Sub Convert(ByVal _yw_xjzkInfo As DiscountInfo2, ByRef dRow As System.Data.DataRow)
        ' Works in the other direction: for each column matching a property of _yw_xjzkInfo, that
        ' field's value passed through SharedTools.ReturnValue is stored in the row. Fields come
        ' from the argument, not from Me, and unmatched columns are left untouched.
        Dim ADC As System.Data.DataColumn
        Dim dHas As Boolean
        If dRow Is Nothing Then Exit Sub
        dHas = False
        For Each ADC In dRow.Table.Columns
            Dim PropertyOne As System.Reflection.PropertyInfo = _yw_xjzkInfo.GetType().GetProperty(LCase(ADC.ColumnName))
            If PropertyOne IsNot Nothing Then
                Dim _InfoBase As InfoBase = PropertyOne.GetValue(_yw_xjzkInfo, Nothing)
                dRow.Item(_InfoBase.fieldName) = SharedTools.ReturnValue(_InfoBase.value)
            End If
        Next
    End Sub
#End Region
#Region " =================set value ================"
    ''' <summary>
    ''' set the value
    ''' </summary>
    ''' <param name="sName">PropertyName</param>
    ''' <param name="value">PropertyValue</param>
    Public Sub SetValue(ByVal sName As String, ByVal value As Object)
        ' Sets only value on the first property whose name matches case-insensitively; oldvalue,
        ' isChanged and visible are left alone, and an unknown name is ignored without error.
        Dim Properties() As System.Reflection.PropertyInfo = Me.GetType().GetProperties()
        Dim nSetAll As Integer
        For nSetAll = 0 To Properties.Length - 1
            Dim PropertyOne As System.Reflection.PropertyInfo = Properties(nSetAll)
            If UCase((PropertyOne.Name)) = UCase(sName) Then
                Dim _InfoBase As InfoBase = PropertyOne.GetValue(Me, Nothing)
                _InfoBase.value = value
                Exit Sub
            End If
        Next
    End Sub
#End Region
    ''' <summary>
    ''' 接受已经移交原来的值
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub AcceptChanges()
        ' Copies value into oldvalue for every field, making the current values the new baseline;
        ' isChanged is not reset here. Unlike AddEvent it does not use TryCast, so each public
        ' property must return an InfoBase.
        Dim Properties() As System.Reflection.PropertyInfo = Me.GetType().GetProperties()
        Dim nSetAll As Integer
        For nSetAll = 0 To Properties.Length - 1
            Dim PropertyOne As System.Reflection.PropertyInfo = Properties(nSetAll)
            Dim _InfoBase As InfoBase = PropertyOne.GetValue(Me, Nothing)
            _InfoBase.oldvalue = _InfoBase.value
        Next
    End Sub
    Public Function GetOnlyidAnd() As String
        ' Passes the key list from GetOnlyId to SharedTools.MakeOnlyidString to build the
        ' condition text that CheckString places after Where.
        Return SharedTools.MakeOnlyidString(Me, Me.GetOnlyId)
    End Function
    Public Function iFExistInTab(ByVal oTab As DataTable) As Boolean
        ' Returns True only when oTab is not Nothing and has at least one row; the rows are never
        ' compared with this object's values.
        iFExistInTab = False
        If oTab Is Nothing Then Return iFExistInTab
        If oTab.Rows.Count <= 0 Then Return iFExistInTab

        Return True
    End Function
    Public Function CheckString() As String
        ' Selects the constant 'Y', so any returned row just signals that a record matching
        ' GetOnlyidAnd exists; TableName's padding supplies the spaces around the table name.
        Return "Select Top 1 'Y' from  " & TableName() & " Where " & Me.GetOnlyidAnd
    End Function
    ''' <summary>
    ''' 按照提交记录，检验不相同记录的情况
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CheckHaveRun() As String
        ' The key fields become the where field list and no field is excluded; both flags True
        ' restamp the date and time and rebuild onlyid first.
        Return UpdateString(Me.GetOnlyId, "", True, True)
    End Function
    ''' <summary>
    ''' 按照提交记录，检验不存在记录的情况
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CheckNoHaveRun() As String
        ' Arguments of types String, String, Boolean, Boolean bind to the first InsertString
        ' overload, so the key list becomes sOnlyidList and MakeDbInsert receives Nothing for
        ' sOnlyId.
        Return InsertString(GetOnlyId, "", True, True)
    End Function
    ''' <summary>
    ''' 将oInfo的字段值复制到自己
    ''' </summary>
    ''' <param name="oInfo"></param>
    Public Sub CopyValuesToMe(ByVal oInfo)
        ' oInfo is untyped, so any object works: each of its public properties holding an InfoBase
        ' is copied by that InfoBase's name into the matching property here through SetValue. Only
        ' value is copied, names with no match are skipped, and a Nothing oInfo does nothing.
        Dim Properties() As System.Reflection.PropertyInfo
        Dim nSetAll As Integer
        If oInfo Is Nothing Then
            Exit Sub
        End If

        Properties = oInfo.GetType().GetProperties()
        For nSetAll = 0 To Properties.Length - 1
            Dim PropertyOne As System.Reflection.PropertyInfo = Properties(nSetAll)
            Dim _InfoBase As InfoBase = TryCast(PropertyOne.GetValue(oInfo, Nothing), InfoBase)
            If _InfoBase IsNot Nothing Then
                SetValue(_InfoBase.name, _InfoBase.value)
            End If
        Next
    End Sub
    Public Function GetOnlyId() As String
        ' These are the key fields, in the order SetOnlyId concatenates them; GetOnlyidAnd,
        ' CheckHaveRun and CheckNoHaveRun use the same list, so changing it changes all of them.
        Return "id,cid,indexid"
    End Function
End Class
