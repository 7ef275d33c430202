Imports System
<Serializable()> _
Partial Public Class yw_dxmodInfo
#Region " InfoBase Property"

    ''' <summary>
    ''' All four constructor strings repeat the property name. The Extend part finds fields by
    ''' property name, copies them by InfoBase name and reads rows by fieldName, so these names have
    ''' to agree.
    ''' </summary>
    Private _id As InfoBase = New InfoBase("id", "id", "", "id")

    ''' <summary>
    ''' Replacing the field object here leaves the handlers that AddEvent attached in the
    ''' constructor on the old InfoBase, so this object no longer forwards change events for the
    ''' replaced field.
    ''' </summary>
    Public Property id() As InfoBase
        Get
            Return _id
        End Get
        Set(ByVal Value As InfoBase)
            _id = Value
        End Set
    End Property

    Private _pid As InfoBase = New InfoBase("pid", "pid", "", "pid")

    Public Property pid() As InfoBase
        Get
            Return _pid
        End Get
        Set(ByVal Value As InfoBase)
            _pid = Value
        End Set
    End Property

    Private _state As InfoBase = New InfoBase("state", "state", "", "state")

    Public Property state() As InfoBase
        Get
            Return _state
        End Get
        Set(ByVal Value As InfoBase)
            _state = Value
        End Set
    End Property

    Private _modname As InfoBase = New InfoBase("modname", "modname", "", "modname")

    Public Property modname() As InfoBase
        Get
            Return _modname
        End Get
        Set(ByVal Value As InfoBase)
            _modname = Value
        End Set
    End Property

    Private _modnr As InfoBase = New InfoBase("modnr", "modnr", "", "modnr")

    Public Property modnr() As InfoBase
        Get
            Return _modnr
        End Get
        Set(ByVal Value As InfoBase)
            _modnr = Value
        End Set
    End Property

    Private _modms As InfoBase = New InfoBase("modms", "modms", "", "modms")

    Public Property modms() As InfoBase
        Get
            Return _modms
        End Get
        Set(ByVal Value As InfoBase)
            _modms = Value
        End Set
    End Property

    Private _onlyid As InfoBase = New InfoBase("onlyid", "onlyid", "", "onlyid")

    Public Property onlyid() As InfoBase
        Get
            Return _onlyid
        End Get
        Set(ByVal Value As InfoBase)
            _onlyid = Value
        End Set
    End Property

    ''' <summary>
    ''' chgdate and chgtime are the only fields given a non-empty third constructor argument.
    ''' SetDateTime overwrites their value whenever a statement is built.
    ''' </summary>
    Private _chgdate As InfoBase = New InfoBase("chgdate", "chgdate", "2000-01-01", "chgdate")

    Public Property chgdate() As InfoBase
        Get
            Return _chgdate
        End Get
        Set(ByVal Value As InfoBase)
            _chgdate = Value
        End Set
    End Property

    Private _chgtime As InfoBase = New InfoBase("chgtime", "chgtime", "00:00:00", "chgtime")

    Public Property chgtime() As InfoBase
        Get
            Return _chgtime
        End Get
        Set(ByVal Value As InfoBase)
            _chgtime = Value
        End Set
    End Property

    Private _chgmode As InfoBase = New InfoBase("chgmode", "chgmode", "", "chgmode")

    Public Property chgmode() As InfoBase
        Get
            Return _chgmode
        End Get
        Set(ByVal Value As InfoBase)
            _chgmode = Value
        End Set
    End Property
#End Region
#Region " SetDateTime" 

    ''' <summary>
    ''' Stamps the current local clock into chgdate and chgtime as text. chgtime uses a 24-hour HH,
    ''' so 2:05:09 PM becomes "14:05:09".
    ''' </summary>
    Public Sub SetDateTime()
        Dim dNow As DateTime = DateTime.Now
        _chgdate.value = Format(dNow, "yyyy-MM-dd")
        _chgtime.value = Format(dNow, "HH:mm:ss")
        ' The flags are cleared after writing so that the automatic stamp is not reported as a
        ' user edit of these two fields.
        _chgdate.isChanged = False
        _chgtime.isChanged = False
    End Sub
#End Region

#Region " SetOnlyId" 

    ''' <summary>
    ''' Fills onlyid by joining, with no separator, the text of each key field named in the comma
    ''' list from GetOnlyId. With "id" holding 42, onlyid becomes "42"; a list "id,pid" with values
    ''' 7 and 3 would give "73". Every listed name must match a property, because getValue returns
    ''' Nothing for an unknown name and ToString is then called on it.
    ''' </summary>
    Public Sub SetOnlyId()
        Dim s As String = GetOnlyId()
        Dim onlyids() As String = s.Split(New Char() {","c})
        ' The value is cleared first so that calling this again rebuilds it rather than appending
        ' to the previous result.
        _onlyid.value = ""
        For Each onlyid As String In onlyids
            _onlyid.value += getValue(onlyid).ToString
        Next
    End Sub
#End Region
    ''' <summary>
    ''' On an event, NonSerialized keeps the subscriber delegates out of the BinaryFormatter stream
    ''' that clone uses, so listeners are not copied.
    ''' </summary>
    <NonSerialized()> _
    Public Event ValueChanging(ByVal FieldName As String, ByVal value As Object)
    <NonSerialized()> _
    Public Event ValueChanged(ByVal FieldName As String, ByVal value As Object)
    ''' <summary>
    ''' Scans every public property. TryCast skips any that are not InfoBase, and each field's two
    ''' events are routed to the private relays below, which re-raise them from this object with the
    ''' same field name and value.
    ''' </summary>
    Private Sub AddEvent()
        Dim oTmp As InfoBase = Nothing
        Dim oProperty As Reflection.PropertyInfo
        For Each oProperty In Me.GetType().GetProperties
            oTmp = TryCast(oProperty.GetValue(Me, Nothing), InfoBase)
            If Not oTmp Is Nothing Then
                AddHandler oTmp.ValueChanging, AddressOf Me.VChanging
                AddHandler oTmp.ValueChanged, AddressOf Me.VChanged
            End If
        Next
    End Sub
    Private Sub VChanging(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanging(FieldName, value)
    End Sub
    Private Sub VChanged(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanged(FieldName, value)
    End Sub
    ''' <summary>
    ''' A copy produced by clone is deserialized without running either constructor, so AddEvent is
    ''' not called on it.
    ''' </summary>
    Public Sub New()
        AddEvent()
    End Sub
    Public Sub New(ByVal dDate As Boolean)
        ' When dDate is True the timestamp fields are set before the handlers are attached.
        If dDate Then SetDateTime()
        AddEvent()
    End Sub
End Class
'End of IMP file : yw_dxmodInfo.vb
