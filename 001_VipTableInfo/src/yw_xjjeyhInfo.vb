''' <summary>
''' Keeps one row of the yw_xjjeyh table, with every column held as an InfoBase. Serializable is
''' required because clone copies the object through BinaryFormatter, so every field must also be
''' serializable.
''' </summary>
<Serializable()>
Public Class yw_xjjeyhInfo
	''' <summary>
	''' 值 已改变 事件
	''' </summary>
	<NonSerialized()>
	Public Event ValueChanging(ByVal FieldName As String, ByVal value As Object)
	''' <summary>
	''' 值 继续改变 事件
	''' </summary>
	<NonSerialized()>
	Public Event ValueChanged(ByVal FieldName As String, ByVal value As Object)

	''' <summary>
	''' Forwards the events of every InfoBase reachable through a public property. Handlers attach
	''' only to the instances present when this runs, so an InfoBase assigned later through a
	''' property setter is not forwarded.
	''' </summary>
	Private Sub AddEvent()
		Dim _InfoBase As InfoBase = Nothing
		Dim P As System.Reflection.PropertyInfo
		For Each P In Me.GetType.GetProperties
			_InfoBase = TryCast(P.GetValue(Me, Nothing), InfoBase)
			If _InfoBase IsNot Nothing Then
				AddHandler _InfoBase.ValueChanging, AddressOf VChanging
				AddHandler _InfoBase.ValueChanged, AddressOf VChanged
			End If
		Next
	End Sub
	''' <summary>
	''' 值 已改变 事件
	''' </summary>
	Private Sub VChanging(ByVal FieldName As String, ByVal value As Object)
		RaiseEvent ValueChanging(FieldName, value)
	End Sub
	''' <summary>
	''' 值 继续改变 事件
	''' </summary>
	Private Sub VChanged(ByVal FieldName As String, ByVal value As Object)
		RaiseEvent ValueChanged(FieldName, value)
	End Sub
	''' <summary>
	''' 自身的ID
	''' </summary>
	Private _id As InfoBase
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
	''' <summary>
	''' 父级ID
	''' </summary>
	Private _pid As InfoBase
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
	Private _cid As InfoBase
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
	Private _indexid As InfoBase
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
	Private _state As InfoBase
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
	''' 优惠条件金额
	''' </summary>
	Private _yhtj As InfoBase
	''' <summary>
	''' 优惠条件金额
	''' </summary>
	Public Property yhtj() As InfoBase
		Get
			Return _yhtj
		End Get
		Set(ByVal value As InfoBase)
			_yhtj = value
		End Set
	End Property
	''' <summary>
	''' 优惠金额(正为加负为减)
	''' </summary>
	Private _yhje As InfoBase
	''' <summary>
	''' 优惠金额(正为加负为减)
	''' </summary>
	Public Property yhje() As InfoBase
		Get
			Return _yhje
		End Get
		Set(ByVal value As InfoBase)
			_yhje = value
		End Set
	End Property
	''' <summary>
	''' 是否多重优惠(成倍优惠)
	''' </summary>
	Private _iftimes As InfoBase
	''' <summary>
	''' 是否多重优惠(成倍优惠)
	''' </summary>
	Public Property iftimes() As InfoBase
		Get
			Return _iftimes
		End Get
		Set(ByVal value As InfoBase)
			_iftimes = value
		End Set
	End Property
	''' <summary>
	''' 唯一值
	''' </summary>
	Private _onlyid As InfoBase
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
	Private _chgdate As InfoBase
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
	Private _chgtime As InfoBase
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
	Private _chgmode As InfoBase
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
	''' 设置 更新日期,更新时间
	''' </summary>
	Public Sub SetDateTime()
		Dim dNow As DateTime = DateTime.Now
		_chgdate.value = Format(dNow, "yyyy-MM-dd")
		_chgtime.value = Format(dNow, "HH:mm:ss")
		' Clearing the flags after assigning leaves the automatic stamps marked as unchanged.
		_chgdate.isChanged = False
		_chgtime.isChanged = False
	End Sub
	''' <summary>
	''' 设置 唯一值
	''' </summary>
	Public Sub SetOnlyId()
		' The unique value is the current values of id, cid and indexid joined with no separator,
		' e.g. id "A1", cid "B", indexid 3 gives "A1B3". Every name in GetOnlyId must match a
		' property, because getValue returns Nothing for an unknown name and ToString on it would
		' throw.
		Dim aOnlyid() As String = GetOnlyId.Split(","c)
		Dim sField As String
		_onlyid.value = ""
		For Each sField In aOnlyid
			_onlyid.value += Me.getValue(sField).ToString
		Next
	End Sub
	''' <summary>
	''' 初始化 对象的 属性
	''' </summary>
	Public Sub New()
		_id = New InfoBase("id", "id", "", "自身的ID")
		_pid = New InfoBase("pid", "pid", "", "父级ID")
		_cid = New InfoBase("cid", "cid", "", "子级ID")
		_indexid = New InfoBase("indexid", "indexid", 0, "顺序ID")
		_state = New InfoBase("state", "state", "", "本业务状态[Y/N]")
		_yhtj = New InfoBase("yhtj", "yhtj", 0, "优惠条件金额")
		_yhje = New InfoBase("yhje", "yhje", 0, "优惠金额(正为加负为减)")
		_iftimes = New InfoBase("iftimes", "iftimes", "", "是否多重优惠(成倍优惠)")
		_onlyid = New InfoBase("onlyid", "onlyid", "", "唯一值")
		_chgdate = New InfoBase("chgdate", "chgdate", "2000-01-01", "更新日期")
		_chgtime = New InfoBase("chgtime", "chgtime", "00:00:00", "更新时间")
		_chgmode = New InfoBase("chgmode", "chgmode", "N", "更新模式(N=New,C=Chg)")
		' Must stay last, after every field is assigned, or the unassigned properties return
		' Nothing and get no handlers.
		AddEvent()
	End Sub

	''' <summary>
	''' 初始化 对象的 属性
	''' </summary>
	Public Sub New(ByVal dDate As Boolean)
		_id = New InfoBase("id", "id", "", "自身的ID")
		_pid = New InfoBase("pid", "pid", "", "父级ID")
		_cid = New InfoBase("cid", "cid", "", "子级ID")
		_indexid = New InfoBase("indexid", "indexid", 0, "顺序ID")
		_state = New InfoBase("state", "state", "", "本业务状态[Y/N]")
		_yhtj = New InfoBase("yhtj", "yhtj", 0, "优惠条件金额")
		_yhje = New InfoBase("yhje", "yhje", 0, "优惠金额(正为加负为减)")
		_iftimes = New InfoBase("iftimes", "iftimes", "", "是否多重优惠(成倍优惠)")
		_onlyid = New InfoBase("onlyid", "onlyid", "", "唯一值")
		_chgdate = New InfoBase("chgdate", "chgdate", "2000-01-01", "更新日期")
		_chgtime = New InfoBase("chgtime", "chgtime", "00:00:00", "更新时间")
		_chgmode = New InfoBase("chgmode", "chgmode", "N", "更新模式(N=New,C=Chg)")
		' The stamps are set before AddEvent, so setting them here raises no ValueChanging or
		' ValueChanged on this object.
		If dDate = True Then
			SetDateTime()
		End If
		AddEvent()
	End Sub
	''' <summary>
	''' 返回 当前对象的表名
	''' </summary>
	Public Function TableName() As String
		' The spaces on both sides let callers concatenate the name straight into SQL, as
		' CheckString does.
		Return " yw_xjjeyh "
	End Function
	''' <summary>
	''' 复制一个 自身对象,
	''' </summary>
	Public Function clone() As yw_xjjeyhInfo
		Dim mstream As New System.IO.MemoryStream()
		Dim tClone As yw_xjjeyhInfo
		Dim ss As New System.Runtime.Serialization.StreamingContext( _
						 System.Runtime.Serialization.StreamingContextStates.Clone)
		' The Clone streaming context is passed to the serialization callbacks. The copy is a full
		' deep copy made through a memory stream, not a shared reference.
		Dim formatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter(Nothing, ss)
		formatter.Serialize(mstream, Me)
		mstream.Seek(0, System.IO.SeekOrigin.Begin)
		tClone = CType(formatter.Deserialize(mstream), yw_xjjeyhInfo)
		mstream.Close()
		Return tClone
	End Function
	''' <summary>
	''' 获取 某属性的 当前值
	''' </summary>
	Public Function getValue(ByVal sName As String) As Object
		Return getValueS(sName, ValueOne.Value)
	End Function
	''' <summary>
	''' 获取 某属性的 原值
	''' </summary>
	Public Function getOldValue(ByVal sName As String) As Object
		Return getValueS(sName, ValueOne.OldValue)
	End Function
	''' <summary>
	''' 获取 某属性的 描述
	''' </summary>
	Public Function getValueDescriptor(ByVal sName As String) As Object
		Return getValueS(sName, ValueOne.Descriptor)
	End Function
	''' <summary>
	''' 获取 某属性的 可视性
	''' </summary>
	Public Function getValueVisible(ByVal sName As String) As Object
		Return getValueS(sName, ValueOne.Visible)
	End Function
	''' <summary>
	''' 获取 某属性的 字段名
	''' </summary>
	Public Function getValueFieldName(ByVal sName As String) As Object
		Return getValueS(sName, ValueOne.FieldName)
	End Function
	''' <summary>
	''' 获取 某属性的 是否已改变
	''' </summary>
	Public Function getValueIsChanged(ByVal sName As String) As Object
		Return getValueS(sName, ValueOne.IsChanged)
	End Function
	''' <summary>
	''' 获取 某属性的 类型
	''' </summary>
	Public Function getValueType(ByVal sName As String) As Object
		Return getValueS(sName, ValueOne.ValueType)
	End Function

	''' <summary>
	''' Property names are matched without regard to case, and the first match wins. An unknown name
	''' returns Nothing for every ValueOne kind.
	''' </summary>
	Public Function getValueS(ByVal sName As String, ByVal GetValueOne As ValueOne) As Object
		Dim PI As System.Reflection.PropertyInfo
		Dim _InfoBase As InfoBase
		For Each PI In Me.GetType.GetProperties
			If UCase(PI.Name) = UCase(sName) Then
				_InfoBase = PI.GetValue(Me, Nothing)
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
	''' <summary>
	''' 获取 插入的 SQL语句
	''' </summary>
	''' <param name="sOnlyidList">依赖的唯一值(如:id,onlyid,cid;id,onlyid,cid)</param>
	''' <param name="sNoInsert">不插入的字段</param>
	''' <param name="dAutoOnlyid">自动设置唯一值</param>
	''' <param name="dAutoChgDate">自动设置更新时间</param>
	Public Function InsertString(ByVal sOnlyidList As String, ByVal sNoInsert As String _
		 , Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String

		' The stamps and the unique value are set before the statement is built, so the statement
		' carries the new values.
		If dAutoChgDate = True Then
			SetDateTime()
		End If
		If dAutoOnlyid = True Then
			SetOnlyId()
		End If
		Return SharedTools.MakeDbInsert(Me, Nothing, sOnlyidList, sNoInsert)
	End Function
	''' <summary>
	''' 获取 插入的 SQL语句
	''' </summary>
	''' <param name="sOnlyId">主键ID 如: id </param>
	''' <param name="sOnlyidList">依赖的唯一值(如:id,onlyid,cid;id,onlyid,cid)</param>
	''' <param name="sNoInsert">不插入的字段</param>
	''' <param name="dAutoOnlyid">自动设置唯一值</param>
	''' <param name="dAutoChgDate">自动设置更新时间</param>
	Public Function InsertString(ByVal sOnlyId As String, ByVal sOnlyidList As String, ByVal sNoInsert As String _
		 , Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String

		If dAutoChgDate = True Then
			SetDateTime()
		End If
		If dAutoOnlyid = True Then
			SetOnlyId()
		End If
		Return SharedTools.MakeDbInsert(Me, sOnlyId, sOnlyidList, sNoInsert)
	End Function
	''' <summary>
	''' 获取 修改的 SQL语句
	''' </summary>
	''' <param name="sUpdateString">修改的字符串</param>
	''' <param name="sWhereFieldList">依赖的唯一值()</param>
	''' <param name="sNoUpDate">不更新的字段</param>
	''' <param name="sWhere">相加的判断条件(如果有此参数，则放弃使用FieldList生成Where语句)</param>
	''' <param name="dAutoOnlyid">自动设置唯一值, 唯一值将自动加入WHERE判断条件</param>
	''' <param name="dAutoChgDate">自动设置更新时间,如有更新时间将自动加入Set部分</param>
	Public Function UpdateString(ByVal sUpdateString As String, ByVal sWhereFieldList As String, ByVal sNoUpDate As String, ByVal sWhere As String _
		 , Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
		' Same order as the inserts: the stamps and the unique value are refreshed first so they
		' reach the Set and Where parts.
		If dAutoChgDate = True Then
			SetDateTime()
		End If
		If dAutoOnlyid = True Then
			SetOnlyId()
		End If
		Return SharedTools.MakeDbUpdate(Me, sUpdateString, sWhereFieldList, sNoUpDate, sWhere)

	End Function
	''' <summary>
	''' 获取 修改的 SQL语句
	''' </summary>
	''' <param name="sWhereFieldList">依赖的唯一值(如:id,onlyid,cid;id,onlyid,cid)</param>
	''' <param name="sNoUpDate">不更新的字段</param>
	''' <param name="dAutoOnlyid">自动设置唯一值, 唯一值将自动加入WHERE判断条件</param>
	''' <param name="dAutoChgDate">自动设置更新时间,如有更新时间将自动加入Set部分</param>
	Public Function UpdateString(ByVal sWhereFieldList As String, ByVal sNoUpDate As String _
		 , Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
		If dAutoChgDate = True Then
			SetDateTime()
		End If
		If dAutoOnlyid = True Then
			SetOnlyId()
		End If
		Return SharedTools.MakeDbUpdate(Me, Nothing, sWhereFieldList, sNoUpDate, Nothing)
	End Function
	''' <summary>
	''' 获取 删除的 SQL语句
	''' </summary>
	''' <param name="sWhere">判断条件</param>
	Public Function DeleteString(ByVal sWhere As Object) As String
		Dim sReturn As String
		' A condition that lacks the word WHERE in any case gets " Where " added in front. An
		' empty condition produces a delete with no Where clause, which removes every row of the
		' table.
		If UCase(sWhere).Contains("WHERE") = False And sWhere <> "" Then
			sReturn = " Where " + sWhere
		Else
			sReturn = sWhere
		End If
		Return "Delete from yw_xjjeyh " + sReturn
	End Function
	''' <summary>
	''' 获取单行数据的SQL语句
	''' </summary>
	''' <param name="sSelect">要选择的字段</param>
	''' <param name="sWhere">判断条件</param>
	Public Function GetOneString(ByVal sSelect As String, ByVal sWhere As String) As String
		Return GetOne(sSelect, sWhere, Nothing, Nothing)
	End Function
	''' <summary>
	''' 获取单行数据的SQL语句
	''' </summary>
	''' <param name="sSelect">要选择的字段</param>
	''' <param name="sFieldList">依赖的唯一值()</param>
	''' <param name="sValueList">依赖的值列表</param>
	Public Function GetOneString(ByVal sSelect As String, ByVal sFieldList As String, ByVal sValueList As String) As String
		Return GetOne(sSelect, Nothing, sFieldList, sValueList)
	End Function
	''' <summary>
	''' 获取多行数据的SQL语句
	''' </summary>
	''' <param name="sSelect">要选择的字段</param>
	''' <param name="sWhere">判断条件</param>
	Public Function GetMoreString(ByVal sSelect As String, ByVal sWhere As String) As String
		Return GetMore(sSelect, sWhere, Nothing, Nothing)
	End Function
	''' <summary>
	''' 获取多行数据的SQL语句
	''' </summary>
	''' <param name="sSelect">要选择的字段</param>
	''' <param name="sFieldList">依赖的唯一值()</param>
	''' <param name="sValueList">依赖的值列表</param>
	Public Function GetMoreString(ByVal sSelect As String, ByVal sFieldList As String, ByVal sValueList As String) As String
		Return GetMore(sSelect, Nothing, sFieldList, sValueList)
	End Function
	Private Function GetOne(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
		Dim sLastWhere As String = ""
		Try
			' Nothing and "" are handled differently. Nothing builds the condition from the field
			' and value lists, while "" gives a query with no condition.
			If sWhere Is Nothing Then
				sLastWhere = SharedTools.GetSelectWhere(sFieldList, sValueList)
			Else
				If UCase(sWhere).Contains("WHERE") = False And sWhere <> "" Then
					sLastWhere = " Where " + sWhere
				Else
					sLastWhere = sWhere
				End If
			End If
			' Top 1 limits the result to one row in SQL Server syntax. No Order By is added, so
			' the row returned is not fixed when several rows match.
			Return "Select Top 1 " + sSelect + " from yw_xjjeyh " + sLastWhere
		Catch ex As Exception
			Throw New ApplicationException(ex.Message, ex)
		Finally
		End Try
	End Function
	Private Function GetMore(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
		Dim sLastWhere As String = ""
		Try
			If sWhere Is Nothing Then
				sLastWhere = SharedTools.GetSelectWhere(sFieldList, sValueList)
			Else
				If UCase(sWhere).Contains("WHERE") = False And sWhere <> "" Then
					sLastWhere = " Where " + sWhere
				Else
					sLastWhere = sWhere
				End If
			End If

			Return "Select  " + sSelect + " from yw_xjjeyh " + sLastWhere
		Catch ex As Exception
			Throw New ApplicationException(ex.Message, ex)
		Finally
		End Try
	End Function
	''' <summary>
	''' 将行数据表的字段名的INFO 转换至 本对象(按顺序)
	''' </summary>
	''' <param name="dRow">行数据; Nothing=Null 如果 Null则返回Null</param>
	''' <remarks>如果数据源包含表的字段，则将该字段的Info转换到当前对象，如果没有则不转换</remarks>
	Public Function Convert(ByVal dRow As DataRow) As yw_xjjeyhInfo
		If dRow Is Nothing Then
			Return Nothing
		End If
		Dim dReturn As Boolean = False
		Dim oInfo As InfoBase
		Dim oColumn As DataColumn
		For Each oColumn In dRow.Table.Columns
			' The property is looked up by the lowercased column name, because GetProperty is case
			' sensitive and all property names are lowercase. Columns with no matching property
			' are skipped.
			Dim oP As System.Reflection.PropertyInfo = Me.GetType.GetProperty(LCase(oColumn.ColumnName))
			If Not oP Is Nothing Then
				oInfo = DirectCast(oP.GetValue(Me, Nothing), InfoBase)
				oInfo.value = dRow.Item(oInfo.fieldName)
				' The value and the original value are both set to the database value and the
				' changed flag is cleared, so a freshly loaded record counts as unchanged.
				oInfo.oldvalue = dRow.Item(oInfo.fieldName)
				oInfo.isChanged = False
				oInfo.visible = True
				dReturn = True
			End If
		Next
		' Returns Nothing when no column of the row matched a property, even though the row itself
		' was not Nothing.
		If dReturn = True Then
			Return Me
		Else
			Return Nothing
		End If
	End Function
	''' <summary>
	''' 将数据读取器的字段名的INFO 转换至 本对象(按顺序)
	''' </summary>
	''' <param name="Reader">数据读取器 Nothing=Null 如果 Null则返回Null</param>
	''' <remarks>如果数据源包含表的字段，则将该字段的Info转换到当前对象，如果没有则不转换</remarks>
	Public Function Convert(ByVal Reader As ArrayList) As yw_xjjeyhInfo
		If Reader Is Nothing Then
			Return Nothing
		End If
		Dim dReturn As Boolean = False
		Dim oInfo As InfoBase
		Dim P As System.Reflection.PropertyInfo
		For i As Integer = 0 To Reader.Count - 1
			' Items are read late-bound through their name and value members.
			P = Me.GetType.GetProperty(LCase(Reader.Item(i).name))
			If Not P Is Nothing Then
				oInfo = DirectCast(P.GetValue(Me, Nothing), InfoBase)
				oInfo.value = Reader.Item(i).value
				oInfo.oldvalue = Reader.Item(i).value
				oInfo.isChanged = False
				oInfo.visible = True
				dReturn = True
			End If
		Next
		If dReturn = True Then
			Return Me
		Else
			Return Nothing
		End If
	End Function
	''' <summary>
	''' 将 info对象的值 转换至 行数据表的字段名
	''' </summary>
	''' <param name="_yw_xjjeyhInfo">对象, Nothing=Null 如果 Null则无返回值</param>
	''' <param name="dRow">行数据; Output,为Null时不返回数值</param>
	''' <remarks>如果数据源包含表的字段，则将 Info 中 InfoBase 的值转换到  DataRow 的对应的列中</remarks>
	Public Sub Convert(ByVal _yw_xjjeyhInfo As yw_xjjeyhInfo, ByRef dRow As DataRow)
		If dRow Is Nothing OrElse _yw_xjjeyhInfo Is Nothing Then
			Return
		End If
		Dim dReturn As Boolean = False
		Dim oInfo As InfoBase
		Dim oColumn As DataColumn
		For Each oColumn In dRow.Table.Columns
			Dim oP As System.Reflection.PropertyInfo = _yw_xjjeyhInfo.GetType.GetProperty(LCase(oColumn.ColumnName))
			If Not oP Is Nothing Then
				oInfo = DirectCast(oP.GetValue(_yw_xjjeyhInfo, Nothing), InfoBase)
				' Each value passes through SharedTools.ReturnValue before it is written to the
				' row. Only columns that have a matching property are written.
				dRow.Item(oInfo.fieldName) = SharedTools.ReturnValue(oInfo.value)
			End If
		Next
	End Sub
	''' <summary>
	''' 按 属性名称  设置 值
	''' </summary>
	Public Sub SetValue(ByVal sName As String, ByVal value As Object)
		Dim PI As System.Reflection.PropertyInfo
		Dim _InfoBase As InfoBase
		For Each PI In Me.GetType.GetProperties


			' Matching ignores case. A name that matches no property is ignored silently, and no
			' error is raised.
			If UCase(PI.Name) = UCase(sName) Then
				_InfoBase = PI.GetValue(Me, Nothing)
				_InfoBase.value = value
				Exit Sub
			End If
		Next
	End Sub
	''' <summary>
	''' 将 对象中 的 原值 设置为 现在的值
	''' </summary>
	Public Sub AcceptChanges()
		Dim P As System.Reflection.PropertyInfo
		Dim _InfoBase As InfoBase
		' Every public property must be an InfoBase, because the assignment below casts each
		' property value to InfoBase.
		For Each P In Me.GetType.GetProperties
			_InfoBase = P.GetValue(Me, Nothing)
			_InfoBase.oldvalue = _InfoBase.value
		Next

	End Sub
	''' <summary>
	''' 获取 唯一值 的 判断条件 语句
	''' </summary>
	Public Function GetOnlyidAnd() As String
		Return SharedTools.MakeOnlyidString(Me, GetOnlyId)
	End Function
	''' <summary>
	''' 当前对象 在本表中是否已存在数据 True 为已存在
	''' </summary>
	''' <param name="oTab">比较的表</param>
	Public Function iFExistInTab(ByVal oTab As DataTable) As Boolean
		Dim dExist As Boolean = False
		If oTab Is Nothing Then
			Return dExist
		End If
		If oTab.Rows.Count <= 0 Then
			Return dExist
		End If
		' True for any table with at least one row. The row values are not compared with this
		' record, so the caller must pass the result of a query such as CheckString.
		Return True
	End Function
	''' <summary>
	''' 获取 查询 本数据是否存在的语句,通过唯一值匹配
	''' </summary>
	Public Function CheckString() As String
		' Selects the constant 'Y' for the row whose id, cid and indexid match this record, so a
		' non-empty result means the row exists.
		Return "Select Top 1 'Y' from  " + TableName() + " Where " + GetOnlyidAnd()
	End Function
	''' <summary>
	''' 检测 当前数据 如果存在则更新该数据 ,如不存在则 插入数据(通过唯一值 匹配)
	''' </summary>
	Public Function CheckHaveRun() As String
		Return UpdateString(GetOnlyId, "", True, True)
	End Function
	''' <summary>
	''' 检测 当前数据 如果存在则 不做 处理 ,如不存在则 插入数据(通过唯一值 匹配)
	''' </summary>
	Public Function CheckNoHaveRun() As String
		Return InsertString(GetOnlyId, "", True, True)
	End Function
	''' <summary>
	''' 复制 Info属性 的值 到 本对象  (按属性名)
	''' </summary>
	Public Sub CopyValuesToMe(ByVal oInfo As Object)
		If oInfo Is Nothing Then
			Return
		End If
		Dim P As System.Reflection.PropertyInfo
		Dim _InfoBase As InfoBase
		For Each P In oInfo.GetType.GetProperties
			_InfoBase = TryCast(P.GetValue(oInfo, Nothing), InfoBase)
			If _InfoBase IsNot Nothing Then
				' Values are copied by InfoBase name rather than by property name. Names this
				' class does not have are skipped by SetValue.
				SetValue(_InfoBase.name, _InfoBase.value)
			End If
		Next
	End Sub
	''' <summary>
	''' 值类型, 用于获取内部值, 通过GetValue获取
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
	''' <summary>
	''' 获取 本对象的 唯一 标识符
	''' </summary>
	Public Function GetOnlyId() As String
		' The order of these names fixes the order in which SetOnlyId concatenates the values.
		' Every name must be a property of this class.
		Return "id,cid,indexid"
	End Function
End Class
