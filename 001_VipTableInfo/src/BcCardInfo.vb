' Holds one row of the BcCard table as a set of InfoBase objects, each exposed by a public
' property of the same name, and builds SQL text for that row. Lookup, SetValue, Convert,
' AcceptChanges and CopyValuesToMe all find these objects by reflecting over the class's
' properties and matching names without regard to case. Before an insert or update string is
' built, chgdate and chgtime are stamped with the current time and onlyid is rebuilt from the key
' fields named by GetOnlyId; the object is then handed to SharedTools. Change events from each
' InfoBase are re-raised through this class's own events once a constructor has wired them up.
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Runtime.Serialization


<Serializable()> _
Public Class BcCardInfo
    ''' <summary>
    ''' Each field holds one column. The property with the same name is the only way the
    ''' reflection-based methods reach it, so a new column needs both a field and a matching
    ''' InfoBase property.
    ''' </summary>
    Private _No1 As New InfoBase("no1", "no1", "ALL_", "No1")
    Private _ny As New InfoBase("ny", "ny", "", "ny")
    Private _sx As New InfoBase("sx", "sx", 0, "sx")
    Private _id As New InfoBase("id", "id", "", "id")
    Private _mc As New InfoBase("mc", "mc", "", "mc")
    Private _xz As New InfoBase("xz", "xz", "", "xz")
    Private _syje As New InfoBase("syje", "syje", 0, "syje")
    Private _bcje As New InfoBase("bcje", "bcje", 0, "bcje")
    Private _bchje As New InfoBase("bchje", "bchje", 0, "bchje")
    Private _ctime As New InfoBase("ctime", "ctime", "", "ctime")
    Private _blr As New InfoBase("blr", "blr", "", "blr")
    Private _czy As New InfoBase("czy", "czy", "", "czy")
    Private _cs As New InfoBase("cs", "cs", 0, "cs")
    Private _ifdel As New InfoBase("ifdel", "ifdel", "N", "ifdel")
    Private _ifdelyy As New InfoBase("ifdelyy", "ifdelyy", "无", "ifdelyy")
    Private _onlyid As New InfoBase("onlyid", "onlyid", "", "onlyid")
    Private _chgdate As New InfoBase("chgdate", "chgdate", "2000-01-01", "chgdate")
    Private _chgtime As New InfoBase("chgtime", "chgtime", "00:00:00", "chgtime")
    Private _chgmode As New InfoBase("chgmode", "chgmode", "N", "chgmode")


''' <summary>
''' NonSerialized keeps subscribers to these events out of the binary stream that clone writes, so a
''' clone starts with no outside listeners.
''' </summary>
<NonSerialized()> Public Event ValueChanging(ByVal FieldName As String, ByVal value As Object)
<NonSerialized()> Public Event ValueChanged(ByVal FieldName As String, ByVal value As Object)

    ''' <summary>
    ''' Subscribes to the InfoBase objects that the properties return at this moment. TryCast skips
    ''' any property that does not return an InfoBase. An InfoBase assigned later through a property
    ''' setter is not wired, so its changes are not forwarded.
    ''' </summary>
    Private Sub AddEvent()
        Dim Info As InfoBase = Nothing
        Dim i As Reflection.PropertyInfo
        For Each i In Me.GetType.GetProperties
            Info = TryCast(i.GetValue(Me, Nothing), InfoBase)
            If Info Is Nothing = False Then
                AddHandler Info.ValueChanging, AddressOf VChanging
                AddHandler Info.ValueChanged, AddressOf VChanged
            End If
        Next
    End Sub
    ''' <summary>
    ''' Re-raises a field's event unchanged, so a listener on this class sees every field under the
    ''' field's own name.
    ''' </summary>
    Private Sub VChanging(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanging(FieldName, value)
    End Sub
    Private Sub VChanged(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanged(FieldName, value)
    End Sub

''' <summary>
''' The setter replaces the whole InfoBase object rather than its value.
''' </summary>
Public Property no1() As InfoBase
    Get
        Return Me._No1
    End Get
    Set(ByVal Value As InfoBase)
        Me._No1 = Value
    End Set
End Property

Public Property ny() As InfoBase
    Get
        Return Me._ny
    End Get
    Set(ByVal Value As InfoBase)
        Me._ny = Value
    End Set
End Property

Public Property sx() As InfoBase
    Get
        Return Me._sx
    End Get
    Set(ByVal Value As InfoBase)
        Me._sx = Value
    End Set
End Property

Public Property id() As InfoBase
    Get
        Return Me._id
    End Get
    Set(ByVal Value As InfoBase)
        Me._id = Value
    End Set
End Property

Public Property mc() As InfoBase
    Get
        Return Me._mc
    End Get
    Set(ByVal Value As InfoBase)
        Me._mc = Value
    End Set
End Property

Public Property xz() As InfoBase
    Get
        Return Me._xz
    End Get
    Set(ByVal Value As InfoBase)
        Me._xz = Value
    End Set
End Property

Public Property syje() As InfoBase
    Get
        Return Me._syje
    End Get
    Set(ByVal Value As InfoBase)
        Me._syje = Value
    End Set
End Property

Public Property bcje() As InfoBase
    Get
        Return Me._bcje
    End Get
    Set(ByVal Value As InfoBase)
        Me._bcje = Value
    End Set
End Property

Public Property bchje() As InfoBase
    Get
        Return Me._bchje
    End Get
    Set(ByVal Value As InfoBase)
        Me._bchje = Value
    End Set
End Property

Public Property ctime() As InfoBase
    Get
        Return Me._ctime
    End Get
    Set(ByVal Value As InfoBase)
        Me._ctime = Value
    End Set
End Property

Public Property blr() As InfoBase
    Get
        Return Me._blr
    End Get
    Set(ByVal Value As InfoBase)
        Me._blr = Value
    End Set
End Property

Public Property czy() As InfoBase
    Get
        Return Me._czy
    End Get
    Set(ByVal Value As InfoBase)
        Me._czy = Value
    End Set
End Property

Public Property cs() As InfoBase
    Get
        Return Me._cs
    End Get
    Set(ByVal Value As InfoBase)
        Me._cs = Value
    End Set
End Property

Public Property ifdel() As InfoBase
    Get
        Return Me._ifdel
    End Get
    Set(ByVal Value As InfoBase)
        Me._ifdel = Value
    End Set
End Property

Public Property ifdelyy() As InfoBase
    Get
        Return Me._ifdelyy
    End Get
    Set(ByVal Value As InfoBase)
        Me._ifdelyy = Value
    End Set
End Property

Public Property onlyid() As InfoBase
    Get
        Return Me._onlyid
    End Get
    Set(ByVal Value As InfoBase)
        Me._onlyid = Value
    End Set
End Property

Public Property chgdate() As InfoBase
    Get
        Return Me._chgdate
    End Get
    Set(ByVal Value As InfoBase)
        Me._chgdate = Value
    End Set
End Property

Public Property chgtime() As InfoBase
    Get
        Return Me._chgtime
    End Get
    Set(ByVal Value As InfoBase)
        Me._chgtime = Value
    End Set
End Property

Public Property chgmode() As InfoBase
    Get
        Return Me._chgmode
    End Get
    Set(ByVal Value As InfoBase)
        Me._chgmode = Value
    End Set
End Property


    ''' <summary>
    ''' Writes the current moment as yyyy-MM-dd and HH:mm:ss text. It then clears isChanged on both
    ''' fields, so they read as unchanged even though their values were just replaced.
    ''' </summary>
    Public Sub SetDateTime()
        Dim dNow As DateTime = DateTime.Now
        _chgdate.value = Format(dNow, "yyyy-MM-dd")
        _chgtime.value = Format(dNow, "HH:mm:ss")
        _chgdate.isChanged = False
        _chgtime.isChanged = False
    End Sub
    ''' <summary>
    ''' Rebuilds onlyid by joining the current values of the key fields from GetOnlyId with no
    ''' separator. For example, ny "A", id "12" and cs 3 give "A123". Each key field must hold a
    ''' non-Nothing value here, because ToString is called on it.
    ''' </summary>
    Public Sub SetOnlyId()
        Dim s As String = GetOnlyId()
        Dim l() As String = s.Split(",".ToCharArray)
        Dim i As String
        ' Cleared first so that repeated calls do not append to an earlier key.
        _onlyid.value = ""
        For Each i In l
            _onlyid.value += getValue(i).ToString
        Next
    End Sub

  
''' <summary>
''' Only wires the field events. chgdate and chgtime keep their initial values.
''' </summary>
Public Sub New()
        AddEvent()
End Sub
''' <summary>
''' When dDate is True, the time stamp is written before AddEvent runs, so stamping raises no
''' forwarded events.
''' </summary>
Public Sub New(ByVal dDate As Boolean)
        If dDate = True Then
            SetDateTime()
        End If
        AddEvent()
End Sub

'设置表名称
        Public Function TableName() As String
            Return " BcCard "
        End Function


'克隆自己（从内存流中复制到一个新的对象）
        Public Function clone() As BcCardInfo
            Dim mStream As New MemoryStream()
            Dim ser As New BinaryFormatter(Nothing, New StreamingContext(StreamingContextStates.Clone))
            ser.Serialize(mStream, Me)
            ' The stream is rewound to the start, otherwise Deserialize would read from the end
            ' and fail.
            mStream.Seek(0, SeekOrigin.Begin)
            clone = CType(ser.Deserialize(mStream), BcCardInfo)
            mStream.Close()
        End Function

        ''' <summary>
        ''' These wrappers each pick one member of the named InfoBase through getValueS. All of them
        ''' return Nothing when no property has that name.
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
        ''' Walks the properties linearly and compares names in upper case, so getValue("NY") finds
        ''' property ny. The first match returns the chosen member. If no name matches, the result
        ''' is Nothing, which callers cannot tell apart from a stored Nothing.
        ''' </summary>
        Public Function getValueS(ByVal sName As String, ByVal GetValueOne As ValueOne) As Object
            Dim i As Reflection.PropertyInfo
            Dim oInfo As InfoBase
            For Each i In Me.GetType.GetProperties
                If UCase(i.Name) = UCase(sName) Then
                    oInfo = i.GetValue(Me, Nothing)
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
        ''' The time stamp is written before onlyid is rebuilt, and both happen before SharedTools
        ''' reads the object, so the generated text carries the fresh values. This overload passes
        ''' Nothing as the explicit onlyid.
        ''' </summary>
        Public Function InsertString(ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
            If dAutoChgDate = True Then SetDateTime()
            If dAutoOnlyid = True Then SetOnlyId()
            Return SharedTools.MakeDbInsert(Me, Nothing, sOnlyidList, sNoInsert)
        End Function
        ''' <summary>
        ''' Same as the overload above, but passes sOnlyId through to SharedTools.MakeDbInsert.
        ''' </summary>
        Public Function InsertString(ByVal sOnlyId As String, ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
            If dAutoChgDate = True Then SetDateTime()
            If dAutoOnlyid = True Then SetOnlyId()
            Return SharedTools.MakeDbInsert(Me, sOnlyId, sOnlyidList, sNoInsert)
        End Function

        ''' <summary>
        ''' Stamps the time and rebuilds onlyid first, like InsertString, then lets
        ''' SharedTools.MakeDbUpdate combine the given update text, key field list, excluded fields
        ''' and where text.
        ''' </summary>
        Public Function UpdateString(ByVal sUpdateString As String, ByVal sWhereFieldList As String, ByVal sNoUpDate As String, ByVal sWhere As String, _
        Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
            If dAutoChgDate = True Then SetDateTime()
            If dAutoOnlyid = True Then SetOnlyId()
            Return SharedTools.MakeDbUpdate(Me, sUpdateString, sWhereFieldList, sNoUpDate, sWhere)
        End Function
        ''' <summary>
        ''' Passes Nothing for both the update text and the where text, leaving SharedTools to
        ''' derive them from the object and sWhereFieldList.
        ''' </summary>
        Public Function UpdateString(ByVal sWhereFieldList As String, ByVal sNoUpDate As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
            If dAutoChgDate = True Then SetDateTime()
            If dAutoOnlyid = True Then SetOnlyId()
            Return SharedTools.MakeDbUpdate(Me, Nothing, sWhereFieldList, sNoUpDate, Nothing)
        End Function
        ''' <summary>
        ''' sWhere has no declared type, so it is late-bound. " Where " is prefixed only when the
        ''' text is non-empty and does not already contain WHERE in any case. For example, "id='5'"
        ''' becomes "Delete from BcCard  Where id='5'", while an empty string leaves the statement
        ''' with no condition.
        ''' </summary>
        Public Function DeleteString(ByVal sWhere) As String
            Dim ssWhere As String
            If UCase(sWhere).Contains("WHERE") = False And sWhere <> "" Then
                ssWhere = " Where " & sWhere
            Else
                ssWhere = sWhere
            End If
            Return "Delete from BcCard " & ssWhere
        End Function

        ''' <summary>
        ''' The two-argument form takes ready where text. The three-argument form builds the
        ''' condition from parallel field and value lists through SharedTools.GetSelectWhere.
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
        ''' A Nothing sWhere is what selects the list-based path. An empty string instead goes
        ''' through the text path and yields no condition at all. Any exception is rethrown as an
        ''' ApplicationException that keeps the message and the original as its inner exception.
        ''' </summary>
        Private Function GetOne(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
            Dim ssWhere As String = ""
            Try
                If sWhere Is Nothing Then
                    ssWhere = SharedTools.GetSelectWhere(sFieldList, sValueList)
                Else
                    If UCase(sWhere).Contains("WHERE") = False And sWhere <> "" Then
                        ssWhere = " Where " & sWhere
                    Else
                        ssWhere = sWhere
                    End If
                End If

                ' Top 1 limits the result to a single row. GetMore is identical apart from this
                ' limit.
                Return "Select Top 1 " & sSelect & " from BcCard " & ssWhere
            Catch ex As Exception
                Throw New ApplicationException(ex.Message, ex)
            Finally
            End Try
        End Function
        ''' <summary>
        ''' Same where handling as GetOne, but the select carries no row limit.
        ''' </summary>
        Private Function GetMore(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
            Dim ssWhere As String = ""
            Try
                If sWhere Is Nothing Then
                    ssWhere = SharedTools.GetSelectWhere(sFieldList, sValueList)
                Else
                    If UCase(sWhere).Contains("WHERE") = False And sWhere <> "" Then
                        ssWhere = " Where " & sWhere
                    Else
                        ssWhere = sWhere
                    End If
                End If
                Return "Select  " & sSelect & " from BcCard " & ssWhere
            Catch ex As Exception
                Throw New ApplicationException(ex.Message, ex)
            Finally
            End Try
        End Function

        ''' <summary>
        ''' Fills this instance, not a new one, and returns Me when at least one column matched. It
        ''' returns Nothing when no column matched. Old values are set equal to the new ones and
        ''' isChanged is cleared, so a freshly loaded record reads as unchanged.
        ''' </summary>
        Public Function Convert(ByVal dRow As DataRow) As BcCardInfo
            If dRow Is Nothing Then Return Nothing
            Dim dCol As DataColumn, dIsOne As Boolean = False
            For Each dCol In dRow.Table.Columns
                Dim oInfo As InfoBase
                ' A column is copied only when a property's name equals the column name
                ' lowercased. The value is then read by the InfoBase field name, not by the
                ' column name.
                Dim pInfo As Reflection.PropertyInfo = Me.GetType.GetProperty(LCase(dCol.ColumnName))
                If pInfo Is Nothing = False Then
                    oInfo = pInfo.GetValue(Me, Nothing)
                    oInfo.value = dRow(oInfo.fieldName)
                    oInfo.oldvalue = dRow(oInfo.fieldName)
                    oInfo.isChanged = False
                    oInfo.visible = True
                    dIsOne = True
                End If
            Next
            If dIsOne = True Then Return Me
            Return Nothing
        End Function
        ''' <summary>
        ''' Returns Me when an entry name matches a property, Nothing otherwise. Entries are read
        ''' late-bound through their name and value members.
        ''' </summary>
        Public Function Convert(ByVal Reader As ArrayList) As BcCardInfo
            If Reader Is Nothing Then Return Nothing
            Dim dIsOne As Boolean = False
            For i As Integer = 0 To Reader.Count - 1
                Dim oInfo As InfoBase
                ' Reader(i).name and Reader(i).value are late-bound calls, so every entry must
                ' expose both members or the call fails at run time.
                Dim pInfo As Reflection.PropertyInfo = Me.GetType.GetProperty(LCase(Reader(i).name))
                If pInfo Is Nothing = False Then
                    oInfo = pInfo.GetValue(Me, Nothing)
                    oInfo.value = Reader(i).value
                    oInfo.oldvalue = Reader(i).value
                    oInfo.isChanged = False
                    oInfo.visible = True
                    dIsOne = True
                End If
            Next
            If dIsOne = True Then Return Me
            Return Nothing
        End Function
        ''' <summary>
        ''' Copies in the other direction, writing each matched property's value into the row's
        ''' column named by its fieldName. The value passes through SharedTools.ReturnValue on the
        ''' way. Columns with no matching property keep their current contents.
        ''' </summary>
        Public Sub Convert(ByVal _BcCardInfo As BcCardInfo, ByRef dRow As DataRow)
            If dRow Is Nothing Then Exit Sub
            Dim dCol As DataColumn, dIsOne As Boolean = False
            For Each dCol In dRow.Table.Columns
                Dim oInfo As InfoBase
                Dim pInfo As Reflection.PropertyInfo = _BcCardInfo.GetType.GetProperty(LCase(dCol.ColumnName))
                If pInfo Is Nothing = False Then
                    oInfo = pInfo.GetValue(_BcCardInfo, Nothing)
                    dRow(oInfo.fieldName) = SharedTools.ReturnValue(oInfo.value)
                End If
            Next
        End Sub

        ''' <summary>
        ''' Sets only the first property whose name matches without regard to case. Unknown names
        ''' are ignored without error, and the InfoBase object itself is kept.
        ''' </summary>
        Public Sub SetValue(ByVal sName As String, ByVal value As Object)
            Dim i As Reflection.PropertyInfo
            For Each i In Me.GetType.GetProperties
                If UCase(i.Name) = UCase(sName) Then
                    Dim oInfo As InfoBase = i.GetValue(Me, Nothing)
                    oInfo.value = value
                    Exit Sub
                End If
            Next
        End Sub

        ''' <summary>
        ''' Makes the current values the new baseline by copying each value into oldvalue. isChanged
        ''' is not touched. Every public property must return an InfoBase here, since the result is
        ''' used without a type check.
        ''' </summary>
        Public Sub AcceptChanges()
            Dim i As Reflection.PropertyInfo, Info As InfoBase
            For Each i In Me.GetType.GetProperties
                Info = i.GetValue(Me, Nothing)
                Info.oldvalue = Info.value
            Next
        End Sub

        ''' <summary>
        ''' SharedTools builds the key condition from this object and the key list "ny,id,cs".
        ''' </summary>
        Public Function GetOnlyidAnd() As String
            Return SharedTools.MakeOnlyidString(Me, Me.GetOnlyId)
        End Function
        '是否存在于表
        Public Function iFExistInTab(ByVal oTab As DataTable) As Boolean
            Dim oFlag As Boolean = False
            If oTab Is Nothing Then Return oFlag
            If oTab.Rows.Count <= 0 Then
                Return oFlag
            End If
            Return True
        End Function
        Public Function CheckString() As String
            ' Yields, for example, "Select Top 1 'Y' from   BcCard  Where " followed by the key
            ' condition. Any returned row means a record with this key exists.
            Return "Select Top 1 'Y' from  " & TableName() & " Where " & GetOnlyidAnd()
        End Function
        ''' <summary>
        ''' Resolves to the two-string UpdateString overload, with the key list "ny,id,cs" as the
        ''' where field list and no excluded fields.
        ''' </summary>
        Public Function CheckHaveRun() As String
            Return UpdateString(GetOnlyId, "", True, True)
        End Function
        ''' <summary>
        ''' Resolves to the first InsertString overload, with the key list as sOnlyidList and an
        ''' empty exclusion list.
        ''' </summary>
        Public Function CheckNoHaveRun() As String
            Return InsertString(GetOnlyId(), "", True, True)
        End Function

        ''' <summary>
        ''' Accepts any object and copies the value of each InfoBase property it exposes by going
        ''' through SetValue with the InfoBase's name. The copy works by that name, not the property
        ''' name. Names with no match here are dropped, and old values on this side stay as they
        ''' were.
        ''' </summary>
        Public Sub CopyValuesToMe(ByVal oInfo As Object)
            If oInfo Is Nothing Then Exit Sub
            Dim i As Reflection.PropertyInfo, Info As InfoBase
            For Each i In oInfo.GetType.GetProperties
                Info = TryCast(i.GetValue(oInfo, Nothing), InfoBase)
                If Info Is Nothing = False Then
                    SetValue(Info.name, Info.value)
                End If
            Next
        End Sub

        ''' <summary>
        ''' The list must stay comma-separated with no spaces, because SetOnlyId splits it on commas
        ''' and each part must match a property name exactly, apart from case.
        ''' </summary>
        Public Function GetOnlyId() As String
            Return "ny,id,cs"
        End Function

        ''' <summary>
        ''' Selects which InfoBase member getValueS returns. A value outside these cases matches no
        ''' branch, so the lookup returns Nothing.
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
#Region "Shared"
    
#End Region
End Class
