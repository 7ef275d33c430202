Imports System.Reflection
Imports System.Data
Imports System.Data.SqlClient
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO
Imports System.Runtime.Serialization
''' <summary>
''' Serialization is needed because clone copies the record by writing it through BinaryFormatter
''' and reading it back, so every InfoBase held in the fields below must serialize as well.
''' </summary>
<Serializable()> _
Public Class StoredValueRecordInfo
	''' <summary>
	''' Each field wraps one table column, and its property name matches the column name in lower
	''' case; getValueS, SetValue and both Convert readers find fields by reflecting on these
	''' property names, so a renamed property stops matching its column.
	''' </summary>
	Private _id As InfoBase
	Private _pid As InfoBase
	Private _cid As InfoBase
	Private _indexid As InfoBase
	Private _state As InfoBase
	Private _tzl As InfoBase
	Private _onlyid As InfoBase
	Private _chgdate As InfoBase
	Private _chgtime As InfoBase
	Private _chgmode As InfoBase


	''' <summary>
	''' Forwards changes from any InfoBase property, tagged with its field name. Marking the events
	''' NonSerialized keeps outside subscribers from being carried into a clone.
	''' </summary>
	<NonSerialized()> Public Event ValueChanging(ByVal FieldName As String, ByVal value As Object)
	<NonSerialized()> Public Event ValueChanged(ByVal FieldName As String, ByVal value As Object)


	''' <summary>
	''' Reflects over all public properties and subscribes to the change events of each one whose
	''' value is an InfoBase. It must run after every field is built, which is why both constructors
	''' call it last; a property left Nothing here is skipped and its changes are never forwarded.
	''' </summary>
	Private Sub AddEvent()
		Dim fInfo As InfoBase = Nothing
		Dim obj As Object
		For Each proper As PropertyInfo In Me.[GetType]().GetProperties()
			obj = proper.GetValue(Me, Nothing)
			fInfo = TryCast(obj, InfoBase)
			If fInfo IsNot Nothing Then
				AddHandler fInfo.ValueChanging, AddressOf VChanging
				AddHandler fInfo.ValueChanged, AddressOf VChanged
			End If
		Next
	End Sub

	''' <summary>
	''' Relays a field-level event as this record's own event, keeping the field name and value
	''' unchanged.
	''' </summary>
	Private Sub VChanging(ByVal FieldName As String, ByVal value As Object)
		RaiseEvent ValueChanging(FieldName, value)
	End Sub

	Private Sub VChanged(ByVal FieldName As String, ByVal value As Object)
		RaiseEvent ValueChanged(FieldName, value)
	End Sub


	'自身的ID
	Public Property id() As InfoBase
		Set(ByVal Value As InfoBase)
			_id = Value
		End Set
		Get
			Return _id
		End Get
	End Property

	''' <summary>
	''' 父级ID
	''' </summary>
	Public Property pid() As InfoBase
		Set(ByVal Value As InfoBase)
			_pid = Value
		End Set
		Get
			Return _pid
		End Get
	End Property

	''' <summary>
	''' 子级ID
	''' </summary>
	Public Property cid() As InfoBase
		Set(ByVal Value As InfoBase)
			_cid = Value
		End Set
		Get
			Return _cid
		End Get
	End Property

	'顺序ID
	Public Property indexid() As InfoBase
		Set(ByVal Value As InfoBase)
			_indexid = Value
		End Set
		Get
			Return _indexid
		End Get
	End Property

	'本业务状态[Y/N]
	Public Property state() As InfoBase
		Set(ByVal Value As InfoBase)
			_state = Value
		End Set
		Get
			Return _state
		End Get
	End Property

	''' <summary>
	''' 储值总额的透支率
	''' </summary>
	Public Property tzl() As InfoBase
		Set(ByVal Value As InfoBase)
			_tzl = Value
		End Set
		Get
			Return _tzl
		End Get
	End Property

	''' <summary>
	''' 唯一值
	''' </summary>
	Public Property onlyid() As InfoBase
		Set(ByVal Value As InfoBase)
			_onlyid = Value
		End Set
		Get
			Return _onlyid
		End Get
	End Property

	'更新日期
	Public Property chgdate() As InfoBase
		Set(ByVal Value As InfoBase)
			_chgdate = Value
		End Set
		Get
			Return _chgdate
		End Get
	End Property

	'更新时间
	Public Property chgtime() As InfoBase
		Set(ByVal Value As InfoBase)
			_chgtime = Value
		End Set
		Get
			Return _chgtime
		End Get
	End Property

	'更新模式(N=New,C=Chg)
	Public Property chgmode() As InfoBase
		Set(ByVal Value As InfoBase)
			_chgmode = Value
		End Set
		Get
			Return _chgmode
		End Get
	End Property

	''' <summary>
	''' Both parts come from a single DateTime.Now, so the date and time describe the same instant;
	''' 9:05:03 in the afternoon becomes "21:05:03". isChanged is then reset so the stamp itself is
	''' not flagged as a change.
	''' </summary>
	Public Sub SetDateTime()
		Dim dNow As DateTime = DateTime.Now
		Me._chgdate.value = Format(dNow, "yyyy-MM-dd")
		Me._chgtime.value = Format(dNow, "HH:mm:ss")
		Me._chgdate.isChanged = False
		Me._chgtime.isChanged = False
	End Sub

	''' <summary>
	''' Concatenates the current values of the fields named in GetOnlyId with no separator, so id
	''' "A", cid "B" and indexid 3 give "AB3". Clearing onlyid first keeps repeated calls from
	''' piling onto the previous result.
	''' </summary>
	Public Sub SetOnlyId()
		Dim sOnlyId As String = GetOnlyId()
		Dim sid As String = ""
		Dim ids As String() = sOnlyId.Split(","c)
		Me._onlyid.value = ""
		For Each sid In ids
			Me._onlyid.value += getValue(sid).ToString()
		Next
	End Sub

	''' <summary>
	''' Each InfoBase receives its property name, its column name, a default and a description;
	''' indexid and tzl start at 0, and chgmode starts at "N".
	''' </summary>
	Public Sub New()
		_id = New InfoBase("id", "id", "", "自身的ID")
		_pid = New InfoBase("pid", "pid", "", "父级ID")
		_cid = New InfoBase("cid", "cid", "", "子级ID")
		_indexid = New InfoBase("indexid", "indexid", 0, "顺序ID")
		_state = New InfoBase("state", "state", "", "本业务状态[Y/N]")
		_tzl = New InfoBase("tzl", "tzl", 0, "储值总额的透支率")
		_onlyid = New InfoBase("onlyid", "onlyid", "", "唯一值")
		_chgdate = New InfoBase("chgdate", "chgdate", "2000-01-01", "更新日期")
		_chgtime = New InfoBase("chgtime", "chgtime", "00:00:00", "更新时间")
		_chgmode = New InfoBase("chgmode", "chgmode", "N", "更新模式(N=New,C=Chg)")
		AddEvent()
	End Sub

	''' <summary>
	''' With dDate True the date and time are stamped before AddEvent runs, so any change events
	''' from that stamping are not forwarded to this record's listeners.
	''' </summary>
	Public Sub New(ByVal dDate As Boolean)
		_id = New InfoBase("id", "id", "", "自身的ID")
		_pid = New InfoBase("pid", "pid", "", "父级ID")
		_cid = New InfoBase("cid", "cid", "", "子级ID")
		_indexid = New InfoBase("indexid", "indexid", 0, "顺序ID")
		_state = New InfoBase("state", "state", "", "本业务状态[Y/N]")
		_tzl = New InfoBase("tzl", "tzl", 0, "储值总额的透支率")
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
	''' The spaces on both sides let callers such as CheckString splice the name between SQL
	''' keywords without adding their own.
	''' </summary>
	Public Function TableName() As String
		Return " yw_jecztz "
	End Function

	''' <summary>
	''' Deep copy by serializing to memory and deserializing from the start of the stream, so the
	''' copy shares no InfoBase objects with this record. Deserialization runs no constructor, so
	''' AddEvent is not called on the copy.
	''' </summary>
	Public Function clone() As StoredValueRecordInfo
		Dim stream As New MemoryStream()
		Dim context As New StreamingContext(StreamingContextStates.Clone)
		Dim formatter As New BinaryFormatter(Nothing, context)
		formatter.Serialize(stream, Me)

		stream.Seek(0, SeekOrigin.Begin)

		Dim newGuy As StoredValueRecordInfo = DirectCast(formatter.Deserialize(stream), StoredValueRecordInfo)
		stream.Close()
		Return newGuy
	End Function

	''' <summary>
	''' getValue and the six similar wrappers below differ only in which ValueOne facet they ask
	''' getValueS for.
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
	''' Scans the public properties and compares names case-insensitively, so "CID" finds cid. The
	''' first match returns the requested facet. An unknown name, or a selector that no case
	''' handles, returns Nothing.
	''' </summary>
	Public Function getValueS(ByVal sName As String, ByVal GetValueOne As ValueOne) As Object
		Dim oInfo As InfoBase
		Dim Proper As PropertyInfo
		For Each Proper In Me.[GetType]().GetProperties()
			If UCase(Proper.Name) = UCase(sName) Then
				oInfo = Proper.GetValue(Me, Nothing)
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

	''' <summary>
	''' Unless the flags are passed as False, the date and time are restamped and onlyid is
	''' recomputed before SharedTools builds the INSERT, so the statement carries fresh values. This
	''' overload passes Nothing in place of an explicit sOnlyId.
	''' </summary>
	Public Function InsertString(ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
		If dAutoChgDate Then
			SetDateTime()
		End If
		If dAutoOnlyid Then
			SetOnlyId()
		End If
		Return SharedTools.MakeDbInsert(Me, Nothing, sOnlyidList, sNoInsert)
	End Function

	''' <summary>
	''' Same as the overload above, but hands the caller's sOnlyId to SharedTools.MakeDbInsert.
	''' </summary>
	Public Function InsertString(ByVal sOnlyId As String, ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
		If dAutoChgDate Then
			SetDateTime()
		End If
		If dAutoOnlyid Then
			SetOnlyId()
		End If
		Return SharedTools.MakeDbInsert(Me, sOnlyId, sOnlyidList, sNoInsert)
	End Function

	''' <summary>
	''' Same automatic restamping as InsertString, then hands the caller's update text, key field
	''' list, excluded fields and where text to SharedTools.MakeDbUpdate.
	''' </summary>
	Public Function UpdateString(ByVal sUpdateString As String, ByVal sWhereFieldList As String, ByVal sNoUpDate As String, ByVal sWhere As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
		If dAutoChgDate Then
			SetDateTime()
		End If
		If dAutoOnlyid Then
			SetOnlyId()
		End If
		Return SharedTools.MakeDbUpdate(Me, sUpdateString, sWhereFieldList, sNoUpDate, sWhere)
	End Function

	''' <summary>
	''' Passes Nothing for both the update text and the where text, leaving SharedTools to build the
	''' statement from the field lists alone.
	''' </summary>
	Public Function UpdateString(ByVal sWhereFieldList As String, ByVal sNoUpDate As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
		If dAutoChgDate Then
			SetDateTime()
		End If
		If dAutoOnlyid Then
			SetOnlyId()
		End If
		Return SharedTools.MakeDbUpdate(Me, Nothing, sWhereFieldList, sNoUpDate, Nothing)
	End Function

	''' <summary>
	''' " Where " is prefixed only when the text is non-empty and does not already contain WHERE in
	''' any case. "id='1'" becomes "Delete from yw_jecztz  Where id='1'". An empty string gives a
	''' statement with no condition.
	''' </summary>
	Public Function DeleteString(ByVal sWhere) As String
		Dim sRetWhere As String
		If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
			sRetWhere = " Where " + (sWhere)
		Else
			sRetWhere = (sWhere)
		End If
		Return "Delete from yw_jecztz " + sRetWhere
	End Function

	''' <summary>
	''' This overload and the three below only choose between a ready where text and parallel field
	''' and value lists. Whichever route is not used is passed as Nothing.
	''' </summary>
	Public Function GetOneString(ByVal sSelect As String, ByVal sWhere As String) As String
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
	''' A where text of Nothing sends the field and value lists to SharedTools.GetSelectWhere.
	''' Otherwise the same WHERE-prefix rule as DeleteString applies, so GetOneString("*", "id='1'")
	''' yields "Select Top 1 * from yw_jecztz  Where id='1'". Any failure is rethrown as an
	''' ApplicationException that keeps the original as its inner exception.
	''' </summary>
	Private Function GetOne(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
		Dim SqlWhere As String = ""
		Try
			If sWhere Is Nothing Then
				SqlWhere = SharedTools.GetSelectWhere(sFieldList, sValueList)
			Else
				If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
					SqlWhere = " Where " + sWhere
				Else
					SqlWhere = sWhere
				End If
			End If
			Return ("Select Top 1 " & sSelect & " from yw_jecztz " & SqlWhere)
		Catch ex As Exception
			Throw New ApplicationException(ex.Message, ex)
		Finally
		End Try
	End Function

	''' <summary>
	''' Same as GetOne but without Top 1, so every matching row is selected.
	''' </summary>
	Private Function GetMore(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
		Dim SqlWhere As String = ""
		Try
			If sWhere Is Nothing Then
				SqlWhere = SharedTools.GetSelectWhere(sFieldList, sValueList)
			Else
				If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
					SqlWhere = " Where " + sWhere
				Else
					SqlWhere = sWhere
				End If
			End If
			Return ("Select  " & sSelect & " from yw_jecztz " & SqlWhere)
		Catch ex As Exception
			Throw New ApplicationException(ex.Message, ex)
		Finally
		End Try
	End Function

	''' <summary>
	''' Fills this instance, not a new one. Column names are lower-cased before the case-sensitive
	''' GetProperty, so column "ID" maps to id. The cell is read by fieldName, which the
	''' constructors set equal to the property name. value and oldvalue get the same cell and
	''' isChanged is cleared, so the record reads as unmodified. It returns Me only when at least
	''' one column matched.
	''' </summary>
	Public Function Convert(ByVal dRow As DataRow) As StoredValueRecordInfo
		If dRow Is Nothing Then
			Return Nothing
		End If

		Dim dCol As DataColumn
		Dim dHaveNumber As Boolean = False
		Dim fInfo As InfoBase
		Dim proper As PropertyInfo
		Dim ieKey As System.Collections.IEnumerator = Nothing
		Try
			ieKey = dRow.Table.Columns.GetEnumerator()
			While ieKey.MoveNext()
				dCol = ieKey.Current

				proper = Me.[GetType]().GetProperty(LCase(dCol.ColumnName))
				If proper IsNot Nothing Then
					fInfo = DirectCast(proper.GetValue(Me, Nothing), InfoBase)
					fInfo.value = dRow(fInfo.fieldName)
					fInfo.oldvalue = dRow(fInfo.fieldName)
					fInfo.isChanged = False
					fInfo.visible = True
					dHaveNumber = True

				End If
			End While
		Finally
			' The enumerator is disposed in Finally, so it is released even when reading a cell
			' throws.
			If TypeOf ieKey Is IDisposable Then
				TryCast(ieKey, IDisposable).Dispose()
			End If
		End Try

		If dHaveNumber Then
			Return Me
		Else
			Return Nothing
		End If
	End Function

	''' <summary>
	''' Each list element is late-bound and must expose name and value members. The matching and the
	''' return rules follow the DataRow overload, so an empty list returns Nothing.
	''' </summary>
	Public Function Convert(ByVal Reader As ArrayList) As StoredValueRecordInfo
		If Reader Is Nothing Then
			Return Nothing
		End If
		Dim dHaveNumber As Boolean = False
		Dim proper As PropertyInfo
		Dim fInfo As InfoBase
		For i As Integer = 0 To Reader.Count - 1
			proper = Me.[GetType]().GetProperty(LCase(Reader(i).name))
			If proper IsNot Nothing Then
				fInfo = DirectCast(proper.GetValue(Me, Nothing), InfoBase)
				fInfo.value = Reader(i).value
				fInfo.oldvalue = Reader(i).value
				fInfo.isChanged = False
				fInfo.visible = True
				dHaveNumber = True
			End If
		Next

		If dHaveNumber Then
			Return Me
		Else
			Return Nothing
		End If
	End Function

	''' <summary>
	''' Works the other way round: writes the given record's values, passed through
	''' SharedTools.ReturnValue, into the row's matching columns. Columns with no matching property
	''' are left untouched, and a Nothing row does nothing.
	''' </summary>
	Public Sub Convert(ByVal oStoredValueRecordInfo As StoredValueRecordInfo, ByRef dRow As DataRow)
		If dRow Is Nothing Then
			Return
		End If
		Dim dCol As DataColumn
		Dim dHaveNumber As Boolean = False
		Dim ieKey As System.Collections.IEnumerator = Nothing
		Dim proper As PropertyInfo
		Dim fInfo As InfoBase
		Try
			ieKey = dRow.Table.Columns.GetEnumerator()
			While ieKey.MoveNext()
				dCol = ieKey.Current
				proper = oStoredValueRecordInfo.[GetType]().GetProperty(LCase(dCol.ColumnName))
				If proper IsNot Nothing Then
					fInfo = DirectCast(proper.GetValue(oStoredValueRecordInfo, Nothing), InfoBase)
					dRow(fInfo.fieldName) = SharedTools.ReturnValue(fInfo.value)
				End If
			End While
		Finally
			If TypeOf ieKey Is IDisposable Then
				TryCast(ieKey, IDisposable).Dispose()
			End If
		End Try

	End Sub

	''' <summary>
	''' Sets value only, on the first case-insensitive name match, and silently ignores unknown
	''' names. oldvalue keeps its previous content until AcceptChanges.
	''' </summary>
	Public Sub SetValue(ByVal sName As String, ByVal value As Object)
		Dim oInfo As InfoBase
		For Each Proper As PropertyInfo In Me.[GetType]().GetProperties()
			If UCase(Proper.Name) = UCase(sName) Then
				oInfo = Proper.GetValue(Me, Nothing)
				oInfo.value = value
				Exit For
			End If
		Next
	End Sub

	''' <summary>
	''' Copies value to oldvalue on every property, which works only because every public property
	''' here is an InfoBase. isChanged is not touched.
	''' </summary>
	Public Sub AcceptChanges()
		Dim oInfo As InfoBase
		For Each Proper As PropertyInfo In Me.[GetType]().GetProperties()
			oInfo = Proper.GetValue(Me, Nothing)
			oInfo.oldvalue = oInfo.value
		Next
	End Sub

	''' <summary>
	''' Builds the key condition from this record and the key field list "id,cid,indexid".
	''' </summary>
	Public Function GetOnlyidAnd() As String
		Return SharedTools.MakeOnlyidString(Me, GetOnlyId())
	End Function

	''' <summary>
	''' Returns True only for a non-null table with at least one row. The record's own values play
	''' no part.
	''' </summary>
	Public Function iFExistInTab(ByVal oTab As DataTable) As Boolean
		Dim dReturn As Boolean = False
		If oTab Is Nothing Then
			Return dReturn
		End If
		If oTab.Rows.Count <= 0 Then
			Return dReturn
		End If
		Return True
	End Function

	''' <summary>
	''' An existence query that returns one 'Y' row when a row with the same key values already
	''' exists.
	''' </summary>
	Public Function CheckString() As String
		Return "Select Top 1 'Y' from  " + Me.TableName() + " Where " + Me.GetOnlyidAnd()
	End Function

	''' <summary>
	''' With two string arguments this resolves to the short UpdateString overload, with the key
	''' list as the where field list and no excluded fields. The insert call below likewise resolves
	''' to the first InsertString overload.
	''' </summary>
	Public Function CheckHaveRun() As String
		Return UpdateString(GetOnlyId(), "")
	End Function

	Public Function CheckNoHaveRun() As String
		Return InsertString(GetOnlyId(), "")
	End Function

	''' <summary>
	''' Accepts an object of any type and copies the value of each of its InfoBase properties by
	''' InfoBase.name rather than by property name. Names this record lacks are skipped, and only
	''' value is copied.
	''' </summary>
	Public Sub CopyValuesToMe(ByVal oInfo As Object)
		If oInfo Is Nothing Then
			Return
		End If
		Dim oInfoBase As InfoBase
		For Each Proper As PropertyInfo In oInfo.[GetType]().GetProperties()
			oInfoBase = TryCast(Proper.GetValue(oInfo, Nothing), InfoBase)
			If oInfoBase IsNot Nothing Then
				Me.SetValue(oInfoBase.name, oInfoBase.value)
			End If
		Next
	End Sub

	''' <summary>
	''' The key fields used by SetOnlyId, GetOnlyidAnd, CheckString, CheckHaveRun and
	''' CheckNoHaveRun.
	''' </summary>
	Public Function GetOnlyId() As String
		Return "id,cid,indexid"
	End Function


	''' <summary>
	''' Selects which InfoBase facet getValueS returns. The numbers serve only to tell the cases
	''' apart.
	''' </summary>
	Public Enum ValueOne
		Value = 0
		OldValue = 1
		ValueType = 2
		IsChanged = 3
		FieldName = 4
		Visible = 5
		Descriptor = 6
	End Enum 'ValueOne

End Class
