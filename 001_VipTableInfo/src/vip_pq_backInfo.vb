Imports VipTableInfo.SharedTools
<System.Serializable()> _
Public Class vip_pq_backInfo
    ''' <summary>
    ''' Selects which attribute of a field's InfoBase getValueS returns; getValue and the other
    ''' getValue* wrappers each pass one of these members.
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
    ''' Raised only by VChanging, which AddEvent subscribes to every InfoBase held by a property, so
    ''' one handler here sees changes to any field along with the field name. NonSerialized keeps
    ''' subscribers out of the stream that clone writes.
    ''' </summary>
    <NonSerialized()> Public Event ValueChanging(ByVal FieldName As String, ByVal value As Object)
    <NonSerialized()> Public Event ValueChanged(ByVal FieldName As String, ByVal value As Object)
#Region "字段"
    ''' <summary>
    ''' Each column is one InfoBase built from four strings. The third argument is empty for every
    ''' field except chgdate and chgtime.
    ''' </summary>
    Private _ny As New InfoBase("ny", "ny"               ,""               ,"ny")
    Private _time As New InfoBase("time", "time"             ,""               ,"time")
    Private _sc As New InfoBase("sc", "sc"               ,""               ,"sc")
    Private _lsh As New InfoBase("lsh", "lsh"              ,""               ,"lsh")
    Private _skj As New InfoBase("skj", "skj"              ,""               ,"skj")
    Private _sky As New InfoBase("sky", "sky"              ,""               ,"sky")
    Private _ywid As New InfoBase("ywid", "ywid"             ,""               ,"ywid")
    Private _pqid As New InfoBase("pqid", "pqid"             ,""               ,"pqid")
    Private _onlyid As New InfoBase("onlyid", "onlyid"           ,""               ,"onlyid")
    Private _chgdate As New InfoBase("chgdate", "chgdate"          ,"2000-01-01"     ,"chgdate")
    Private _chgtime As New InfoBase("chgtime", "chgtime"          ,"00:00:00"       ,"chgtime")
    Private _chgmode As New InfoBase("chgmode", "chgmode"          ,""               ,"chgmode")
#End Region
#Region "增加动态值改变事件"
    ''' <summary>
    ''' Scans every public property, and TryCast skips any that does not hold an InfoBase. Handlers
    ''' attach to the instances held at this moment, so an InfoBase assigned later through a
    ''' property setter is not wired to the forwarding events.
    ''' </summary>
    Private Sub AddEvent()
        Dim io As InfoBase = Nothing
        For Each fi As Reflection.PropertyInfo In Me.GetType().GetProperties()
            io = TryCast(fi.GetValue(Me, Nothing), InfoBase)
            If Not io Is Nothing Then
                AddHandler io.ValueChanging, AddressOf VChanging
                AddHandler io.ValueChanged, AddressOf VChanged
            End If
        Next
    End Sub
    ''' <summary>
    ''' Forwards a field's own event unchanged, so listeners attach once to this object instead of
    ''' to twelve fields.
    ''' </summary>
    Private Sub VChanging(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanging(FieldName, value)
    End Sub
    Private Sub VChanged(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanged(FieldName, value)
    End Sub
#End Region
#Region "属性"
    ''' <summary>
    ''' Every setter replaces the whole InfoBase object rather than its value, so the replacement
    ''' carries its own metadata and no handlers from AddEvent.
    ''' </summary>
    Public Property ny() As InfoBase
        Get
            Return _ny
        End Get
        Set(ByVal Value As InfoBase)
            _ny = Value
        End Set
    End Property
    Public Property time() As InfoBase
        Get
            Return _time
        End Get
        Set(ByVal Value As InfoBase)
            _time = Value
        End Set
    End Property
    Public Property sc() As InfoBase
        Get
            Return _sc
        End Get
        Set(ByVal Value As InfoBase)
            _sc = Value
        End Set
    End Property
    Public Property lsh() As InfoBase
        Get
            Return _lsh
        End Get
        Set(ByVal Value As InfoBase)
            _lsh = Value
        End Set
    End Property
    Public Property skj() As InfoBase
        Get
            Return _skj
        End Get
        Set(ByVal Value As InfoBase)
            _skj = Value
        End Set
    End Property
    Public Property sky() As InfoBase
        Get
            Return _sky
        End Get
        Set(ByVal Value As InfoBase)
            _sky = Value
        End Set
    End Property
    Public Property ywid() As InfoBase
        Get
            Return _ywid
        End Get
        Set(ByVal Value As InfoBase)
            _ywid = Value
        End Set
    End Property
    Public Property pqid() As InfoBase
        Get
            Return _pqid
        End Get
        Set(ByVal Value As InfoBase)
            _pqid = Value
        End Set
    End Property
    Public Property onlyid() As InfoBase
        Get
            Return _onlyid
        End Get
        Set(ByVal Value As InfoBase)
            _onlyid = Value
        End Set
    End Property
    Public Property chgdate() As InfoBase
        Get
            Return _chgdate
        End Get
        Set(ByVal Value As InfoBase)
            _chgdate = Value
        End Set
    End Property
    Public Property chgtime() As InfoBase
        Get
            Return _chgtime
        End Get
        Set(ByVal Value As InfoBase)
            _chgtime = Value
        End Set
    End Property
    Public Property chgmode() As InfoBase
        Get
            Return _chgmode
        End Get
        Set(ByVal Value As InfoBase)
            _chgmode = Value
        End Set
    End Property

#End Region
    '设置修改时间
    Public Sub SetDateTime()
        ' Reads the clock once so the date and the time come from the same instant. With "HH" the
        ' hour is on a 24-hour clock, so 2 PM is written as "14:00:00".
        Dim dNow As DateTime = DateTime.Now
        Me._chgdate.value = Format(dNow, "yyyy-MM-dd")
        Me._chgtime.value = Format(dNow, "HH:mm:ss")
        ' Stamping leaves both isChanged flags False, whatever the value assignments above did to
        ' them.
        Me._chgdate.isChanged = False
        Me._chgtime.isChanged = False
    End Sub
    '设置唯一标识
    Public Sub SetOnlyId()
        ' The key list from GetOnlyId fixes both which fields make up onlyid and their order: ny,
        ' sc, skj, sky, pqid, lsh.
        Dim arr() As String = GetOnlyId().Split(","c)
        ' The value is cleared first so repeated calls rebuild the key instead of appending to the
        ' old one. Each field's value is then appended with no separator.
        Me._onlyid.value = ""
        For Each sStr As String In arr
            Me._onlyid.value += getValue(sStr).ToString
        Next
    End Sub
    Public Sub New()
        ' Wiring happens only in constructors, so a field-level change can reach ValueChanging and
        ' ValueChanged only after construction.
        AddEvent()
    End Sub
    Public Sub New(ByVal dDate As Boolean)
        ' SetDateTime runs before AddEvent, so stamping at construction raises no forwarded
        ' events.
        If dDate Then
            SetDateTime()
        End If
        AddEvent()
    End Sub
    Public Function TableName() As String
        ' The leading and trailing spaces let CheckString concatenate the name directly between
        ' SQL keywords.
        Return " vip_pq_back "
    End Function
#Region "Clone实体"
    ''' <summary>
    ''' Makes a deep copy by round-tripping through BinaryFormatter in memory. The copy's InfoBase
    ''' objects are separate from this instance's. Deserialization does not run New, so AddEvent is
    ''' not called for the copy, and event subscribers are not serialized.
    ''' </summary>
    Public Function clone() As vip_pq_backInfo
        Dim ms As New System.IO.MemoryStream
        Dim context As New System.Runtime.Serialization.StreamingContext(System.Runtime.Serialization.StreamingContextStates.Clone)
        Dim serializer As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter(Nothing, context)
        serializer.Serialize(ms, Me)
        ' The stream must be rewound after writing, or Deserialize would start reading at the end
        ' of the data.
        ms.Seek(0, IO.SeekOrigin.Begin)
        clone = CType(serializer.Deserialize(ms), vip_pq_backInfo)
        ms.Close()
        Return clone
    End Function
#End Region
#Region "常用函数"
#Region "获取某个数据项"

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
    ''' Matches property names with UCase on both sides, so "LSH" and "lsh" find the same field. An
    ''' unknown name falls through the loop and returns Nothing. The Select Case has one branch for
    ''' each ValueOne member.
    ''' </summary>
    Public Function getValueS(ByVal sName As String, ByVal GetValueOne As ValueOne) As Object
        Dim io As InfoBase
        For Each fi As Reflection.PropertyInfo In Me.GetType().GetProperties()
            If UCase(fi.Name) = UCase(sName) Then

                ' DirectCast throws if the matching property does not hold an InfoBase. Every
                ' public property of this class holds one.
                io = DirectCast(fi.GetValue(Me, Nothing), InfoBase)
                Select Case GetValueOne
                    Case ValueOne.Value
                        Return io.value
                    Case ValueOne.OldValue
                        Return io.oldValue
                    Case ValueOne.ValueType
                        Return io.valueType
                    Case ValueOne.Descriptor
                        Return io.Descriptor
                    Case ValueOne.FieldName
                        Return io.fieldName
                    Case ValueOne.Visible
                        Return io.visible
                    Case ValueOne.IsChanged
                        Return io.isChanged
                End Select
            End If
        Next
        Return Nothing
    End Function
#End Region
#Region "插入"
    ''' <summary>
    ''' Before the statement is built, the change stamp and the concatenated onlyid are refreshed by
    ''' default. This overload passes Nothing where the other passes an explicit sOnlyId.
    ''' </summary>
    Public Function InsertString(ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then
            SetDateTime()
        End If
        If dAutoOnlyid Then
            SetOnlyId()
        End If
        Return MakeDbInsert(Me, Nothing, sOnlyidList, sNoInsert)
    End Function
    Public Function InsertString(ByVal sOnlyId As String, ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then
            SetDateTime()
        End If
        If dAutoOnlyid Then
            SetOnlyId()
        End If
        Return MakeDbInsert(Me, sOnlyId, sOnlyidList, sNoInsert)
    End Function
#End Region
#Region "更新"
    ''' <summary>
    ''' Uses the same stamping and key refresh as InsertString. This overload passes a
    ''' caller-supplied update text and WHERE clause to MakeDbUpdate. The shorter overload passes
    ''' Nothing for both.
    ''' </summary>
    Public Function UpdateString(ByVal sUpdateString As String, ByVal sWhereFieldList As String, ByVal sNoUpDate As String, ByVal sWhere As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then
            SetDateTime()
        End If
        If dAutoOnlyid Then
            SetOnlyId()
        End If
        Return MakeDbUpdate(Me, sUpdateString, sWhereFieldList, sNoUpDate, sWhere)
    End Function
    Public Function UpdateString(ByVal sWhereFieldList As String, ByVal sNoUpDate As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then
            SetDateTime()
        End If
        If dAutoOnlyid Then
            SetOnlyId()
        End If
        Return MakeDbUpdate(Me, Nothing, sWhereFieldList, sNoUpDate, Nothing)
    End Function
#End Region
#Region "删除"

    ''' <summary>
    ''' sWhere is untyped and concatenated as given. If it is non-empty and does not contain "WHERE"
    ''' in any letter case, the keyword is prepended: "lsh='5'" becomes "Delete from vip_pq_back
    ''' Where lsh='5'". Both an empty string and Nothing leave the statement with no condition.
    ''' </summary>
    Public Function DeleteString(ByVal sWhere) As String
        Dim sWhereString As String
        ' Because the operator is And rather than AndAlso, both comparisons always run.
        ' UCase(Nothing) gives "", and in VB Nothing <> "" is False.
        If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
            sWhereString = " Where " + sWhere
        Else
            sWhereString = sWhere
        End If
        Return "Delete from vip_pq_back " + sWhereString
    End Function
#End Region
#Region "获取某一条的检索字符串"
    Public Function GetOneString(ByVal sSelect As String, ByVal sWhere As String) As String
        Return GetOne(sSelect, sWhere, Nothing, Nothing)
    End Function
    Public Function GetOneString(ByVal sSelect As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Return GetOne(sSelect, Nothing, sFieldList, sValueList)
    End Function
#End Region
#Region "获取具体listTable"
    Public Function GetMoreString(ByVal sSelect As String, ByVal sWhere As String) As String
        Return GetMore(sSelect, sWhere, Nothing, Nothing)
    End Function
    Public Function GetMoreString(ByVal sSelect As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Return GetMore(sSelect, Nothing, sFieldList, sValueList)
    End Function
#End Region
#Region "内部共通函数"
    ''' <summary>
    ''' Only when sWhere is Nothing is the condition built by GetSelectWhere from the parallel field
    ''' and value lists. An empty string is used as is. Top 1 is SQL Server syntax, so the statement
    ''' returns at most one row.
    ''' </summary>
    Private Function GetOne(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim Reval As String, sWhereString As String = ""
        Try
            If sWhere Is Nothing Then
                sWhereString = GetSelectWhere(sFieldList, sValueList)
            Else
                If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
                    sWhereString = " Where " + sWhere
                Else
                    sWhereString = sWhere
                End If
            End If
            Reval = "Select Top 1 " + sSelect + " from vip_pq_back " + sWhereString
            Return Reval
        Catch ex As Exception
            ' Any failure is rethrown as ApplicationException with the same message, and the
            ' original is kept as the inner exception.
            Throw New ApplicationException(ex.Message, ex)
        Finally

        End Try
    End Function
    ''' <summary>
    ''' Follows the same WHERE rules as GetOne, but without Top, so every matching row is selected.
    ''' </summary>
    Private Function GetMore(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim Reval As String, sWhereString As String = ""
        Try
            If sWhere Is Nothing Then
                sWhereString = GetSelectWhere(sFieldList, sValueList)
            Else
                If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
                    sWhereString = " Where " + sWhere
                Else
                    sWhereString = sWhere
                End If
            End If
            Reval = "Select  " + sSelect + " from vip_pq_back " + sWhereString
            Return Reval
        Catch ex As Exception
            Throw New ApplicationException(ex.Message, ex)
        Finally

        End Try
    End Function
#End Region
#Region "将一行转化成类  重载方式Reader"
    ''' <summary>
    ''' Fills this instance in place and returns Me, not a new object. A column name is lowercased
    ''' to find a property, so column "LSH" maps to lsh and unmatched columns are skipped. The value
    ''' is then read from the column named by io.fieldName, not from dc.ColumnName.
    ''' </summary>
    Public Function Convert(ByVal dRow As System.Data.DataRow) As vip_pq_backInfo
        If dRow Is Nothing Then Return Nothing
        Dim dFind As Boolean = False
        For Each dc As System.Data.DataColumn In dRow.Table.Columns
            Dim pi As Reflection.PropertyInfo = Me.GetType().GetProperty(LCase(dc.ColumnName))
            If Not pi Is Nothing Then
                Dim io As InfoBase = DirectCast(pi.GetValue(Me, Nothing), InfoBase)
                io.value = dRow(io.fieldName)
                ' Setting oldvalue equal to value and clearing isChanged makes the loaded row the
                ' unchanged baseline. Returns Nothing when no column matched any property.
                io.oldvalue = dRow(io.fieldName)
                io.isChanged = False
                io.visible = True
                dFind = True
            End If
        Next
        If dFind Then
            Return Me
        Else
            Return Nothing
        End If

    End Function
        ''' <summary>
        ''' Uses late binding to read .name and .value from each ArrayList element, so an element
        ''' without those members fails at run time. Matching and the baseline reset work as in the
        ''' DataRow overload.
        ''' </summary>
        Public Function Convert(ByVal Reader As System.Collections.ArrayList) As vip_pq_backInfo
            If Reader Is Nothing Then Return Nothing
            Dim dFind As Boolean = False
            For i As Integer = 0 To Reader.Count - 1
                Dim pi As Reflection.PropertyInfo = Me.GetType().GetProperty(LCase(Reader(i).name))
                If Not pi Is Nothing Then
                    Dim io As InfoBase = DirectCast(pi.GetValue(Me, Nothing), InfoBase)
                    io.value = Reader(i).value
                    io.oldvalue = Reader(i).value
                    io.isChanged = False
                    io.visible = True
                    dFind = True
                End If
            Next
            If dFind Then
                Return Me
            Else
                Return Nothing
            End If

        End Function
    ''' <summary>
    ''' Works in the reverse direction: copies values from the given info into the row, only for
    ''' columns the row's table already has. Each value passes through ReturnValue before
    ''' assignment.
    ''' </summary>
    Public Sub Convert(ByVal _vip_pq_backInfo As vip_pq_backInfo, ByRef dRow As System.Data.DataRow)
        If dRow Is Nothing Then
            Exit Sub
        Else
            Dim dFind As Boolean = False
            For Each dc As System.Data.DataColumn In dRow.Table.Columns
                Dim pi As Reflection.PropertyInfo = _vip_pq_backInfo.GetType().GetProperty(LCase(dc.ColumnName))
                If Not pi Is Nothing Then
                    Dim io As InfoBase = DirectCast(pi.GetValue(_vip_pq_backInfo, Nothing), InfoBase)
                    dRow(io.fieldName) = ReturnValue(io.value)
                End If
            Next
        End If
    End Sub
#End Region
#End Region
#Region "赋值"
    ''' <summary>
    ''' The name match ignores case and stops at the first hit. An unknown name is silently ignored.
    ''' Only value is assigned; any change tracking is left to InfoBase.
    ''' </summary>
    Public Sub SetValue(ByVal sName As String, ByVal value As Object)
        Dim io As InfoBase
        For Each fi As Reflection.PropertyInfo In Me.GetType().GetProperties()
            If UCase(fi.Name) = UCase(sName) Then
                io = DirectCast(fi.GetValue(Me, Nothing), InfoBase)
                io.value = value
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Makes the current values the new baseline for every property by copying value into oldValue.
    ''' isChanged is not touched here.
    ''' </summary>
    Public Sub AcceptChanges()
        Dim io As InfoBase

        For Each fi As Reflection.PropertyInfo In Me.GetType().GetProperties()
            io = DirectCast(fi.GetValue(Me, Nothing), InfoBase)
            io.oldValue = io.value
        Next
    End Sub
#End Region
#Region "原来通用类兼容"
    Public Function GetOnlyidAnd() As String
        Return MakeOnlyidString(Me, Me.GetOnlyId)
    End Function
    ''' <summary>
    ''' Returns True whenever the table exists and has at least one row; its contents are never
    ''' examined.
    ''' </summary>
    Public Function iFExistInTab(ByVal oTab As System.Data.DataTable) As Boolean
        Dim iReval As Boolean = False
        If oTab Is Nothing Then Return iReval
        If oTab.Rows.Count <= 0 Then Return iReval
        Return True
    End Function
    Public Function CheckString() As String
        ' Builds an existence probe that yields 'Y' when a row matches the key condition from
        ' GetOnlyidAnd, e.g. "Select Top 1 'Y' from   vip_pq_back  Where ...".
        Return "Select Top 1 'Y' from  " + TableName() + " Where " + GetOnlyidAnd()
    End Function
    Public Function CheckHaveRun() As String
        ' Resolves to the four-argument UpdateString overload with the key list as sWhereFieldList
        ' and an empty exclusion list. The defaults still re-stamp the time and rebuild onlyid.
        Return UpdateString(GetOnlyId, "")
    End Function
    Public Function CheckNoHaveRun() As String
        ' With two strings, only the first InsertString overload fits, so the key list goes in as
        ' sOnlyidList.
        Return InsertString(GetOnlyId, "")
    End Function
    ''' <summary>
    ''' oInfo is untyped, so the source can be any object. Each InfoBase property it holds is copied
    ''' by its io.name through SetValue. Names with no matching property here are dropped, and
    ''' properties that do not hold an InfoBase are skipped by TryCast.
    ''' </summary>
    Public Sub CopyValuesToMe(ByVal oInfo)
        If oInfo Is Nothing Then Exit Sub
        Dim io As InfoBase
        For Each fi As Reflection.PropertyInfo In oInfo.GetType().GetProperties()
            io = TryCast(fi.GetValue(oInfo, Nothing), InfoBase)
            If Not io Is Nothing Then
                SetValue(io.name, io.Value)
            End If
        Next
    End Sub
#Region "获取Info唯一标识"
    ''' <summary>
    ''' The comma-separated order here drives SetOnlyId's concatenation, GetOnlyidAnd, and the key
    ''' lists passed by CheckHaveRun and CheckNoHaveRun.
    ''' </summary>
    Public Function GetOnlyId() As String
        Return "ny,sc,skj,sky,pqid,lsh"
    End Function
#End Region
#End Region
End Class
