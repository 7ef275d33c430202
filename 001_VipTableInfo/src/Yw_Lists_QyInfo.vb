Imports System.Reflection
Imports VipTableinfo.SharedTools
<Serializable()> _
Public Class Yw_Lists_QyInfo

    ''' <summary>
    ''' Each field holds the InfoBase wrapper for one column. Both constructors create all twelve,
    ''' and every public property returns one of them, which the reflection loops below rely on.
    ''' </summary>
    Private _qyid As InfoBase
    Private _ywgroupid As InfoBase
    Private _ywtype As InfoBase
    Private _ywitemid As InfoBase
    Private _tag As InfoBase
    Private _id As InfoBase
    Private _ms As InfoBase
    Private _valuemain As InfoBase
    Private _chgdate As InfoBase
    Private _chgtime As InfoBase
    Private _chgmode As InfoBase
    Private _onlyid As InfoBase
    '发生事件接口声明*****************************************************
    <NonSerialized()> Public Event ValueChanging(ByVal FieldName As String, ByVal value As Object)
    <NonSerialized()> Public Event ValueChanged(ByVal FieldName As String, ByVal value As Object)
    '***************************************************************************
    '为所有的Info建立事件
    Private Sub AddEvent()
        ' Handlers are attached only to the InfoBase instances present when this runs. An instance
        ' assigned later through a property setter is not forwarded to these events.
        Dim oInfoBase As InfoBase = Nothing
        Dim PInfo As PropertyInfo
        For Each PInfo In Me.GetType.GetProperties
            ' TryCast yields Nothing for any property that is not an InfoBase, so such a property
            ' is skipped instead of throwing.
            oInfoBase = TryCast(PInfo.GetValue(Me, Nothing), InfoBase)
            If Not oInfoBase Is Nothing Then
                AddHandler oInfoBase.ValueChanging, AddressOf VChanging
                AddHandler oInfoBase.ValueChanged, AddressOf VChanged
            End If
        Next PInfo
    End Sub
    Private Sub VChanging(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanging(FieldName, value)
    End Sub
    Private Sub VChanged(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanged(FieldName, value)
    End Sub
    Property qyid() As InfoBase
        Get
            Return _qyid
        End Get
        Set(ByVal Value As InfoBase)
            _qyid = Value
        End Set
    End Property
    Property ywgroupid() As InfoBase
        Get
            Return _ywgroupid
        End Get
        Set(ByVal Value As InfoBase)
            _ywgroupid = Value
        End Set
    End Property
    Property ywtype() As InfoBase
        Get
            Return _ywtype
        End Get
        Set(ByVal Value As InfoBase)
            _ywtype = Value
        End Set
    End Property
    Property ywitemid() As InfoBase
        Get
            Return _ywitemid
        End Get
        Set(ByVal Value As InfoBase)
            _ywitemid = Value
        End Set
    End Property
    Property tag() As InfoBase
        Get
            Return _tag
        End Get
        Set(ByVal Value As InfoBase)
            _tag = Value
        End Set
    End Property
    Property id() As InfoBase
        Get
            Return _id
        End Get
        Set(ByVal Value As InfoBase)
            _id = Value
        End Set
    End Property
    Property ms() As InfoBase
        Get
            Return _ms
        End Get
        Set(ByVal Value As InfoBase)
            _ms = Value
        End Set
    End Property
    Property valuemain() As InfoBase
        Get
            Return _valuemain
        End Get
        Set(ByVal Value As InfoBase)
            _valuemain = Value
        End Set
    End Property
    Property chgdate() As InfoBase
        Get
            Return _chgdate
        End Get
        Set(ByVal Value As InfoBase)
            _chgdate = Value
        End Set
    End Property
    Property chgtime() As InfoBase
        Get
            Return _chgtime
        End Get
        Set(ByVal Value As InfoBase)
            _chgtime = Value
        End Set
    End Property
    Property chgmode() As InfoBase
        Get
            Return _chgmode
        End Get
        Set(ByVal Value As InfoBase)
            _chgmode = Value
        End Set
    End Property
    Property onlyid() As InfoBase
        Get
            Return _onlyid
        End Get
        Set(ByVal Value As InfoBase)
            _onlyid = Value
        End Set
    End Property

    Public Sub SetDateTime()
        Dim dNow As DateTime = DateTime.Now
        ' The date and time are both taken from the single dNow reading, so they always describe
        ' the same instant.
        _chgdate.value = Format(dNow, "yyyy-MM-dd")
        _chgtime.value = Format(dNow, "HH:mm:ss")
        ' isChanged is reset after the assignments, so the stamp itself is not flagged by that
        ' property as a change.
        _chgdate.isChanged = False
        _chgtime.isChanged = False
    End Sub

    Public Sub SetOnlyId()
        ' The key list comes from GetOnlyId and is split on commas. The values are joined in that
        ' order with no separator: qyid "A1", ywgroupid "G", ywtype "Z", ywitemid "7", tag "Z", id
        ' "3" give "A1GZ7Z3".
        Dim sPk As String = Me.GetOnlyId
        Dim oPk() As String = sPk.Split(","c)
        Dim pk As String
        _onlyid.value = ""
        For Each pk In oPk
            ' Every name in the key list is a property here, so getValue finds it. A key field
            ' whose value is Nothing would make ToString throw.
            _onlyid.value = _onlyid.value + getValue(pk).ToString()
        Next
    End Sub

    Public Sub New()
        _qyid = New InfoBase("qyid", "qyid", "ALL", "qyid")
        _ywgroupid = New InfoBase("ywgroupid", "ywgroupid", "", "ywgroupid")
        _ywtype = New InfoBase("ywtype", "ywtype", "Z", "ywtype")
        _ywitemid = New InfoBase("ywitemid", "ywitemid", "", "ywitemid")
        _tag = New InfoBase("tag", "tag", "Z", "tag")
        _id = New InfoBase("id", "id", "", "id")
        _ms = New InfoBase("ms", "ms", "", "ms")
        _valuemain = New InfoBase("valuemain", "valuemain", "", "valuemain")
        _chgdate = New InfoBase("chgdate", "chgdate", "2000-01-01", "chgdate")
        _chgtime = New InfoBase("chgtime", "chgtime", "00:00:00", "chgtime")
        _chgmode = New InfoBase("chgmode", "chgmode", "N", "chgmode")
        _onlyid = New InfoBase("onlyid", "onlyid", "", "onlyid")
        ' AddEvent must run after every field is created, since it wires only the instances that
        ' exist at that moment.
        Call AddEvent()

    End Sub
    Public Sub New(ByVal dDate As Boolean)
        _qyid = New InfoBase("qyid", "qyid", "ALL", "qyid")
        _ywgroupid = New InfoBase("ywgroupid", "ywgroupid", "", "ywgroupid")
        _ywtype = New InfoBase("ywtype", "ywtype", "Z", "ywtype")
        _ywitemid = New InfoBase("ywitemid", "ywitemid", "", "ywitemid")
        _tag = New InfoBase("tag", "tag", "Z", "tag")
        _id = New InfoBase("id", "id", "", "id")
        _ms = New InfoBase("ms", "ms", "", "ms")
        _valuemain = New InfoBase("valuemain", "valuemain", "", "valuemain")
        _chgdate = New InfoBase("chgdate", "chgdate", "2000-01-01", "chgdate")
        _chgtime = New InfoBase("chgtime", "chgtime", "00:00:00", "chgtime")
        _chgmode = New InfoBase("chgmode", "chgmode", "N", "chgmode")
        _onlyid = New InfoBase("onlyid", "onlyid", "", "onlyid")
        ' Passing True stamps chgdate and chgtime with the current time. Otherwise they keep the
        ' values given in the InfoBase constructor calls above.
        If dDate = True Then Me.SetDateTime()
        Call AddEvent()
    End Sub
    Public Function TableName() As String
        ' The name is padded with a space on each side so callers such as CheckString can
        ' concatenate it directly.
        TableName = " " & "Yw_Lists_Qy" & " "
    End Function

    Public Function clone() As Yw_Lists_QyInfo
        ' This makes a deep copy by binary serialization into memory and back. Constructors do not
        ' run for the copy. Every field object must be serializable, or Serialize throws.
        Dim memStream As New System.IO.MemoryStream
        Dim binaryFormatter As _
        New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter( _
         Nothing, New System.Runtime.Serialization.StreamingContext( _
         System.Runtime.Serialization.StreamingContextStates.Clone))
        binaryFormatter.Serialize(memStream, Me)

        ' The stream must be rewound to its start, or Deserialize would begin reading at the end
        ' of the data just written.
        memStream.Seek(0, System.IO.SeekOrigin.Begin)

        Dim copy As Yw_Lists_QyInfo = _
         CType(binaryFormatter.Deserialize(memStream), Yw_Lists_QyInfo)
        memStream.Close()
        Return copy
    End Function

    ''' <summary>
    ''' Selects which member of a field's InfoBase getValueS returns.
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

    Public Function getValueS(ByVal sName As String, ByVal GetValueOne As ValueOne) As Object
        Dim PInfo As PropertyInfo
        ' Property names are compared case-insensitively, so "QYID" and "qyid" find the same
        ' field. A name that matches no property returns Nothing.
        For Each PInfo In Me.GetType.GetProperties
            If UCase(PInfo.Name) = UCase(sName) Then
                ' CType is used without a check because every public property of this class is an
                ' InfoBase.
                Dim oData As InfoBase = CType(PInfo.GetValue(Me, Nothing), InfoBase)
                Select Case GetValueOne
                    Case ValueOne.Value
                        Return oData.value
                    Case ValueOne.OldValue
                        Return oData.oldvalue
                    Case ValueOne.ValueType
                        Return oData.valueType
                    Case ValueOne.Descriptor
                        Return oData.Descriptor
                    Case ValueOne.FieldName
                        Return oData.fieldName
                    Case ValueOne.Visible
                        Return oData.visible
                    Case ValueOne.IsChanged
                        Return oData.isChanged
                End Select
            End If
        Next PInfo
        Return Nothing
    End Function

    Public Function InsertString(ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        ' The change stamp and the onlyid key are refreshed before MakeDbInsert reads this object,
        ' so the generated text carries them. Pass False to keep the current values.
        If dAutoChgDate = True Then SetDateTime()
        If dAutoOnlyid = True Then SetOnlyId()
        Return MakeDbInsert(Me, Nothing, sOnlyidList, sNoInsert)

    End Function
    Public Function InsertString(ByVal sOnlyId As String, ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate = True Then SetDateTime()
        If dAutoOnlyid = True Then SetOnlyId()
        Return MakeDbInsert(Me, sOnlyId, sOnlyidList, sNoInsert)

    End Function

    Public Function UpdateString(ByVal sUpdateString As String, ByVal sWhereFieldList As String, ByVal sNoUpDate As String, ByVal sWhere As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate = True Then SetDateTime()
        If dAutoOnlyid = True Then SetOnlyId()
        Return MakeDbUpdate(Me, sUpdateString, sWhereFieldList, sNoUpDate, sWhere)
    End Function
    Public Function UpdateString(ByVal sWhereFieldList As String, ByVal sNoUpDate As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate = True Then SetDateTime()
        If dAutoOnlyid = True Then SetOnlyId()
        ' Passing Nothing for the update text and the where clause leaves MakeDbUpdate to work
        ' from sWhereFieldList alone.
        Return MakeDbUpdate(Me, Nothing, sWhereFieldList, sNoUpDate, Nothing)
    End Function
    ''' <summary>
    ''' sWhere is untyped. It is used as a string here, so any value given must convert to one.
    ''' </summary>
    Public Function DeleteString(ByVal sWhere) As String

        Dim sWhere0 As String
        ' If the text holds no "WHERE" in any case and is not empty, a " Where " prefix is added:
        ' "id='3'" becomes "Delete from Yw_Lists_Qy  Where id='3'". An empty string produces the
        ' statement with no condition at all.
        If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
            sWhere0 = " Where " + sWhere
        Else
            sWhere0 = CType(sWhere, String)
        End If
        DeleteString = "Delete from Yw_Lists_Qy " & sWhere0
    End Function
    Public Function GetOneString(ByVal sSelect As String, ByVal sWhere As String) As String
        Return GetOne(sSelect, sWhere)
    End Function
    Public Function GetOneString(ByVal sSelect As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Return GetOne(sSelect, , sFieldList, sValueList)
    End Function
    Public Function GetMoreString(ByVal sSelect As String, ByVal sWhere As String) As String
        Return GetMore(sSelect, sWhere)
    End Function
    Public Function GetMoreString(ByVal sSelect As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Return GetMore(sSelect, , sFieldList, sValueList)
    End Function

    ''' <summary>
    ''' An explicit sWhere takes priority. Only when it is Nothing is the clause built by
    ''' GetSelectWhere from the paired field and value lists. Any failure is rethrown as an
    ''' ApplicationException that keeps the original message and inner exception.
    ''' </summary>
    Private Function GetOne(ByVal sSelect As String, Optional ByVal sWhere As String = Nothing, Optional ByVal sFieldList As String = Nothing, Optional ByVal sValueList As String = Nothing) As String
        Dim sWhere0 As String = ""
        Try
            If sWhere Is Nothing Then
                sWhere0 = GetSelectWhere(sFieldList, sValueList)
            Else
                If UCase(sWhere).Contains("WHERE") = False And sWhere <> "" Then
                    sWhere0 = " Where " & sWhere
                Else
                    sWhere0 = sWhere
                End If
            End If
            ' "Top 1" limits the result to one row. GetMore builds the same statement without this
            ' limit.
            GetOne = "Select Top 1 " & sSelect & " from Yw_Lists_Qy " & sWhere0
        Catch ex As Exception
            Throw New ApplicationException(ex.Message, ex)
        Finally
        End Try
    End Function
    Private Function GetMore(ByVal sSelect As String, Optional ByVal sWhere As String = Nothing, Optional ByVal sFieldList As String = Nothing, Optional ByVal sValueList As String = Nothing) As String
        Dim sWhere0 As String = ""
        Try
            If sWhere Is Nothing Then
                sWhere0 = GetSelectWhere(sFieldList, sValueList)
            Else
                If UCase(sWhere).Contains("WHERE") = False And sWhere <> "" Then
                    sWhere0 = " Where " & sWhere
                Else
                    sWhere0 = sWhere
                End If
            End If
            GetMore = "Select  " & sSelect & " from Yw_Lists_Qy " & sWhere0
        Catch ex As Exception
            Throw New ApplicationException(ex.Message, ex)
        Finally

        End Try
    End Function

    ''' <summary>
    ''' This fills this same instance and returns it, rather than creating a new one. It returns
    ''' Nothing when the row is Nothing or when no column matched a property, and in that case no
    ''' field was touched.
    ''' </summary>
    Public Function Convert(ByVal dRow As DataRow) As Yw_Lists_QyInfo
        If dRow Is Nothing Then
            Convert = Nothing
        Else
            Dim dFind As Boolean = False
            Dim oColumn As DataColumn
            For Each oColumn In dRow.Table.Columns
                ' Column names are lowercased because GetProperty is case-sensitive and all
                ' property names here are lowercase.
                Dim PInfo As PropertyInfo = Me.GetType.GetProperty(LCase(oColumn.ColumnName))
                If Not PInfo Is Nothing Then
                    Dim oData As InfoBase = DirectCast(PInfo.GetValue(Me, Nothing), InfoBase)
                    ' The row is read by the wrapper's fieldName, not by the column name that
                    ' located the property.
                    oData.value = dRow(oData.fieldName)
                    ' value and oldvalue are set to the same data with isChanged cleared, so a
                    ' freshly loaded field starts out unchanged.
                    oData.oldvalue = dRow(oData.fieldName)
                    oData.isChanged = False
                    oData.visible = True
                    dFind = True
                End If
            Next oColumn
            If dFind = True Then
                Return Me
            Else
                Return Nothing
            End If
        End If
    End Function
    ''' <summary>
    ''' Each element is accessed late-bound through its name and value members. Any element lacking
    ''' them fails at run time.
    ''' </summary>
    Public Function Convert(ByVal Reader As ArrayList) As Yw_Lists_QyInfo
        If Reader Is Nothing Then
            Convert = Nothing
        Else
            Dim dFind As Boolean = False
            For i As Integer = 0 To Reader.Count - 1
                Dim PInfo As PropertyInfo = Me.GetType.GetProperty(LCase(Reader(i).name))
                If Not PInfo Is Nothing Then
                    Dim oData As InfoBase = DirectCast(PInfo.GetValue(Me, Nothing), InfoBase)
                    oData.value = Reader(i).value
                    oData.oldvalue = Reader(i).value
                    oData.isChanged = False
                    oData.visible = True
                    dFind = True
                End If
            Next
            If dFind = True Then
                Return Me
            Else
                Return Nothing
            End If
        End If
    End Function
    ''' <summary>
    ''' This is the reverse of the DataRow Convert: each column whose lowercased name is a property
    ''' of the given object receives that field's value after SharedTools.ReturnValue. Other columns
    ''' are left untouched, and a Nothing row is a no-op.
    ''' </summary>
    Public Sub Convert(ByVal _Yw_Lists_QyInfo As Yw_Lists_QyInfo, ByRef dRow As DataRow)
        If dRow Is Nothing Then
            Exit Sub
        Else
            Dim dFind As Boolean = False
            Dim oColumn As DataColumn
            For Each oColumn In dRow.Table.Columns
                Dim PInfo As PropertyInfo = _Yw_Lists_QyInfo.GetType.GetProperty(LCase(oColumn.ColumnName))
                If Not PInfo Is Nothing Then
                    Dim oData As InfoBase = DirectCast(PInfo.GetValue(_Yw_Lists_QyInfo, Nothing), InfoBase)
                    dRow(oData.fieldName) = CType(SharedTools.ReturnValue(oData.value), Object)
                End If
            Next oColumn
        End If
    End Sub
    ''' <summary>
    ''' Matching is case-insensitive and stops at the first match. An unknown name is ignored
    ''' silently.
    ''' </summary>
    Public Sub SetValue(ByVal sName As String, ByVal value As Object)
        Dim PInfo As PropertyInfo
        For Each PInfo In Me.GetType.GetProperties
            If UCase(PInfo.Name) = UCase(sName) Then
                Dim oData As InfoBase = CType(PInfo.GetValue(Me, Nothing), InfoBase)
                oData.value = value
                Exit Sub
            End If
        Next PInfo
    End Sub
    ''' <summary>
    ''' This only copies value into oldvalue for every field. isChanged is left as it is.
    ''' </summary>
    Public Sub AcceptChanges()
        Dim PInfo As PropertyInfo
        For Each PInfo In Me.GetType.GetProperties

            Dim oData As InfoBase = CType(PInfo.GetValue(Me, Nothing), InfoBase)

            oData.oldvalue = oData.value
        Next PInfo
    End Sub

    Public Function GetOnlyidAnd() As String
        Return MakeOnlyidString(Me, GetOnlyId)
    End Function

    ''' <summary>
    ''' The result is True only for a non-null table with at least one row. The row contents are not
    ''' examined.
    ''' </summary>
    Public Function iFExistInTab(ByVal oTab As DataTable) As Boolean
        Dim re As Boolean = False
        If oTab Is Nothing Then
            Return re
        Else
            If oTab.Rows.Count <= 0 Then
                Return re
            Else
                Return True
            End If
        End If
    End Function
    Public Function CheckString() As String
        ' This yields "Select Top 1 'Y' from  Yw_Lists_Qy  Where " followed by the key condition
        ' that MakeOnlyidString builds from the six key fields.
        Return "Select Top 1 'Y' from  " & Me.TableName() & " Where " & GetOnlyidAnd()
    End Function
    Public Function CheckHaveRun() As String
        ' This binds to the two-string UpdateString overload, using the key field list as
        ' sWhereFieldList and excluding no fields. The stamp and onlyid are refreshed first.
        Return Me.UpdateString(GetOnlyId, "")
    End Function
    Public Function CheckNoHaveRun() As String
        ' With two arguments this binds to the first InsertString overload, so the key list is
        ' passed as sOnlyidList and no fields are excluded.
        Return Me.InsertString(Me.GetOnlyId, "")
    End Function

    ''' <summary>
    ''' oInfo can be any object. Its InfoBase properties are copied by each wrapper's name through
    ''' SetValue, so names not found here are ignored, and matching is case-insensitive.
    ''' </summary>
    Public Sub CopyValuesToMe(ByVal oInfo As Object)
        If oInfo Is Nothing Then Exit Sub
        Dim PInfo As PropertyInfo
        For Each PInfo In oInfo.GetType.GetProperties
            Dim oData As InfoBase = TryCast(PInfo.GetValue(oInfo, Nothing), InfoBase)
            If Not oData Is Nothing Then
                Me.SetValue(oData.name, oData.value)
            End If
        Next PInfo
    End Sub
    Public Function GetOnlyId() As String
        ' This is the single source of the key field order, which SetOnlyId, GetOnlyidAnd and the
        ' Check methods all use. The names are joined by bare commas because SetOnlyId splits on
        ' the comma alone.
        Return "qyid" & "," & "ywgroupid" & "," & "ywtype" & "," & "ywitemid" & "," & "tag" & "," & "id"
    End Function

End Class
