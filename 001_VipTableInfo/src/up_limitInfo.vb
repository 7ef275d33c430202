''' <summary>
''' Holds one row of the up_limit table as a set of infoBase fields, one per column, and builds the
''' SQL text to insert, update, delete, select or check that row. Each property wraps a value with
''' its old value, change flag, field name and visibility. Generic helpers reach those fields by
''' reflection over the public properties and match names without regard to case. Both constructors
''' relay every field's change events through this object's own ValueChanging and ValueChanged.
''' Before insert or update text is built, the change date and time and the onlyid key (pid then id)
''' are refreshed unless the caller turns that off, and SharedTools then assembles the statement
''' from this object.
''' </summary>
<Serializable()> Public Class up_limitInfo

#Region "内部类"

#End Region

#Region "事件定义"
    <NonSerialized()> Public Event ValueChanging(ByVal FieldName As String, ByVal value As Object)
    <NonSerialized()> Public Event ValueChanged(ByVal FieldName As String, ByVal value As Object)
#End Region

#Region "设置事件"
    ''' <summary>
    ''' Walks every public property and subscribes to the events of each one that holds an infoBase,
    ''' so a change in any field surfaces on this object. Only the instances present when this runs
    ''' are wired: an infoBase assigned later through a property setter is not relayed.
    ''' </summary>
    Private Sub AddEvent()
        Dim ainfo As System.Reflection.PropertyInfo
        Dim infoTemp As infobase = Nothing
        For Each ainfo In Me.[GetType]().GetProperties()
            ' TryCast yields Nothing for a property that is not an infoBase, so such properties
            ' are skipped instead of throwing.
            infoTemp = TryCast(ainfo.GetValue(Me, Nothing), infobase)
            If infoTemp IsNot Nothing Then
                AddHandler infoTemp.ValueChanging, New infobase.ValueChangingEventHandler(AddressOf VChanging)
                AddHandler infoTemp.ValueChanged, New infobase.ValueChangedEventHandler(AddressOf VChanged)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Forwards a field's event unchanged, keeping the field name so listeners can tell which
    ''' column is about to change.
    ''' </summary>
    Private Sub VChanging(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanging(FieldName, value)
    End Sub
    Private Sub VChanged(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanged(FieldName, value)
    End Sub
#End Region

#Region "属性定义pid"
    Private _pid As New infoBase("pid", "pid", "", "pid")
    Public Property pid() As infoBase
        Get
            Return Me._pid
        End Get
        Set(ByVal value As infoBase)
            Me._pid = value
        End Set
    End Property
#End Region

#Region "属性定义id"
    Private _id As New infoBase("id", "id", "", "id")
    Public Property id() As infoBase
        Get
            Return Me._id
        End Get
        Set(ByVal value As infoBase)
            Me._id = value
        End Set
    End Property
#End Region

#Region "属性定义cid"
    Private _cid As New infoBase("cid", "cid", "", "cid")
    Public Property cid() As infoBase
        Get
            Return Me._cid
        End Get
        Set(ByVal value As infoBase)
            Me._cid = value
        End Set
    End Property
#End Region

#Region "属性定义indexid"
    Private _indexid As New infoBase("indexid", "indexid", 0, "indexid")
    Public Property indexid() As infoBase
        Get
            Return Me._indexid
        End Get
        Set(ByVal value As infoBase)
            Me._indexid = value
        End Set
    End Property
#End Region

#Region "属性定义state"
    Private _state As New infoBase("state", "state", "", "state")
    Public Property state() As infoBase
        Get
            Return Me._state
        End Get
        Set(ByVal value As infoBase)
            Me._state = value
        End Set
    End Property
#End Region

#Region "属性定义jfds"
    Private _jfds As New infoBase("jfds", "jfds", 0, "jfds")
    Public Property jfds() As infoBase
        Get
            Return Me._jfds
        End Get
        Set(ByVal value As infoBase)
            Me._jfds = value
        End Set
    End Property
#End Region

#Region "属性定义czje"
    Private _czje As New infoBase("czje", "czje", 0, "czje")
    Public Property czje() As infoBase
        Get
            Return Me._czje
        End Get
        Set(ByVal value As infoBase)
            Me._czje = value
        End Set
    End Property
#End Region

#Region "属性定义xfje"
    Private _xfje As New infoBase("xfje", "xfje", 0, "xfje")
    Public Property xfje() As infoBase
        Get
            Return Me._xfje
        End Get
        Set(ByVal value As infoBase)
            Me._xfje = value
        End Set
    End Property
#End Region

#Region "属性定义zdy"
    Private _zdy As New infoBase("zdy", "zdy", "", "zdy")
    Public Property zdy() As infoBase
        Get
            Return Me._zdy
        End Get
        Set(ByVal value As infoBase)
            Me._zdy = value
        End Set
    End Property
#End Region

#Region "属性定义type"
    Private _type As New infoBase("type", "type", "", "type")
    Public Property type() As infoBase
        Get
            Return Me._type
        End Get
        Set(ByVal value As infoBase)
            Me._type = value
        End Set
    End Property
#End Region

#Region "属性定义upid"
    Private _upid As New infoBase("upid", "upid", "", "upid")
    Public Property upid() As infoBase
        Get
            Return Me._upid
        End Get
        Set(ByVal value As infoBase)
            Me._upid = value
        End Set
    End Property
#End Region

#Region "属性定义iftj"
    Private _iftj As New infoBase("iftj", "iftj", "", "iftj")
    Public Property iftj() As infoBase
        Get
            Return Me._iftj
        End Get
        Set(ByVal value As infoBase)
            Me._iftj = value
        End Set
    End Property
#End Region

#Region "属性定义onlyid"
    Private _onlyid As New infoBase("onlyid", "onlyid", "", "onlyid")
    Public Property onlyid() As infoBase
        Get
            Return Me._onlyid
        End Get
        Set(ByVal value As infoBase)
            Me._onlyid = value
        End Set
    End Property
#End Region

#Region "属性定义chgdate"
    ''' <summary>
    ''' The defaults for chgdate, chgtime and chgmode are fixed strings, so a record that never
    ''' calls SetDateTime still carries a date and time in the same yyyy-MM-dd and HH:mm:ss shape.
    ''' </summary>
    Private _chgdate As New infoBase("chgdate", "chgdate", "2000-01-01", "chgdate")
    Public Property chgdate() As infoBase
        Get
            Return Me._chgdate
        End Get
        Set(ByVal value As infoBase)
            Me._chgdate = value
        End Set
    End Property
#End Region

#Region "属性定义chgtime"
    Private _chgtime As New infoBase("chgtime", "chgtime", "00:00:00", "chgtime")
    Public Property chgtime() As infoBase
        Get
            Return Me._chgtime
        End Get
        Set(ByVal value As infoBase)
            Me._chgtime = value
        End Set
    End Property
#End Region

#Region "属性定义chgmode"
    Private _chgmode As New infoBase("chgmode", "chgmode", "N", "chgmode")
    Public Property chgmode() As infoBase
        Get
            Return Me._chgmode
        End Get
        Set(ByVal value As infoBase)
            Me._chgmode = value
        End Set
    End Property
#End Region

#Region "SetDateTime 设置日期时间"
    ''' <summary>
    ''' Stamps both change fields from a single DateTime.Now reading, so date and time always
    ''' describe the same instant, even across midnight.
    ''' </summary>
    Public Sub SetDateTime()
        Dim dNow As DateTime = DateTime.Now
        _chgdate.value = Format(dNow, "yyyy-MM-dd")
        _chgtime.value = Format(dNow, "HH:mm:ss")
        ' Whatever the value setters did to the flags, both stamp fields end up marked unchanged,
        ' so the automatic stamp never reads as a user edit through getValueIsChanged.
        _chgdate.isChanged = False
        _chgtime.isChanged = False
    End Sub
#End Region

#Region "SetOnlyId  给唯一ID赋值"
    ''' <summary>
    ''' Rebuilds onlyid by joining the key fields named by GetOnlyId in order, with no separator.
    ''' For example, pid "A1" and id "7" give "A17".
    ''' </summary>
    Public Sub SetOnlyId()
        Dim sKeyArr() As String = Me.GetOnlyId.Split(",")
        Dim sKey As String
        _onlyid.value = ""
        For Each sKey In sKeyArr
            ' getValue matches the key names from GetOnlyId against the properties, so a key name
            ' with no matching property would make this call fail.
            _onlyid.value += Me.getValue(sKey).ToString
        Next
    End Sub
#End Region

#Region "New 默认不给chgdata和chgtime赋值"
    Public Sub New()
        AddEvent()
    End Sub
#End Region

#Region "New 可以选择chgdata和chgtime"
    ''' <summary>
    ''' Passing True stamps chgdate and chgtime before the events are wired, so that first stamp
    ''' raises nothing on this object.
    ''' </summary>
    Public Sub New(ByVal dDate As Boolean)
        If dDate Then SetDateTime()
        AddEvent()
    End Sub
#End Region

#Region "获取 表名"
    ''' <summary>
    ''' The leading and trailing spaces let callers concatenate the name straight into SQL, as
    ''' CheckString does.
    ''' </summary>
    Public Function TableName() As String
        Return " up_limit "
    End Function
#End Region

#Region "clone 复制"
    ''' <summary>
    ''' Deep copy by serializing this object into memory and reading it back. The Clone streaming
    ''' context tells serialization hooks the copy stays in the same process. Every field and its
    ''' contents must be serializable for this to work.
    ''' </summary>
    Public Function clone() As up_limitInfo
        Dim stream As New IO.MemoryStream
        Dim cx As New System.Runtime.Serialization.StreamingContext(Runtime.Serialization.StreamingContextStates.Clone)
        Dim formatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter(Nothing, cx)
        formatter.Serialize(stream, Me)
        ' The stream must be rewound after writing, or Deserialize would start reading at the end.
        stream.Seek(0, IO.SeekOrigin.Begin)
        clone = CType(formatter.Deserialize(stream), up_limitInfo)
        stream.Close()
    End Function
#End Region

#Region "枚举ValueOne"
    ''' <summary>
    ''' Picks which attribute of an infoBase getValueS returns. The numbers are only selectors for
    ''' the Select Case and are not stored anywhere.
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

#End Region

#Region "getValue 根据属性名获取属性值"
    Public Function getValue(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.Value)
    End Function
#End Region

#Region "getOldValue 根据属性名获取属性旧值"
    Public Function getOldValue(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.OldValue)
    End Function
#End Region

#Region "getValueDescriptor 根据属性名获取属性描述值（当作id时候，Descriptor为名称，不能确定那个的时候，获取默认值为%1)"
    Public Function getValueDescriptor(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.Descriptor)
    End Function
#End Region

#Region "getValueVisible 根据属性名获取属性值是否可见)"
    Public Function getValueVisible(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.Visible)
    End Function
#End Region

#Region "getValueFieldName 根据属性名获取数据库中字段名"
    Public Function getValueFieldName(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.FieldName)
    End Function
#End Region

#Region "getValueIsChanged 根据属性名是否变更"
    Public Function getValueIsChanged(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.IsChanged)
    End Function
#End Region

#Region "getValueType 根据属性名的类型"
    Public Function getValueType(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.ValueType)
    End Function
#End Region

#Region "根据属性名ValueOne哪一个与的值"
    ''' <summary>
    ''' Scans the public properties for the first one whose name matches sName, ignoring case, so
    ''' "PID" and "pid" both reach pid. It returns the requested attribute of that infoBase. An
    ''' unknown name returns Nothing instead of raising an error.
    ''' </summary>
    Public Function getValueS(ByVal sName As String, ByVal GetValueOne As ValueOne) As Object
        Dim ainfo As System.Reflection.PropertyInfo
        For Each ainfo In Me.[GetType]().GetProperties()
            If UCase(ainfo.Name) = UCase(sName) Then
                Dim myValue As infoBase = CType(ainfo.GetValue(Me, Nothing), infoBase)
                Select Case GetValueOne
                    Case Is = ValueOne.Value
                        Return myValue.value
                    Case Is = ValueOne.OldValue
                        Return myValue.oldvalue
                    Case Is = ValueOne.ValueType
                        Return myValue.valueType
                    Case Is = ValueOne.Descriptor
                        Return myValue.Descriptor
                    Case Is = ValueOne.FieldName
                        Return myValue.fieldName
                    Case Is = ValueOne.Visible
                        Return myValue.visible
                    Case Is = ValueOne.IsChanged
                        Return myValue.isChanged
                End Select
            End If
        Next
        Return Nothing
    End Function
#End Region

#Region "InsertString   Insert语法"
    ''' <summary>
    ''' Refreshes the stamp first and the onlyid second, so the statement SharedTools builds sees
    ''' both. This overload passes Nothing for the explicit onlyid.
    ''' </summary>
    Public Function InsertString(ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then SetDateTime()
        If dAutoOnlyid Then SetOnlyId()
        Return SharedTools.MakeDbInsert(Me, Nothing, sOnlyidList, sNoInsert)
    End Function
    ''' <summary>
    ''' Same as the overload above, except the caller's sOnlyId is handed to MakeDbInsert.
    ''' </summary>
    Public Function InsertString(ByVal sOnlyId As String, ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then SetDateTime()
        If dAutoOnlyid Then SetOnlyId()
        Return SharedTools.MakeDbInsert(Me, sOnlyId, sOnlyidList, sNoInsert)
    End Function
#End Region

#Region "UpdateString  Update语法"
    ''' <summary>
    ''' Stamps and rebuilds onlyid like the insert path, then passes the caller's update text and
    ''' where clause through to MakeDbUpdate.
    ''' </summary>
    Public Function UpdateString(ByVal sUpdateString As String, ByVal sWhereFieldList As String, ByVal sNoUpDate As String, ByVal sWhere As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then SetDateTime()
        If dAutoOnlyid Then SetOnlyId()
        Return SharedTools.MakeDbUpdate(Me, sUpdateString, sWhereFieldList, sNoUpDate, sWhere)
    End Function
    ''' <summary>
    ''' Leaves both the update text and the where clause as Nothing, so MakeDbUpdate works from the
    ''' field lists alone.
    ''' </summary>
    Public Function UpdateString(ByVal sWhereFieldList As String, ByVal sNoUpDate As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then SetDateTime()
        If dAutoOnlyid Then SetOnlyId()
        Return SharedTools.MakeDbUpdate(Me, Nothing, sWhereFieldList, sNoUpDate, Nothing)
    End Function
#End Region

#Region "DeleteString  Delete语法"
    ''' <summary>
    ''' sWhere has no declared type, so any value goes through UCase and string concatenation.
    ''' </summary>
    Public Function DeleteString(ByVal sWhere) As String
        Dim sWhereTemp As String

        ' The test is a plain substring check, so WHERE anywhere in sWhere counts as an existing
        ' keyword. A bare condition such as "pid='1'" becomes " Where pid='1'". An empty string
        ' adds no clause and leaves the delete unfiltered.
        If Not (UCase(sWhere).Contains("WHERE")) And sWhere <> "" Then
            sWhereTemp = " Where " + sWhere
        Else
            sWhereTemp = sWhere
        End If
        Return "Delete from up_limit " + sWhereTemp
    End Function
#End Region

#Region "GetOne  不定查询"
    Public Function GetOneString(ByVal sSelect As String, ByVal sWhere As String) As String
        Return GetOne(sSelect, sWhere, Nothing, Nothing)
    End Function
    Public Function GetOneString(ByVal sSelect As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Return GetOne(sSelect, Nothing, sFieldList, sValueList)
    End Function
    ''' <summary>
    ''' Nothing and "" differ here. If sWhere is Nothing, the clause is built from matching field
    ''' and value lists. If sWhere is "", the select has no filter at all. Any other text is used as
    ''' it is, and " Where " is added only when the keyword is missing.
    ''' </summary>
    Private Function GetOne(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim sWhereTemp As String = ""
        Try
            If sWhere Is Nothing Then
                sWhereTemp = SharedTools.GetSelectWhere(sFieldList, sValueList)
            Else
                If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
                    sWhereTemp = " Where " + sWhere
                Else
                    sWhereTemp = sWhere
                End If
            End If
            ' Top 1 limits the result to a single row. For example, sSelect "pid,id" with sWhere
            ' "id='3'" gives "Select Top 1 pid,id from up_limit  Where id='3'".
            GetOne = "Select Top 1 " + sSelect + " from up_limit " + sWhereTemp
        Catch ex As Exception
            ' Any failure from GetSelectWhere or the string work is rethrown as an
            ' ApplicationException, keeping the message and the original as its inner exception.
            Throw New ApplicationException(ex.Message, ex)
        Finally
        End Try
    End Function
#End Region

#Region "GetMore  不定查询"
    Public Function GetMoreString(ByVal sSelect As String, ByVal sWhere As String) As String
        Return GetMore(sSelect, sWhere, Nothing, Nothing)
    End Function
    Public Function GetMoreString(ByVal sSelect As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Return GetMore(sSelect, Nothing, sFieldList, sValueList)
    End Function
    ''' <summary>
    ''' Uses the same where-clause rules as GetOne, but without Top 1, so every matching row comes
    ''' back.
    ''' </summary>
    Private Function GetMore(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim sWhereTemp As String = ""
        Try
            If sWhere Is Nothing Then
                sWhereTemp = SharedTools.GetSelectWhere(sFieldList, sValueList)
            Else
                If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
                    sWhereTemp = " Where " + sWhere
                Else
                    sWhereTemp = sWhere
                End If
            End If
            GetMore = "Select  " + sSelect + " from up_limit " + sWhereTemp
        Catch ex As Exception
            Throw New ApplicationException(ex.Message, ex)
        Finally
        End Try
    End Function
#End Region
#Region "Convert 根据DataRow转化为Info"
    ''' <summary>
    ''' Loads this instance in place from the row and returns Me, not a new object. Column names are
    ''' lowercased to find properties, and columns with no matching property are ignored. The result
    ''' is Nothing when no column matched or the row is Nothing.
    ''' </summary>
    Public Function Convert(ByVal dRow As DataRow) As up_limitInfo
        If dRow Is Nothing Then Return Nothing
        Dim info As System.Reflection.PropertyInfo
        Dim myValue As infoBase
        Dim dFind As Boolean = False
        Dim dcolumn As DataColumn
        For Each dcolumn In dRow.Table.Columns
            info = Me.GetType.GetProperty(LCase(dcolumn.ColumnName))
            If info IsNot Nothing Then
                myValue = CType(info.GetValue(Me, Nothing), infoBase)
                ' Value and old value get the same reading, and the flag is cleared, so a freshly
                ' loaded record reports no pending changes.
                myValue.value = dRow(myValue.fieldName)
                myValue.oldvalue = dRow(myValue.fieldName)
                myValue.isChanged = False
                myValue.visible = True
                dFind = True
            End If
        Next
        If dFind Then
            Return Me
        Else
            Return Nothing
        End If
    End Function
#End Region

#Region "Convert 根据Reader转化为Info"
    ''' <summary>
    ''' Each entry is read late-bound through its .name and .value members. Entries whose name
    ''' matches no property are skipped, the same way unmatched columns are skipped for a DataRow.
    ''' </summary>
    Public Function Convert(ByVal Reader As ArrayList) As up_limitInfo
        If Reader Is Nothing Then Return Nothing
        Dim info As System.Reflection.PropertyInfo
        Dim myValue As infoBase
        Dim dFind As Boolean = False
        For Rowi As Integer = 0 To Reader.Count - 1
            info = Me.[GetType]().GetProperty(LCase(Reader(Rowi).name))
            If info IsNot Nothing Then
                myValue = CType(info.GetValue(Me, Nothing), infoBase)
                myValue.value = Reader(Rowi).value
                myValue.oldvalue = Reader(Rowi).value
                myValue.isChanged = False
                myValue.visible = True
                dFind = True
            End If
        Next
        If dFind Then
            Return Me
        Else
            Return Nothing
        End If
    End Function
#End Region

#Region "Convert 根据Info的数值到dRow"
    ''' <summary>
    ''' Copies values from the given info, not from Me, into the row's columns. Only columns whose
    ''' lowercased name matches a property are written, and each value first goes through
    ''' SharedTools.ReturnValue.
    ''' </summary>
    Public Sub Convert(ByVal _up_limitInfo As up_limitInfo, ByRef dRow As DataRow)
        If dRow Is Nothing Then Return
        Dim info As System.Reflection.PropertyInfo
        Dim myValue As infoBase
        Dim dFind As Boolean = False
        Dim dcolumn As DataColumn
        For Each dcolumn In dRow.Table.Columns
            info = _up_limitInfo.GetType.GetProperty(LCase(dcolumn.ColumnName))
            If info IsNot Nothing Then
                myValue = CType(info.GetValue(_up_limitInfo, Nothing), infoBase)
                dRow(myValue.fieldName) = SharedTools.ReturnValue(myValue.value)
            End If
        Next
    End Sub
#End Region

#Region "SetValue 根据属性名设置属性值"
    ''' <summary>
    ''' Sets only the first property whose name matches, ignoring case. An unknown name is silently
    ''' ignored.
    ''' </summary>
    Public Sub SetValue(ByVal sName As String, ByVal value As Object)
        Dim ainfo As System.Reflection.PropertyInfo
        For Each ainfo In Me.[GetType]().GetProperties()
            If UCase(ainfo.Name) = UCase(sName) Then
                Dim myValue As infoBase = CType(ainfo.GetValue(Me, Nothing), infoBase)
                myValue.value = value
                Exit For
            End If
        Next
    End Sub
#End Region

#Region "AcceptChanges 接收改变"
    ''' <summary>
    ''' Makes the current values the new baseline for comparisons by copying each value into
    ''' oldvalue. The flags are not touched here. Every public property is cast to infoBase, so a
    ''' property of any other type would make this throw.
    ''' </summary>
    Public Sub AcceptChanges()
        Dim ainfo As System.Reflection.PropertyInfo
        For Each ainfo In Me.[GetType]().GetProperties()
            Dim myValue As infoBase = CType(ainfo.GetValue(Me, Nothing), infoBase)
            myValue.oldvalue = myValue.value
        Next
    End Sub
#End Region

#Region "GetOnlyidAnd"
    ''' <summary>
    ''' The condition comes from the key names in GetOnlyId, so it always follows the current pid
    ''' and id values.
    ''' </summary>
    Public Function GetOnlyidAnd() As String
        Return SharedTools.MakeOnlyidString(Me, Me.GetOnlyId())
    End Function
#End Region

#Region "iFExistInTab 判断 oTab 是不是存在与Info相一致"
    ''' <summary>
    ''' Returns True whenever oTab exists and holds at least one row, without looking at the row
    ''' contents.
    ''' </summary>
    Public Function iFExistInTab(ByVal oTab As DataTable) As Boolean
        Dim IBack As Boolean = False
        If oTab Is Nothing Then Return IBack
        If oTab.Rows.Count <= 0 Then Return IBack
        Return True
    End Function
#End Region

#Region "CheckString 判断语法"
    ''' <summary>
    ''' Returns 'Y' when a row with the same key exists, so its result decides between CheckHaveRun
    ''' and CheckNoHaveRun.
    ''' </summary>
    Public Function CheckString() As String
        Return "Select Top 1 'Y' from  " + Me.TableName() + " Where " + Me.GetOnlyidAnd()
    End Function
#End Region

#Region "CheckHaveRun 判断后运行"
    Public Function CheckHaveRun() As String
        ' With two string arguments this resolves to the shorter UpdateString overload, so the
        ' pid/id field list from GetOnlyId becomes sWhereFieldList and nothing is excluded.
        Return Me.UpdateString(Me.GetOnlyId, "")
    End Function
#End Region

#Region "CheckNoHaveRun 判断后运行"
    ''' <summary>
    ''' With two strings this resolves to the shorter InsertString overload. "pid,id" becomes
    ''' sOnlyidList, nothing is excluded, and the stamp and onlyid are refreshed by default.
    ''' </summary>
    Public Function CheckNoHaveRun() As String
        Return Me.InsertString(Me.GetOnlyId, "")
    End Function
#End Region

#Region "CopyValuesToMe  把其他的数值赋值到我这里"
    ''' <summary>
    ''' Accepts any object and copies each of its infoBase properties whose name matches one of
    ''' ours. Its other properties are skipped. Only the values change, so our field names and flags
    ''' are left as they are.
    ''' </summary>
    Public Sub CopyValuesToMe(ByVal oInfo As Object)
        If oInfo Is Nothing Then Return
        Dim oItem As infoBase
        Dim ainfo As System.Reflection.PropertyInfo
        For Each ainfo In oInfo.GetType().GetProperties()
            oItem = TryCast(ainfo.GetValue(oInfo, Nothing), infoBase)
            If oItem IsNot Nothing Then
                SetValue(oItem.name, oItem.value)
            End If
        Next
    End Sub
#End Region

#Region "获取主键ID"
    ''' <summary>
    ''' Lists the key columns in order: SetOnlyId joins them in this order, and GetOnlyidAnd,
    ''' CheckHaveRun and CheckNoHaveRun depend on this same list.
    ''' </summary>
    Public Function GetOnlyId() As String
        Return "pid,id"
    End Function
#End Region

End Class
