Imports System
Imports System.data
Imports System.Data.SqlClient
Imports VipTableInfo.SharedTools
<Serializable()> _
Public Class  yw_hyjgInfo



''' <summary>
''' Every column of the yw_hyjg row is held as an InfoBase object rather than a plain value, so each
''' field carries its current value, previous value, change flag, visibility and description. The
''' reflection helpers below reach these objects only through the matching public properties.
''' </summary>
Dim _id As  InfoBase
Dim _pid As  InfoBase
Dim _cid As  InfoBase
Dim _indexid As  InfoBase
Dim _state As  InfoBase
Dim _picbz As  InfoBase
Dim _onlyid As  InfoBase
Dim _chgdate As  InfoBase
Dim _chgtime As  InfoBase
Dim _chgmode As  InfoBase

   ''' <summary>
   ''' Selector passed to getValueS to choose which InfoBase member to return; the numbers are only
   ''' codes for its Select Case and are not stored anywhere.
   ''' </summary>
   Public Enum ValueOne
            Value = 0
            OldValue = 1
            ValueType = 2
            IsChanged = 3
            FieldName = 4
            Visible = 5
            Descriptor = 6
        End Enum

#Region " 事件 "

        ''' <summary>
        ''' Marked NonSerialized so that clone does not carry the subscribers of this object's
        ''' events into the copy.
        ''' </summary>
        <NonSerialized()> Public Event ValueChanging(ByVal FieldName As String, ByVal value As Object)
		<NonSerialized()> Public Event ValueChanged(ByVal FieldName As String, ByVal value As Object)

#End Region

#Region " 私有方法集 "

        ''' <summary>
        ''' 添加事件
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub AddEvent()
            ' Walks every public property and, where its value is an InfoBase, hooks that field's
            ' ValueChanging and ValueChanged to the relays below, so one handler on this object
            ' hears changes to any column. It must run after all fields are created: a property
            ' still returning Nothing fails the TryCast and gets no handler.
            Dim oField As InfoBase = Nothing
            Dim oPro As Reflection.PropertyInfo
            For Each oPro In Me.GetType.GetProperties
                oField = TryCast(oPro.GetValue(Me, Nothing), InfoBase)

                If Not (oField Is Nothing) Then
                    AddHandler oField.ValueChanging, AddressOf VChanging
                    AddHandler oField.ValueChanged, AddressOf VChanged
                End If
            Next
        End Sub

        ''' <summary>
        ''' The relays pass the field's name and value through unchanged, so a subscriber can tell
        ''' which column changed.
        ''' </summary>
        Private Sub VChanging(ByVal FieldName As String, ByVal value As Object)
            RaiseEvent ValueChanging(FieldName, value)
        End Sub

        Private Sub VChanged(ByVal FieldName As String, ByVal value As Object)
            RaiseEvent ValueChanged(FieldName, value)
        End Sub

#End Region

''' <summary>
''' Each setter swaps the whole InfoBase object. AddEvent hooked handlers only on the objects made
''' in New, so the events of a field assigned here later are not relayed.
''' </summary>
Public Property id() As  InfoBase
   Get
       Return me._id 
   End Get
   Set(ByVal Value As  InfoBase)
       me._id  = Value
   End Set
End Property   

Public Property pid() As  InfoBase
   Get
       Return me._pid 
   End Get
   Set(ByVal Value As  InfoBase)
       me._pid  = Value
   End Set
End Property   

Public Property cid() As  InfoBase
   Get
       Return me._cid 
   End Get
   Set(ByVal Value As  InfoBase)
       me._cid  = Value
   End Set
End Property   

Public Property indexid() As  InfoBase
   Get
       Return me._indexid 
   End Get
   Set(ByVal Value As  InfoBase)
       me._indexid  = Value
   End Set
End Property   

Public Property state() As  InfoBase
   Get
       Return me._state 
   End Get
   Set(ByVal Value As  InfoBase)
       me._state  = Value
   End Set
End Property   

Public Property picbz() As  InfoBase
   Get
       Return me._picbz 
   End Get
   Set(ByVal Value As  InfoBase)
       me._picbz  = Value
   End Set
End Property   

Public Property onlyid() As  InfoBase
   Get
       Return me._onlyid 
   End Get
   Set(ByVal Value As  InfoBase)
       me._onlyid  = Value
   End Set
End Property   

Public Property chgdate() As  InfoBase
   Get
       Return me._chgdate 
   End Get
   Set(ByVal Value As  InfoBase)
       me._chgdate  = Value
   End Set
End Property   

Public Property chgtime() As  InfoBase
   Get
       Return me._chgtime 
   End Get
   Set(ByVal Value As  InfoBase)
       me._chgtime  = Value
   End Set
End Property   

Public Property chgmode() As  InfoBase
   Get
       Return me._chgmode 
   End Get
   Set(ByVal Value As  InfoBase)
       me._chgmode  = Value
   End Set
End Property   

    Public Sub SetDateTime()
        ' The clock is read once so that the date and the time come from the same instant; with
        ' two reads, a call just before midnight could pair one day's date with the next day's
        ' time.
        Dim dNow As DateTime = DateTime.Now
        _chgdate.value = Format(dNow, "yyyy-MM-dd")
        _chgtime.value = Format(dNow, "HH:mm:ss")
        ' The stamp fields are then marked unchanged, so their change flags stay False even though
        ' new values were written.
        _chgdate.isChanged = False
        _chgtime.isChanged = False
    End Sub

    Public Sub SetOnlyId()
            ' Builds onlyid by joining the values of the key fields listed by GetOnlyId, with no
            ' separator. Example: id "A1", cid "C2" and indexid 3 give "A1C23". It must run after
            ' those keys are set.
            Dim sOnlyid As String, t() As String, i As String
        sOnlyid = GetOnlyId()
        t = sOnlyid.Split(New Char() {","c})
        ' Cleared first because the loop appends; without this, a second call would append onto
        ' the previous result.
        _onlyid.value = ""
            For Each i In t
                _onlyid.value += getValue(i).Tostring
            Next
    End Sub

'结构方法
Public Sub New()
    ' Defaults: text fields start empty, indexid as numeric 0, the stamps as 2000-01-01 and
    ' 00:00:00, and chgmode as N. AddEvent comes last because it needs these objects to exist.
    _id = New  InfoBase("id", "id", "", "自身的ID")
    _pid = New  InfoBase("pid", "pid", "", "父级ID")
    _cid = New  InfoBase("cid", "cid", "", "子级ID")
    _indexid = New  InfoBase("indexid", "indexid", 0, "顺序ID")
    _state = New  InfoBase("state", "state", "", "本业务状态[Y/N]")
    _picbz = New  InfoBase("picbz", "picbz", "", "本业务所使用的价格[JHJ/PFJ/PSJ")
    _onlyid = New  InfoBase("onlyid", "onlyid", "", "唯一值")
    _chgdate = New  InfoBase("chgdate", "chgdate", "2000-01-01", "更新日期")
    _chgtime = New  InfoBase("chgtime", "chgtime", "00:00:00", "更新时间")
    _chgmode = New  InfoBase("chgmode", "chgmode", "N", "更新模式(N=New,C=Chg)")
    AddEvent()
End Sub

'结构方法
Public Sub New(ByVal dDate As Boolean)
    _id = New  InfoBase("id", "id", "", "自身的ID")
    _pid = New  InfoBase("pid", "pid", "", "父级ID")
    _cid = New  InfoBase("cid", "cid", "", "子级ID")
    _indexid = New  InfoBase("indexid", "indexid", 0, "顺序ID")
    _state = New  InfoBase("state", "state", "", "本业务状态[Y/N]")
    _picbz = New  InfoBase("picbz", "picbz", "", "本业务所使用的价格[JHJ/PFJ/PSJ")
    _onlyid = New  InfoBase("onlyid", "onlyid", "", "唯一值")
    _chgdate = New  InfoBase("chgdate", "chgdate", "2000-01-01", "更新日期")
    _chgtime = New  InfoBase("chgtime", "chgtime", "00:00:00", "更新时间")
    _chgmode = New  InfoBase("chgmode", "chgmode", "N", "更新模式(N=New,C=Chg)")
    ' Same defaults as the parameterless constructor; passing True stamps chgdate and chgtime with
    ' the current time before the handlers are hooked.
    If dDate Then SetDateTime()
    AddEvent()
End Sub

Public Function TableName() As String
  ' The surrounding spaces let callers concatenate the name straight between SQL keywords, as
  ' CheckString does.
  Return " yw_hyjg "
End Function

    Public Function clone() As yw_hyjgInfo
        ' Deep copy by binary serialization of the whole object graph, so the InfoBase fields are
        ' copied too and must themselves be serializable.
        Dim ms As New System.IO.MemoryStream
        Dim context As New System.Runtime.Serialization.StreamingContext(System.Runtime.Serialization.StreamingContextStates.Clone)
        Dim x As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter(Nothing, context)

        x.Serialize(ms, Me)
        ' Serialize leaves the stream at its end, so it is rewound here; otherwise Deserialize
        ' would start reading at the end.
        ms.Seek(0, System.IO.SeekOrigin.Begin)
        ' Deserialization does not run New, so AddEvent is not called on the copy.
        clone = CType(x.Deserialize(ms), yw_hyjgInfo)
        ms.Close()

    End Function
    ''' <summary>
    ''' 获取Value中的某字段内容
    ''' </summary>
    ''' <param name="sName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function getValue(ByVal sName As String) As Object
        ' Example: getValue("CID") returns the current value of cid, because the name match is
        ' case-insensitive.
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

    Public Function getValueS(ByVal sName As String, ByVal GetValueOne As ValueOne) As Object
        Dim oField As InfoBase
        Dim oPro As Reflection.PropertyInfo

            ' Scans the public properties for a case-insensitive name match and returns the chosen
            ' member of that InfoBase. An unknown name returns Nothing, the same result as a field
            ' whose member holds Nothing.
            For Each oPro In Me.GetType.GetProperties
                If UCase(oPro.Name) = UCase(sName) Then
                    oField = oPro.GetValue(Me, Nothing)
                    Select Case GetValueOne
                        Case ValueOne.Value
                            Return oField.value
                        Case ValueOne.OldValue
                            Return oField.oldvalue
                        Case ValueOne.ValueType
                            Return oField.valueType
                        Case ValueOne.Descriptor
                            Return oField.Descriptor
                        Case ValueOne.FieldName
                            Return oField.fieldName
                        Case ValueOne.Visible
                            Return oField.visible
                        Case ValueOne.IsChanged
                            Return oField.isChanged
                    End Select
                End If
            Next
            Return Nothing
        End Function

        Public Function InsertString(ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
            ' The stamps are written and onlyid is rebuilt before the SQL text is generated, so
            ' the statement contains the fresh values; pass False to keep values set by hand.
            If dAutoChgDate Then SetDateTime()
            If dAutoOnlyid Then SetOnlyId()
            Return MakeDbInsert(Me, Nothing, sOnlyidList, sNoInsert)
        End Function

        Public Function InsertString(ByVal sOnlyId As String, ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
            If dAutoChgDate Then SetDateTime()
            If dAutoOnlyid Then SetOnlyId()
            ' Same as the overload above, but also hands MakeDbInsert an explicit sOnlyId.
            Return MakeDbInsert(Me, sOnlyId, sOnlyidList, sNoInsert)
        End Function

        Public Function UpdateString(ByVal sUpdateString As String, ByVal sWhereFieldList As String, ByVal sNoUpDate As String, ByVal sWhere As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
            If dAutoChgDate Then SetDateTime()
            If dAutoOnlyid Then SetOnlyId()
            Return MakeDbUpdate(Me, sUpdateString, sWhereFieldList, sNoUpDate, sWhere)
        End Function
        Public Function UpdateString(ByVal sWhereFieldList As String, ByVal sNoUpDate As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
            If dAutoChgDate Then SetDateTime()
            If dAutoOnlyid Then SetOnlyId()
            ' Passes Nothing for both the update text and the where clause, leaving MakeDbUpdate
            ' to work from the field lists alone.
            Return MakeDbUpdate(Me, Nothing, sWhereFieldList, sNoUpDate, Nothing)
        End Function

        Public Function DeleteString(ByVal sWhere) As String
        Dim sStr As String

        ' A non-empty condition without the word WHERE (in any case) gets " Where " prefixed, and
        ' one that already contains it is used as is. Example: "id='5'" gives "Delete from yw_hyjg
        ' Where id='5'". An empty string yields a statement with no condition, which targets every
        ' row.
        If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
            sStr = " Where " + sWhere
        Else
            sStr = sWhere
        End If
        Return "Delete from yw_hyjg " + sStr
    End Function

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

    Private Function GetOne(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim sWhereStr As String = ""
        Try
            ' With sWhere Nothing, the clause is built by GetSelectWhere from the field and value
            ' lists; otherwise sWhere is used, prefixed with Where as in DeleteString. Errors are
            ' rethrown as ApplicationException with the same message and the original as the inner
            ' exception.
            If sWhere Is Nothing Then
                sWhereStr = GetSelectWhere(sFieldList, sValueList)
            Else
                If UCase(sWhere).Contains("WHERE") = False And sWhere <> "" Then
                    sWhereStr = " Where " + sWhere
                Else
                    sWhereStr = sWhere
                End If
            End If
            ' Top 1 limits the result to a single row; GetMore builds the same text without it.
            Return "Select Top 1 " + sSelect + " from yw_hyjg " + sWhereStr
        Catch e As Exception
            Throw New ApplicationException(e.Message, e)
        End Try
    End Function

    Private Function GetMore(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim sWhereStr As String = ""
        Try
            If sWhere Is Nothing Then
                sWhereStr = GetSelectWhere(sFieldList, sValueList)
            Else
                If UCase(sWhere).Contains("WHERE") = False And sWhere <> "" Then
                    sWhereStr = " Where " + sWhere
                Else
                    sWhereStr = sWhere
                End If
            End If
            Return "Select  " + sSelect + " from yw_hyjg " + sWhereStr
        Catch e As Exception
            Throw New ApplicationException(e.Message, e)
        End Try
    End Function

    Public Function Convert(ByVal dRow As DataRow) As yw_hyjgInfo
        If dRow Is Nothing Then Return Nothing
        Dim bExist As Boolean = False
        For Each columns As DataColumn In dRow.Table.Columns
            Dim oPro As Reflection.PropertyInfo
            ' Fills this instance rather than a new one. Each column name is lowercased and looked
            ' up as a property, which matches because the property names are lowercase and
            ' GetProperty is case-sensitive by default. Matched fields take value and oldvalue
            ' from the row and are marked unchanged and visible; unmatched columns are ignored.
            oPro = Me.GetType.GetProperty(LCase(columns.ColumnName))
            If Not (oPro Is Nothing) Then
                Dim oField As InfoBase = oPro.GetValue(Me, Nothing)
                oField.value = dRow(oField.fieldName)
                oField.oldvalue = dRow(oField.fieldName)
                oField.isChanged = False
                oField.visible = True
                bExist = True
            End If
        Next
        ' Returns Me when at least one column matched, else Nothing, so a row from an unrelated
        ' table yields Nothing. Fields without a matching column keep their earlier values.
        If bExist Then
            Return Me
        Else
            Return Nothing
        End If
    End Function



    Public Function Convert(ByVal Reader As ArrayList) As yw_hyjgInfo
        If Reader Is Nothing Then Return Nothing
        Dim bExist As Boolean = False
        For i As Integer = 0 To Reader.Count - 1
            Dim oPro As Reflection.PropertyInfo
            ' Elements are read late-bound through their name and value members, so any object
            ' exposing those works; the matching and flags follow the DataRow overload.
            oPro = Me.GetType.GetProperty(LCase(Reader(i).name))
            If Not (oPro Is Nothing) Then
                Dim oField As InfoBase = oPro.GetValue(Me, Nothing)
                oField.value = Reader(i).value
                oField.oldvalue = Reader(i).value
                oField.isChanged = False
                oField.visible = True
                bExist = True
            End If
        Next
        If bExist Then
            Return Me
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' 创建从creadInfo到dRow
    ''' </summary>
    ''' <param name="_yw_hyjgInfo"></param>
    ''' <param name="dRow"></param>
    ''' <remarks></remarks>
    Public Sub Convert(ByVal _yw_hyjgInfo As yw_hyjgInfo, ByRef dRow As DataRow)
        ' Copies in the opposite direction, from the given object into the row, for each column
        ' that has a matching property; each value passes through ReturnValue first. Columns with
        ' no property are left untouched.
        If dRow Is Nothing Then Exit Sub
        Dim bExist As Boolean = False
        For Each columns As DataColumn In dRow.Table.Columns
            Dim oPro As Reflection.PropertyInfo
            oPro = _yw_hyjgInfo.GetType.GetProperty(LCase(columns.ColumnName))
            If Not (oPro Is Nothing) Then
                Dim oField As InfoBase = oPro.GetValue(_yw_hyjgInfo, Nothing)
                dRow(oField.fieldName) = ReturnValue(oField.value)
            End If
        Next
    End Sub

#Region " 属性设置 "


    Public Sub SetValue(ByVal sName As String, ByVal value As Object)
        Dim oField As InfoBase
        Dim oPro As Reflection.PropertyInfo
        For Each oPro In Me.GetType.GetProperties
            ' Case-insensitive lookup; the first match is set and the loop ends, and an unknown
            ' name is ignored without error.
            If UCase(oPro.Name) = UCase(sName) Then
                oField = oPro.GetValue(Me, Nothing)
                oField.value = value
                Exit Sub
            End If
        Next
    End Sub

    Public Sub AcceptChanges()
        Dim oField As InfoBase
        Dim oPro As Reflection.PropertyInfo
        ' Makes the current values the baseline by copying value into oldvalue for every property;
        ' isChanged is left as it is. The cast assumes every public property is an InfoBase, which
        ' holds for the ten properties here.
        For Each oPro In Me.GetType.GetProperties
            oField = oPro.GetValue(Me, Nothing)
            oField.oldvalue = oField.value
        Next
    End Sub
#End Region

    Public Function GetOnlyidAnd() As String
        ' Hands the key list from GetOnlyId to MakeOnlyidString, whose result CheckString uses as
        ' its Where condition.
        Return MakeOnlyidString(Me, GetOnlyId())
    End Function

    Public Function iFExistInTab(ByVal oTab As DataTable) As Boolean
        ' Reads the result of CheckString: True when the table has at least one row, False for
        ' Nothing or an empty table.
        iFExistInTab = False
        If oTab Is Nothing Then Return iFExistInTab
        If oTab.Rows.Count <= 0 Then Return iFExistInTab
        Return True
    End Function

    Public Function CheckString() As String
        ' Returns 'Y' when a row matching the key fields exists; run the query and pass the result
        ' to iFExistInTab.
        Return "Select Top 1 'Y' from  " + TableName() + " Where " + GetOnlyidAnd()
    End Function

    Public Function CheckHaveRun() As String
        ' With these argument types, overload resolution picks the four-parameter UpdateString.
        ' The key list becomes sWhereFieldList, nothing is excluded, and onlyid and the stamps are
        ' refreshed.
        Return UpdateString(GetOnlyId(), "", True, True)
    End Function

    Public Function CheckNoHaveRun() As String
        ' This likewise resolves to the first InsertString overload: the key list goes in as
        ' sOnlyidList, and sNoInsert is empty.
        Return InsertString(GetOnlyId(), "", True, True)
    End Function

    Public Overloads Sub CopyValuesToMe(ByVal oInfo As Object)
        Dim oField As InfoBase
        Dim oPro As Reflection.PropertyInfo

            If oInfo Is Nothing Then Exit Sub

        ' Copies by field name from any object whose properties hold InfoBase values. Only value
        ' is transferred, through SetValue, so names with no counterpart here are skipped, and
        ' this object's oldvalue and flags are not taken from the source.
        For Each oPro In oInfo.GetType.GetProperties
            oField = TryCast(oPro.GetValue(oInfo, Nothing), InfoBase)
            If Not oField Is Nothing Then
                SetValue(oField.name, oField.value)
            End If

        Next
    End Sub

    Public Function GetOnlyId() As String
        ' Key fields, comma separated; SetOnlyId splits on the comma, and this order fixes the
        ' order of concatenation.
        Return "id,cid,indexid"
    End Function
End Class
