Imports System.Reflection
''' <summary>
''' Holds one card record as InfoBase members, one per column, each built in the constructors. Most
''' of the class works on its own properties through reflection: looking values up by name, loading
''' from and writing to rows, tracking changes, and cloning through binary serialization. The Insert
''' and Update text is produced by SharedTools, which receives this object. The Delete and Select
''' text is built here against the card table.
''' </summary>
<Serializable()> _
Public Class cardInfo
    ''' <summary>
    ''' Each backing field holds the InfoBase for one column. A property setter can replace it. A
    ''' replacement instance is not hooked by AddEvent, so its change events do not reach this
    ''' card's ValueChanging and ValueChanged events.
    ''' </summary>
    Private _No1 As VipTableInfo.InfoBase
    Private _id As VipTableInfo.InfoBase
    Private _mc As VipTableInfo.InfoBase
    Private _xb As VipTableInfo.InfoBase
    Private _nl As VipTableInfo.InfoBase
    Private _sr As VipTableInfo.InfoBase
    Private _dz As VipTableInfo.InfoBase
    Private _dh As VipTableInfo.InfoBase
    Private _sfz As VipTableInfo.InfoBase
    Private _kl As VipTableInfo.InfoBase
    Private _gs As VipTableInfo.InfoBase
    Private _zf As VipTableInfo.InfoBase
    Private _bzje As VipTableInfo.InfoBase
    Private _syje As VipTableInfo.InfoBase
    Private _yxrq1 As VipTableInfo.InfoBase
    Private _yxrq2 As VipTableInfo.InfoBase
    Private _rq As VipTableInfo.InfoBase
    Private _xz As VipTableInfo.InfoBase
    Private _zkl As VipTableInfo.InfoBase
    Private _xfje As VipTableInfo.InfoBase
    Private _jffs As VipTableInfo.InfoBase
    Private _jfje As VipTableInfo.InfoBase
    Private _jfds As VipTableInfo.InfoBase
    Private _ljjeql As VipTableInfo.InfoBase
    Private _ljje As VipTableInfo.InfoBase
    Private _ljjfql As VipTableInfo.InfoBase
    Private _ljjf As VipTableInfo.InfoBase
    Private _iffh As VipTableInfo.InfoBase
    Private _fhje As VipTableInfo.InfoBase
    Private _tje As VipTableInfo.InfoBase
    Private _tjf As VipTableInfo.InfoBase
    Private _qccs As VipTableInfo.InfoBase
    Private _mark As VipTableInfo.InfoBase
    Private _ifyc As VipTableInfo.InfoBase
    Private _ifdel As VipTableInfo.InfoBase
    Private _onlyid As VipTableInfo.InfoBase
    Private _chgdate As VipTableInfo.InfoBase
    Private _chgtime As VipTableInfo.InfoBase
    Private _chgmode As VipTableInfo.InfoBase
    Private _ywid As VipTableInfo.InfoBase
    Private _qylist As VipTableInfo.InfoBase
    Private _userlist As VipTableInfo.InfoBase
    Private _bzcs As VipTableInfo.InfoBase
    Private _sycs As VipTableInfo.InfoBase
    Private _mid As VipTableInfo.InfoBase
    Private _if_hy As VipTableInfo.InfoBase
    Private _if_hy_jf As VipTableInfo.InfoBase
    Private _if_hy_hyj As VipTableInfo.InfoBase
    Private _jf_hy_jfje As VipTableInfo.InfoBase
    Private _jf_hy_jfds As VipTableInfo.InfoBase
    Private _jf_hy_sub_count As VipTableInfo.InfoBase
    Private _if_dc As VipTableInfo.InfoBase
    Private _dc_use1 As VipTableInfo.InfoBase
    Private _dc_je1 As VipTableInfo.InfoBase
    Private _dc_rate1 As VipTableInfo.InfoBase
    Private _dc_use2 As VipTableInfo.InfoBase
    Private _dc_je2 As VipTableInfo.InfoBase
    Private _dc_rate2 As VipTableInfo.InfoBase
    Private _dc_use3 As VipTableInfo.InfoBase
    Private _dc_je3 As VipTableInfo.InfoBase
    Private _dc_rate3 As VipTableInfo.InfoBase
    Private _dc_sumje As VipTableInfo.InfoBase
    Private _if_cash As VipTableInfo.InfoBase
    Private _bc_count As VipTableInfo.InfoBase
    Private _cash_xfkeep As VipTableInfo.InfoBase
    Private _ifkl As VipTableInfo.InfoBase
    Private _t_xf_count As VipTableInfo.InfoBase
    Private _syncdate As VipTableInfo.InfoBase
    Private _fhcs As VipTableInfo.InfoBase
    Private _firstfhdate As VipTableInfo.InfoBase
    Private _lastfhdate As VipTableInfo.InfoBase
    Private _other1 As VipTableInfo.InfoBase
    Private _other2 As VipTableInfo.InfoBase
    Private _other3 As VipTableInfo.InfoBase
    Private _otherje1 As VipTableInfo.InfoBase
    Private _otherje2 As VipTableInfo.InfoBase
    Private _otherje3 As VipTableInfo.InfoBase
    ''' <summary>
    ''' Tag_o is a public field, not a property, so the reflection loops over GetProperties never
    ''' see it. It is still serialized by clone, so whatever is stored here must be serializable or
    ''' Nothing, or BinaryFormatter throws.
    ''' </summary>
    Public Tag_o As Object
    ''' <summary>
    ''' These card-level events re-raise the events of every InfoBase member hooked by AddEvent.
    ''' They carry the member's field name and value. NonSerialized keeps subscribers out of the
    ''' binary stream that clone writes.
    ''' </summary>
    <NonSerialized()> Public Event ValueChanging(ByVal FieldName As String, ByVal value As Object)
    <NonSerialized()> Public Event ValueChanged(ByVal FieldName As String, ByVal value As Object)
    ''' <summary>
    ''' Wires every InfoBase-valued public property to VChanging and VChanged. Both constructors
    ''' call it only after all members are created, so a member's change is surfaced as this card's
    ''' event.
    ''' </summary>
    Private Sub AddEvent()
        Dim oInfo As VipTableInfo.InfoBase = Nothing
        Dim oProp As PropertyInfo
        Dim aProps As PropertyInfo()
        Dim nI As Integer
        ' GetProperties returns only properties. Methods such as isChanged and the Tag_o field are
        ' skipped, and so are any property values that are not InfoBase, because TryCast yields
        ' Nothing for them.
        aProps = Me.GetType.GetProperties()
        For nI = 0 To aProps.Length - 1
            oProp = aProps(nI)
            ' TryCast also treats a property holding Nothing as "not an InfoBase", so an unset
            ' member is skipped here instead of throwing.
            oInfo = TryCast(oProp.GetValue(Me, Nothing), VipTableInfo.InfoBase)
            If Not oInfo Is Nothing Then
                AddHandler oInfo.ValueChanging, AddressOf VChanging
                AddHandler oInfo.ValueChanged, AddressOf VChanged
            End If
        Next
    End Sub
    ''' <summary>
    ''' Forwarding handler: passes the member's FieldName and pending value straight through to
    ''' subscribers of this card's ValueChanging.
    ''' </summary>
    Private Sub VChanging(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanging(FieldName, value)
        Return
    End Sub
    ''' <summary>
    ''' Forwarding handler for a member's ValueChanged. Subscribers receive the same FieldName and
    ''' value that the member raised.
    ''' </summary>
    Private Sub VChanged(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanged(FieldName, value)
        Return
    End Sub
''' <summary>
''' Every property below follows the same plain get/set pattern over its backing field. Their
''' lower-case names are what the reflection lookups in getValueS, SetValue and Convert match
''' against.
''' </summary>
Public Property no1() As VipTableInfo.InfoBase
Get
Return _No1
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_No1 = Value
End Set
End Property
Public Property id() As VipTableInfo.InfoBase
Get
Return _id
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_id = Value
End Set
End Property
Public Property mc() As VipTableInfo.InfoBase
Get
Return _mc
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_mc = Value
End Set
End Property
Public Property xb() As VipTableInfo.InfoBase
Get
Return _xb
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_xb = Value
End Set
End Property
Public Property nl() As VipTableInfo.InfoBase
Get
Return _nl
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_nl = Value
End Set
End Property
Public Property sr() As VipTableInfo.InfoBase
Get
Return _sr
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_sr = Value
End Set
End Property
Public Property dz() As VipTableInfo.InfoBase
Get
Return _dz
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_dz = Value
End Set
End Property
Public Property dh() As VipTableInfo.InfoBase
Get
Return _dh
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_dh = Value
End Set
End Property
Public Property sfz() As VipTableInfo.InfoBase
Get
Return _sfz
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_sfz = Value
End Set
End Property
Public Property kl() As VipTableInfo.InfoBase
Get
Return _kl
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_kl = Value
End Set
End Property
Public Property gs() As VipTableInfo.InfoBase
Get
Return _gs
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_gs = Value
End Set
End Property
Public Property zf() As VipTableInfo.InfoBase
Get
Return _zf
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_zf = Value
End Set
End Property
Public Property bzje() As VipTableInfo.InfoBase
Get
Return _bzje
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_bzje = Value
End Set
End Property
Public Property syje() As VipTableInfo.InfoBase
Get
Return _syje
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_syje = Value
End Set
End Property
Public Property yxrq1() As VipTableInfo.InfoBase
Get
Return _yxrq1
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_yxrq1 = Value
End Set
End Property
Public Property yxrq2() As VipTableInfo.InfoBase
Get
Return _yxrq2
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_yxrq2 = Value
End Set
End Property
Public Property rq() As VipTableInfo.InfoBase
Get
Return _rq
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_rq = Value
End Set
End Property
Public Property xz() As VipTableInfo.InfoBase
Get
Return _xz
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_xz = Value
End Set
End Property
Public Property zkl() As VipTableInfo.InfoBase
Get
Return _zkl
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_zkl = Value
End Set
End Property
Public Property xfje() As VipTableInfo.InfoBase
Get
Return _xfje
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_xfje = Value
End Set
End Property
Public Property jffs() As VipTableInfo.InfoBase
Get
Return _jffs
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_jffs = Value
End Set
End Property
Public Property jfje() As VipTableInfo.InfoBase
Get
Return _jfje
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_jfje = Value
End Set
End Property
Public Property jfds() As VipTableInfo.InfoBase
Get
Return _jfds
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_jfds = Value
End Set
End Property
Public Property ljjeql() As VipTableInfo.InfoBase
Get
Return _ljjeql
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_ljjeql = Value
End Set
End Property
Public Property ljje() As VipTableInfo.InfoBase
Get
Return _ljje
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_ljje = Value
End Set
End Property
Public Property ljjfql() As VipTableInfo.InfoBase
Get
Return _ljjfql
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_ljjfql = Value
End Set
End Property
Public Property ljjf() As VipTableInfo.InfoBase
Get
Return _ljjf
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_ljjf = Value
End Set
End Property
Public Property iffh() As VipTableInfo.InfoBase
Get
Return _iffh
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_iffh = Value
End Set
End Property
Public Property fhje() As VipTableInfo.InfoBase
Get
Return _fhje
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_fhje = Value
End Set
End Property
Public Property tje() As VipTableInfo.InfoBase
Get
Return _tje
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_tje = Value
End Set
End Property
Public Property tjf() As VipTableInfo.InfoBase
Get
Return _tjf
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_tjf = Value
End Set
End Property
Public Property qccs() As VipTableInfo.InfoBase
Get
Return _qccs
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_qccs = Value
End Set
End Property
Public Property mark() As VipTableInfo.InfoBase
Get
Return _mark
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_mark = Value
End Set
End Property
Public Property ifyc() As VipTableInfo.InfoBase
Get
Return _ifyc
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_ifyc = Value
End Set
End Property
Public Property ifdel() As VipTableInfo.InfoBase
Get
Return _ifdel
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_ifdel = Value
End Set
End Property
Public Property onlyid() As VipTableInfo.InfoBase
Get
Return _onlyid
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_onlyid = Value
End Set
End Property
Public Property chgdate() As VipTableInfo.InfoBase
Get
Return _chgdate
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_chgdate = Value
End Set
End Property
Public Property chgtime() As VipTableInfo.InfoBase
Get
Return _chgtime
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_chgtime = Value
End Set
End Property
Public Property chgmode() As VipTableInfo.InfoBase
Get
Return _chgmode
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_chgmode = Value
End Set
End Property
Public Property ywid() As VipTableInfo.InfoBase
Get
Return _ywid
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_ywid = Value
End Set
End Property
Public Property qylist() As VipTableInfo.InfoBase
Get
Return _qylist
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_qylist = Value
End Set
End Property
Public Property userlist() As VipTableInfo.InfoBase
Get
Return _userlist
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_userlist = Value
End Set
End Property
Public Property bzcs() As VipTableInfo.InfoBase
Get
Return _bzcs
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_bzcs = Value
End Set
End Property
Public Property sycs() As VipTableInfo.InfoBase
Get
Return _sycs
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_sycs = Value
End Set
End Property
Public Property mid() As VipTableInfo.InfoBase
Get
Return _mid
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_mid = Value
End Set
End Property
Public Property if_hy() As VipTableInfo.InfoBase
Get
Return _if_hy
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_if_hy = Value
End Set
End Property
Public Property if_hy_jf() As VipTableInfo.InfoBase
Get
Return _if_hy_jf
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_if_hy_jf = Value
End Set
End Property
Public Property if_hy_hyj() As VipTableInfo.InfoBase
Get
Return _if_hy_hyj
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_if_hy_hyj = Value
End Set
End Property
Public Property jf_hy_jfje() As VipTableInfo.InfoBase
Get
Return _jf_hy_jfje
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_jf_hy_jfje = Value
End Set
End Property
Public Property jf_hy_jfds() As VipTableInfo.InfoBase
Get
Return _jf_hy_jfds
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_jf_hy_jfds = Value
End Set
End Property
Public Property jf_hy_sub_count() As VipTableInfo.InfoBase
Get
Return _jf_hy_sub_count
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_jf_hy_sub_count = Value
End Set
End Property
Public Property if_dc() As VipTableInfo.InfoBase
Get
Return _if_dc
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_if_dc = Value
End Set
End Property
Public Property dc_use1() As VipTableInfo.InfoBase
Get
Return _dc_use1
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_dc_use1 = Value
End Set
End Property
Public Property dc_je1() As VipTableInfo.InfoBase
Get
Return _dc_je1
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_dc_je1 = Value
End Set
End Property
Public Property dc_rate1() As VipTableInfo.InfoBase
Get
Return _dc_rate1
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_dc_rate1 = Value
End Set
End Property
Public Property dc_use2() As VipTableInfo.InfoBase
Get
Return _dc_use2
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_dc_use2 = Value
End Set
End Property
Public Property dc_je2() As VipTableInfo.InfoBase
Get
Return _dc_je2
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_dc_je2 = Value
End Set
End Property
Public Property dc_rate2() As VipTableInfo.InfoBase
Get
Return _dc_rate2
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_dc_rate2 = Value
End Set
End Property
Public Property dc_use3() As VipTableInfo.InfoBase
Get
Return _dc_use3
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_dc_use3 = Value
End Set
End Property
Public Property dc_je3() As VipTableInfo.InfoBase
Get
Return _dc_je3
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_dc_je3 = Value
End Set
End Property
Public Property dc_rate3() As VipTableInfo.InfoBase
Get
Return _dc_rate3
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_dc_rate3 = Value
End Set
End Property
Public Property dc_sumje() As VipTableInfo.InfoBase
Get
Return _dc_sumje
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_dc_sumje = Value
End Set
End Property
Public Property if_cash() As VipTableInfo.InfoBase
Get
Return _if_cash
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_if_cash = Value
End Set
End Property
Public Property bc_count() As VipTableInfo.InfoBase
Get
Return _bc_count
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_bc_count = Value
End Set
End Property
Public Property cash_xfkeep() As VipTableInfo.InfoBase
Get
Return _cash_xfkeep
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_cash_xfkeep = Value
End Set
End Property
Public Property ifkl() As VipTableInfo.InfoBase
Get
Return _ifkl
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_ifkl = Value
End Set
End Property
Public Property t_xf_count() As VipTableInfo.InfoBase
Get
Return _t_xf_count
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_t_xf_count = Value
End Set
End Property
Public Property syncdate() As VipTableInfo.InfoBase
Get
Return _syncdate
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_syncdate = Value
End Set
End Property
Public Property fhcs() As VipTableInfo.InfoBase
Get
Return _fhcs
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_fhcs = Value
End Set
End Property
Public Property firstfhdate() As VipTableInfo.InfoBase
Get
Return _firstfhdate
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_firstfhdate = Value
End Set
End Property
Public Property lastfhdate() As VipTableInfo.InfoBase
Get
Return _lastfhdate
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_lastfhdate = Value
End Set
End Property
Public Property other1() As VipTableInfo.InfoBase
Get
Return _other1
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_other1 = Value
End Set
End Property
Public Property other2() As VipTableInfo.InfoBase
Get
Return _other2
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_other2 = Value
End Set
End Property
Public Property other3() As VipTableInfo.InfoBase
Get
Return _other3
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_other3 = Value
End Set
End Property
Public Property otherje1() As VipTableInfo.InfoBase
Get
Return _otherje1
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_otherje1 = Value
End Set
End Property
Public Property otherje2() As VipTableInfo.InfoBase
Get
Return _otherje2
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_otherje2 = Value
End Set
End Property
Public Property otherje3() As VipTableInfo.InfoBase
Get
Return _otherje3
End Get
Set(ByVal Value As VipTableInfo.InfoBase)
_otherje3 = Value
End Set
End Property
''' <summary>
''' Stamps chgdate and chgtime from a single DateTime.Now read, so the date and time parts always
''' come from the same instant. For example, 14:05:09 on a given day gives value "HH:mm:ss" =
''' "14:05:09" and the matching "yyyy-MM-dd" date.
''' </summary>
Public Sub SetDateTime()
        Dim dNow As DateTime = DateTime.Now
_chgdate.value = Format(dNow, "yyyy-MM-dd")
        _chgtime.value = Format(dNow, "HH:mm:ss")
        ' The change flags are cleared after stamping. The oldvalue is not updated, though, so the
        ' card's isChanged function, which compares value with oldvalue, will still report the
        ' members as different.
        _chgdate.isChanged = False
        _chgtime.isChanged = False
    End Sub
    ''' <summary>
    ''' Rebuilds onlyid by joining, with no separator, the current values of the members listed in
    ''' GetOnlyId. With id "A1" and no1 "ALL_", the key list "id,no1" produces "A1ALL_".
    ''' </summary>
    Public Sub SetOnlyId()
        Dim sOnlyid As String = GetOnlyId()
        Dim aOnlyidList() As String
        Dim sID As String
        ' Splitting on commas gives the property names in the order listed. The order matters
        ' because the pieces are concatenated in exactly that order.
        aOnlyidList = sOnlyid.Split(","c)
        ' The value is reset to an empty string first, so repeated calls rebuild onlyid instead of
        ' appending to an older key.
        _onlyid.value = ""
        For Each sID In aOnlyidList
            ' Each name goes through getValue, so lookup ignores case. The value's ToString is
            ' appended, so a Decimal member contributes its ToString text.
            _onlyid.value += getValue(sID).ToString
        Next
    End Sub
''' <summary>
''' Builds every member with its property name, field name, a per-field third argument and a
''' descriptor. It then hooks their events. chgdate and chgtime are left exactly as constructed
''' here; the Boolean overload can stamp them instead.
''' </summary>
Public Sub New()
        _No1 = New InfoBase("no1", "no1", "ALL_", "No1")
        _id = New InfoBase("id", "id", "", "id")
        _mc = New InfoBase("mc", "mc", "", "mc")
        _xb = New InfoBase("xb", "xb", "", "xb")
        _nl = New InfoBase("nl", "nl", "0.00", "nl")
        _sr = New InfoBase("sr", "sr", "", "sr")
        _dz = New InfoBase("dz", "dz", "", "dz")
        _dh = New InfoBase("dh", "dh", "", "dh")
        _sfz = New InfoBase("sfz", "sfz", "", "sfz")
        _kl = New InfoBase("kl", "kl", "", "kl")
        _gs = New InfoBase("gs", "gs", "0", "gs")
        _zf = New InfoBase("zf", "zf", "0", "zf")
        _bzje = New InfoBase("bzje", "bzje", Decimal.Zero, "bzje")
        _syje = New InfoBase("syje", "syje", Decimal.Zero, "syje")
        _yxrq1 = New InfoBase("yxrq1", "yxrq1", "", "yxrq1")
        _yxrq2 = New InfoBase("yxrq2", "yxrq2", "", "yxrq2")
        _rq = New InfoBase("rq", "rq", "", "rq")
        _xz = New InfoBase("xz", "xz", "", "xz")
        _zkl = New InfoBase("zkl", "zkl", Decimal.Zero, "zkl")
        _xfje = New InfoBase("xfje", "xfje", Decimal.Zero, "xfje")
        _jffs = New InfoBase("jffs", "jffs", "0", "jffs")
        _jfje = New InfoBase("jfje", "jfje", Decimal.Zero, "jfje")
        _jfds = New InfoBase("jfds", "jfds", Decimal.Zero, "jfds")
        _ljjeql = New InfoBase("ljjeql", "ljjeql", Decimal.Zero, "ljjeql")
        _ljje = New InfoBase("ljje", "ljje", Decimal.Zero, "ljje")
        _ljjfql = New InfoBase("ljjfql", "ljjfql", Decimal.Zero, "ljjfql")
        _ljjf = New InfoBase("ljjf", "ljjf", Decimal.Zero, "ljjf")
        _iffh = New InfoBase("iffh", "iffh", "N", "iffh")
        _fhje = New InfoBase("fhje", "fhje", Decimal.Zero, "fhje")
        _tje = New InfoBase("tje", "tje", Decimal.Zero, "tje")
        _tjf = New InfoBase("tjf", "tjf", Decimal.Zero, "tjf")
        _qccs = New InfoBase("qccs", "qccs", Decimal.Zero, "qccs")
        _mark = New InfoBase("mark", "mark", "0", "mark")
        _ifyc = New InfoBase("ifyc", "ifyc", "N", "ifyc")
        _ifdel = New InfoBase("ifdel", "ifdel", "N", "ifdel")
        _onlyid = New InfoBase("onlyid", "onlyid", "", "onlyid")
        _chgdate = New InfoBase("chgdate", "chgdate", "2000-01-01", "chgdate")
        _chgtime = New InfoBase("chgtime", "chgtime", "00:00:00", "chgtime")
        _chgmode = New InfoBase("chgmode", "chgmode", "N", "chgmode")
        _ywid = New InfoBase("ywid", "ywid", "", "ywid")
        _qylist = New InfoBase("qylist", "qylist", "ALL", "qylist")
        _userlist = New InfoBase("userlist", "userlist", "ALL", "userlist")
        _bzcs = New InfoBase("bzcs", "bzcs", Decimal.Zero, "bzcs")
        _sycs = New InfoBase("sycs", "sycs", Decimal.Zero, "sycs")
        _mid = New InfoBase("mid", "mid", "", "mid")
        _if_hy = New InfoBase("if_hy", "if_hy", "N", "if_hy")
        _if_hy_jf = New InfoBase("if_hy_jf", "if_hy_jf", "N", "if_hy_jf")
        _if_hy_hyj = New InfoBase("if_hy_hyj", "if_hy_hyj", "N", "if_hy_hyj")
        _jf_hy_jfje = New InfoBase("jf_hy_jfje", "jf_hy_jfje", Decimal.Zero, "jf_hy_jfje")
        _jf_hy_jfds = New InfoBase("jf_hy_jfds", "jf_hy_jfds", Decimal.Zero, "jf_hy_jfds")
        _jf_hy_sub_count = New InfoBase("jf_hy_sub_count", "jf_hy_sub_count", Decimal.Zero, "jf_hy_sub_count")
        _if_dc = New InfoBase("if_dc", "if_dc", "N", "if_dc")
        _dc_use1 = New InfoBase("dc_use1", "dc_use1", "N", "dc_use1")
        _dc_je1 = New InfoBase("dc_je1", "dc_je1", Decimal.Zero, "dc_je1")
        _dc_rate1 = New InfoBase("dc_rate1", "dc_rate1", Decimal.Zero, "dc_rate1")
        _dc_use2 = New InfoBase("dc_use2", "dc_use2", "N", "dc_use2")
        _dc_je2 = New InfoBase("dc_je2", "dc_je2", Decimal.Zero, "dc_je2")
        _dc_rate2 = New InfoBase("dc_rate2", "dc_rate2", Decimal.Zero, "dc_rate2")
        _dc_use3 = New InfoBase("dc_use3", "dc_use3", "N", "dc_use3")
        _dc_je3 = New InfoBase("dc_je3", "dc_je3", Decimal.Zero, "dc_je3")
        _dc_rate3 = New InfoBase("dc_rate3", "dc_rate3", Decimal.Zero, "dc_rate3")
        _dc_sumje = New InfoBase("dc_sumje", "dc_sumje", Decimal.Zero, "dc_sumje")
        _if_cash = New InfoBase("if_cash", "if_cash", "N", "if_cash")
        _bc_count = New InfoBase("bc_count", "bc_count", Decimal.Zero, "bc_count")
        _cash_xfkeep = New InfoBase("cash_xfkeep", "cash_xfkeep", Decimal.Zero, "cash_xfkeep")
        _ifkl = New InfoBase("ifkl", "ifkl", "N", "ifkl")
        _t_xf_count = New InfoBase("t_xf_count", "t_xf_count", Decimal.Zero, "t_xf_count")
        _syncdate = New InfoBase("syncdate", "syncdate", "", "syncdate")
        _fhcs = New InfoBase("fhcs", "fhcs", Decimal.Zero, "fhcs")
        _firstfhdate = New InfoBase("firstfhdate", "firstfhdate", "", "firstfhdate")
        _lastfhdate = New InfoBase("lastfhdate", "lastfhdate", "", "lastfhdate")
        _other1 = New InfoBase("other1", "other1", "", "other1")
        _other2 = New InfoBase("other2", "other2", "", "other2")
        _other3 = New InfoBase("other3", "other3", "", "other3")
        _otherje1 = New InfoBase("otherje1", "otherje1", Decimal.Zero, "otherje1")
        _otherje2 = New InfoBase("otherje2", "otherje2", Decimal.Zero, "otherje2")
        _otherje3 = New InfoBase("otherje3", "otherje3", Decimal.Zero, "otherje3")
        ' Hooking must come last. AddEvent reads each property, and a member still unset at this
        ' point would be skipped and never forwarded.
        AddEvent()
    End Sub

    ''' <summary>
    ''' Same member setup as the parameterless constructor, plus optional timestamping. Passing True
    ''' stamps chgdate and chgtime with the current time before events are hooked.
    ''' </summary>
    Public Sub New(ByVal dDate As Boolean)
        _No1 = New InfoBase("no1", "no1", "ALL_", "No1")
        _id = New InfoBase("id", "id", "", "id")
        _mc = New InfoBase("mc", "mc", "", "mc")
        _xb = New InfoBase("xb", "xb", "", "xb")
        _nl = New InfoBase("nl", "nl", "0.00", "nl")
        _sr = New InfoBase("sr", "sr", "", "sr")
        _dz = New InfoBase("dz", "dz", "", "dz")
        _dh = New InfoBase("dh", "dh", "", "dh")
        _sfz = New InfoBase("sfz", "sfz", "", "sfz")
        _kl = New InfoBase("kl", "kl", "", "kl")
        _gs = New InfoBase("gs", "gs", "0", "gs")
        _zf = New InfoBase("zf", "zf", "0", "zf")
        _bzje = New InfoBase("bzje", "bzje", Decimal.Zero, "bzje")
        _syje = New InfoBase("syje", "syje", Decimal.Zero, "syje")
        _yxrq1 = New InfoBase("yxrq1", "yxrq1", "", "yxrq1")
        _yxrq2 = New InfoBase("yxrq2", "yxrq2", "", "yxrq2")
        _rq = New InfoBase("rq", "rq", "", "rq")
        _xz = New InfoBase("xz", "xz", "", "xz")
        _zkl = New InfoBase("zkl", "zkl", Decimal.Zero, "zkl")
        _xfje = New InfoBase("xfje", "xfje", Decimal.Zero, "xfje")
        _jffs = New InfoBase("jffs", "jffs", "0", "jffs")
        _jfje = New InfoBase("jfje", "jfje", Decimal.Zero, "jfje")
        _jfds = New InfoBase("jfds", "jfds", Decimal.Zero, "jfds")
        _ljjeql = New InfoBase("ljjeql", "ljjeql", Decimal.Zero, "ljjeql")
        _ljje = New InfoBase("ljje", "ljje", Decimal.Zero, "ljje")
        _ljjfql = New InfoBase("ljjfql", "ljjfql", Decimal.Zero, "ljjfql")
        _ljjf = New InfoBase("ljjf", "ljjf", Decimal.Zero, "ljjf")
        _iffh = New InfoBase("iffh", "iffh", "N", "iffh")
        _fhje = New InfoBase("fhje", "fhje", Decimal.Zero, "fhje")
        _tje = New InfoBase("tje", "tje", Decimal.Zero, "tje")
        _tjf = New InfoBase("tjf", "tjf", Decimal.Zero, "tjf")
        _qccs = New InfoBase("qccs", "qccs", Decimal.Zero, "qccs")
        _mark = New InfoBase("mark", "mark", "0", "mark")
        _ifyc = New InfoBase("ifyc", "ifyc", "N", "ifyc")
        _ifdel = New InfoBase("ifdel", "ifdel", "N", "ifdel")
        _onlyid = New InfoBase("onlyid", "onlyid", "", "onlyid")
        _chgdate = New InfoBase("chgdate", "chgdate", "2000-01-01", "chgdate")
        _chgtime = New InfoBase("chgtime", "chgtime", "00:00:00", "chgtime")
        _chgmode = New InfoBase("chgmode", "chgmode", "N", "chgmode")
        _ywid = New InfoBase("ywid", "ywid", "", "ywid")
        _qylist = New InfoBase("qylist", "qylist", "ALL", "qylist")
        _userlist = New InfoBase("userlist", "userlist", "ALL", "userlist")
        _bzcs = New InfoBase("bzcs", "bzcs", Decimal.Zero, "bzcs")
        _sycs = New InfoBase("sycs", "sycs", Decimal.Zero, "sycs")
        _mid = New InfoBase("mid", "mid", "", "mid")
        _if_hy = New InfoBase("if_hy", "if_hy", "N", "if_hy")
        _if_hy_jf = New InfoBase("if_hy_jf", "if_hy_jf", "N", "if_hy_jf")
        _if_hy_hyj = New InfoBase("if_hy_hyj", "if_hy_hyj", "N", "if_hy_hyj")
        _jf_hy_jfje = New InfoBase("jf_hy_jfje", "jf_hy_jfje", Decimal.Zero, "jf_hy_jfje")
        _jf_hy_jfds = New InfoBase("jf_hy_jfds", "jf_hy_jfds", Decimal.Zero, "jf_hy_jfds")
        _jf_hy_sub_count = New InfoBase("jf_hy_sub_count", "jf_hy_sub_count", Decimal.Zero, "jf_hy_sub_count")
        _if_dc = New InfoBase("if_dc", "if_dc", "N", "if_dc")
        _dc_use1 = New InfoBase("dc_use1", "dc_use1", "N", "dc_use1")
        _dc_je1 = New InfoBase("dc_je1", "dc_je1", Decimal.Zero, "dc_je1")
        _dc_rate1 = New InfoBase("dc_rate1", "dc_rate1", Decimal.Zero, "dc_rate1")
        _dc_use2 = New InfoBase("dc_use2", "dc_use2", "N", "dc_use2")
        _dc_je2 = New InfoBase("dc_je2", "dc_je2", Decimal.Zero, "dc_je2")
        _dc_rate2 = New InfoBase("dc_rate2", "dc_rate2", Decimal.Zero, "dc_rate2")
        _dc_use3 = New InfoBase("dc_use3", "dc_use3", "N", "dc_use3")
        _dc_je3 = New InfoBase("dc_je3", "dc_je3", Decimal.Zero, "dc_je3")
        _dc_rate3 = New InfoBase("dc_rate3", "dc_rate3", Decimal.Zero, "dc_rate3")
        _dc_sumje = New InfoBase("dc_sumje", "dc_sumje", Decimal.Zero, "dc_sumje")
        _if_cash = New InfoBase("if_cash", "if_cash", "N", "if_cash")
        _bc_count = New InfoBase("bc_count", "bc_count", Decimal.Zero, "bc_count")
        _cash_xfkeep = New InfoBase("cash_xfkeep", "cash_xfkeep", Decimal.Zero, "cash_xfkeep")
        _ifkl = New InfoBase("ifkl", "ifkl", "N", "ifkl")
        _t_xf_count = New InfoBase("t_xf_count", "t_xf_count", Decimal.Zero, "t_xf_count")
        _syncdate = New InfoBase("syncdate", "syncdate", "", "syncdate")
        _fhcs = New InfoBase("fhcs", "fhcs", Decimal.Zero, "fhcs")
        _firstfhdate = New InfoBase("firstfhdate", "firstfhdate", "", "firstfhdate")
        _lastfhdate = New InfoBase("lastfhdate", "lastfhdate", "", "lastfhdate")
        _other1 = New InfoBase("other1", "other1", "", "other1")
        _other2 = New InfoBase("other2", "other2", "", "other2")
        _other3 = New InfoBase("other3", "other3", "", "other3")
        _otherje1 = New InfoBase("otherje1", "otherje1", Decimal.Zero, "otherje1")
        _otherje2 = New InfoBase("otherje2", "otherje2", Decimal.Zero, "otherje2")
        _otherje3 = New InfoBase("otherje3", "otherje3", Decimal.Zero, "otherje3")
        ' SetDateTime runs before AddEvent, so any change events its assignments raise are not
        ' forwarded to this card's subscribers.
        If dDate Then
            SetDateTime()
        End If

        AddEvent()
    End Sub
''' <summary>
''' The returned name carries a leading and a trailing space, so callers can concatenate it directly
''' between keywords, as CheckString does.
''' </summary>
Public Function TableName() As String
        TableName = " card "
    End Function
''' <summary>
''' Produces a deep copy by serializing this card, and every member it reaches, to a memory stream
''' and reading it back. Because BinaryFormatter deserialization does not run a constructor,
''' AddEvent is not called for the copy.
''' </summary>
Public Function clone() As VipTableInfo.cardInfo
        Dim oStream As System.IO.MemoryStream = New System.IO.MemoryStream
        Dim oContext As System.Runtime.Serialization.StreamingContext
        Dim oFormatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        ' The Clone streaming state tells any custom serialization code in the object graph that
        ' the stream is for copying, not for persistence.
        oContext = New System.Runtime.Serialization.StreamingContext(System.Runtime.Serialization.StreamingContextStates.Clone)
        oFormatter = New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter(Nothing, oContext)
        oFormatter.Serialize(oStream, Me)
        ' The stream is rewound to the start. Without this, Deserialize would read from the end of
        ' what Serialize just wrote.
        oStream.Seek(0, System.IO.SeekOrigin.Begin)
        ' The result is cast back to cardInfo. Event subscribers are absent, because the events
        ' are NonSerialized.
        Dim ncard As cardInfo = CType(oFormatter.Deserialize(oStream), cardInfo)
        oStream.Close()
        Return ncard
End Function
''' <summary>
''' Selects which attribute of an InfoBase member getValueS returns. The numeric values only matter
''' inside this class's Select Case.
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
    ''' <summary>
    ''' These small wrappers each fix one ValueOne selector, so callers can ask for a member's
    ''' attribute by property name alone.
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
        Return getValueS(sName, VipTableInfo.cardInfo.ValueOne.Visible)
    End Function
    Public Function getValueFieldName(ByVal sName As String) As Object
        Return getValueS(sName, VipTableInfo.cardInfo.ValueOne.FieldName)
    End Function
    Public Function getValueIsChanged(ByVal sName As String) As Object
        Return getValueS(sName, VipTableInfo.cardInfo.ValueOne.IsChanged)
    End Function
    Public Function getValueType(ByVal sName As String) As Object
        Return getValueS(sName, VipTableInfo.cardInfo.ValueOne.ValueType)
    End Function
    ''' <summary>
    ''' Finds the public instance property by name, ignoring case, so "No1", "NO1" and "no1" all
    ''' resolve to the no1 member. It then returns the requested attribute. An unknown name returns
    ''' Nothing, which callers cannot tell apart from a member whose attribute is Nothing.
    ''' </summary>
    Public Function getValueS(ByVal sName As String, ByVal GetValueOne As cardInfo.ValueOne) As Object
        Dim oInfo As VipTableInfo.InfoBase
        Dim oProperty As PropertyInfo
        Dim oTemp As Object
        ' Only public instance properties are searched, so private backing fields such as _No1 are
        ' never matched directly.
        oProperty = Me.GetType.GetProperty(sName, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
        If oProperty Is Nothing Then
            Return Nothing
        End If
        oTemp = oProperty.GetValue(Me, Nothing)
        ' The type test is an exact match on InfoBase. A property holding a different type,
        ' including a subclass instance, is returned whole instead of one of its attributes.
        If Not oTemp.GetType Is GetType(InfoBase) Then
            Return oTemp
        End If
        ' The property is read a second time here. The first read in oTemp already holds the same
        ' member.
        oInfo = CType(oProperty.GetValue(Me, Nothing), VipTableInfo.InfoBase)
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
        ' Reached only when the selector is not one of the seven ValueOne values, for example an
        ' integer cast to the enum.
        Return Nothing
    End Function
    ''' <summary>
    ''' Returns the member object itself, found by case-insensitive property name. This lets a
    ''' caller change value or flags directly. An unknown name or a value that is not exactly of
    ''' type InfoBase gives Nothing.
    ''' </summary>
    Public Function getInfoBase(ByVal sName As String) As InfoBase
        Dim oInfo As VipTableInfo.InfoBase
        Dim oProperty As PropertyInfo
        Dim oTemp As Object
        oProperty = Me.GetType.GetProperty(sName, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
        If oProperty Is Nothing Then
            Return Nothing
        End If
        oTemp = oProperty.GetValue(Me, Nothing)
        ' Unlike getValueS, a property value that is not InfoBase yields Nothing here instead of
        ' being returned.
        If Not oTemp.GetType Is GetType(InfoBase) Then
            Return Nothing
        End If
        oInfo = CType(oProperty.GetValue(Me, Nothing), VipTableInfo.InfoBase)
        Return oInfo
    End Function
    ''' <summary>
    ''' Optionally stamps the change date and time and rebuilds onlyid, then asks SharedTools for
    ''' the Insert text. Both flags default to True, so by default every call refreshes chgdate,
    ''' chgtime and onlyid before the text is built.
    ''' </summary>
    Public Function InsertString(ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then
            SetDateTime()
        End If
        If dAutoOnlyid Then
            SetOnlyId()
        End If
        ' Nothing is passed in the second argument position. The other overload fills that
        ' position with a caller-supplied onlyid.
        Return SharedTools.MakeDbInsert(Me, Nothing, sOnlyidList, sNoInsert)
    End Function
    ''' <summary>
    ''' Same as the overload above, but also forwards sOnlyId to MakeDbInsert. With positional
    ''' calls, three strings select this overload; two strings select the one above.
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
    ''' Update variant that forwards a caller's update text and where clause. The same optional
    ''' timestamp and onlyid refresh runs before SharedTools builds the statement.
    ''' </summary>
    Public Function UpdateString(ByVal sUpdateString As String, ByVal sWhereFieldList As String, ByVal sNoUpDate As String, ByVal sWhere As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then
            SetDateTime()
        End If
        If dAutoOnlyid Then
            SetOnlyId()
        End If
        ' The preparation steps run first because MakeDbUpdate reads this object after SetDateTime
        ' and SetOnlyId have changed it.
        Return SharedTools.MakeDbUpdate(Me, sUpdateString, sWhereFieldList, sNoUpDate, sWhere)
    End Function
    ''' <summary>
    ''' Shorter Update variant. It passes Nothing for both the update text and the where text,
    ''' leaving the statement to the field lists alone.
    ''' </summary>
    Public Function UpdateString(ByVal sWhereFieldList As String, ByVal sNoUpDate As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then
            SetDateTime()
        End If
        If dAutoOnlyid Then
            SetOnlyId()
        End If
        ' CheckHaveRun reaches this overload with the key list from GetOnlyId as sWhereFieldList.
        Return SharedTools.MakeDbUpdate(Me, Nothing, sWhereFieldList, sNoUpDate, Nothing)
    End Function
    ''' <summary>
    ''' Builds a Delete statement for the card table. A condition without the word WHERE gets "
    ''' Where " prepended, so "id='A1'" becomes "Delete from card  Where id='A1'". An empty string
    ''' yields "Delete from card " with no condition at all.
    ''' </summary>
    Public Function DeleteString(ByVal sWhere) As String
        Dim sWherestring As String
        ' The WHERE test is case-insensitive and looks anywhere in the text. Any condition that
        ' already contains the letters WHERE, in any case, is used exactly as given.
        If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
            sWherestring = " Where " & sWhere
        Else
            sWherestring = sWhere
        End If
        Return "Delete from card " & sWherestring
    End Function
    ''' <summary>
    ''' Builds a single-row Select from free where text. The other overload builds the condition
    ''' from parallel field and value lists instead.
    ''' </summary>
    Public Function GetOneString(ByVal sSelect As String, ByVal sWhere As String) As String
        Return GetOne(sSelect, sWhere, Nothing, Nothing)
    End Function
    ''' <summary>
    ''' Passing Nothing as sWhere makes GetOne build the condition with SharedTools.GetSelectWhere
    ''' from the two lists.
    ''' </summary>
    Public Function GetOneString(ByVal sSelect As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Return GetOne(sSelect, Nothing, sFieldList, sValueList)
    End Function

    ''' <summary>
    ''' Multi-row counterparts of GetOneString. They differ only in omitting Top 1.
    ''' </summary>
    Public Function GetMoreString(ByVal sSelect As String, ByVal sWhere As String) As String
        Return GetMore(sSelect, sWhere, Nothing, Nothing)
    End Function
    Public Function GetMoreString(ByVal sSelect As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Return GetMore(sSelect, Nothing, sFieldList, sValueList)
    End Function
    ''' <summary>
    ''' Chooses how to build the condition. A Nothing sWhere means "use the field and value lists".
    ''' Any other text follows the same WHERE-prefix rule as DeleteString. For example, sSelect "mc"
    ''' with sWhere "id='A1'" gives "Select Top 1 mc from card  Where id='A1'".
    ''' </summary>
    Private Function GetOne(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim sWherestring As String = ""
        Try
            ' The test is specifically for Nothing. An empty string takes the else branch and
            ' yields a statement with no condition.
            If sWhere Is Nothing Then
                sWherestring = SharedTools.GetSelectWhere(sFieldList, sValueList)
            Else
                If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
                    sWherestring = " Where " & sWhere
                Else
                    sWherestring = sWhere
                End If
            End If
            ' Top 1 limits the result to one row. Which row that is depends on the database,
            ' because no ordering is added.
            GetOne = "Select Top 1 " & sSelect & " from card " & sWherestring
            Return GetOne
        Catch myError As Exception

            ' Any failure, in practice from GetSelectWhere, is rethrown as ApplicationException
            ' with the same message and the original kept as the inner exception.
            Throw New ApplicationException(myError.Message, myError)
        Finally

        End Try
    End Function
    ''' <summary>
    ''' Same condition logic as GetOne, but the Select text has no Top clause, so every matching row
    ''' is returned.
    ''' </summary>
    Private Function GetMore(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim sWherestring As String = ""
        Try
            If sWhere Is Nothing Then
                sWherestring = SharedTools.GetSelectWhere(sFieldList, sValueList)
            Else
                If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
                    sWherestring = " Where " & sWhere
                Else
                    sWherestring = sWhere
                End If
            End If
            ' Two spaces follow Select; SQL ignores the extra one.
            GetMore = "Select  " & sSelect & " from card " & sWherestring
            Return GetMore
        Catch myError As Exception

            Throw New ApplicationException(myError.Message, myError)
        Finally

        End Try
    End Function
    ''' <summary>
    ''' Loads this card from a DataRow. It matches each column, by its lower-cased name, to a
    ''' property. It sets both value and oldvalue and marks the member visible and unchanged. It
    ''' returns this same instance when at least one column matched, and Nothing when none did or
    ''' the row is Nothing.
    ''' </summary>
    Public Function Convert(ByVal dRow As DataRow) As cardInfo
        If dRow Is Nothing Then
            Return Nothing
        End If
        Dim dCol As DataColumn
        Dim oProp As PropertyInfo
        Dim bHave As Boolean = False
        Dim oInfo As InfoBase
        For Each dCol In dRow.Table.Columns
            ' The column name is lower-cased and looked up without IgnoreCase. This matches
            ' because every property here is declared in lower case; a column "No1" finds property
            ' no1.
            oProp = Me.GetType.GetProperty(LCase(dCol.ColumnName))
            If Not oProp Is Nothing Then
                oInfo = CType(oProp.GetValue(Me, Nothing), InfoBase)
                ' The row is indexed by the member's fieldName, not by the column just matched.
                ' The match therefore relies on fieldName also naming a column in the row.
                oInfo.value = dRow(oInfo.fieldName)
                oInfo.oldvalue = dRow(oInfo.fieldName)
                oInfo.isChanged = False
                oInfo.visible = True
                bHave = True
            End If
        Next
        ' Columns with no matching property are ignored. A row whose columns all fail to match
        ' leaves the card untouched and returns Nothing.
        If bHave Then
            Return Me
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Same loading as the DataRow overload, but from a list of items. Each item must expose name
    ''' and value members at run time, because they are read by late binding.
    ''' </summary>
    Public Function Convert(ByVal Reader As System.Collections.ArrayList) As cardInfo
        If Reader Is Nothing Then
            Return Nothing
        End If
        Dim nI As Integer
        Dim oProp As PropertyInfo
        Dim bHave As Boolean = False
        Dim oInfo As InfoBase
        For nI = 0 To Reader.Count - 1

            ' The item's name is lower-cased the same way as the DataRow column names, so item
            ' names map onto properties with the same case rules.
            oProp = Me.GetType.GetProperty(LCase(Reader(nI).name))
            If Not oProp Is Nothing Then
                oInfo = CType(oProp.GetValue(Me, Nothing), InfoBase)
                oInfo.value = Reader(nI).value
                oInfo.oldvalue = Reader(nI).value
                oInfo.isChanged = False
                oInfo.visible = True
                bHave = True
            End If
        Next
        If bHave Then
            Return Me
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Writes the card's members into an existing DataRow. Each matching column gets the value
    ''' SharedTools.ReturnValue derives from the member. The source is the _cardInfo argument, not
    ''' necessarily this instance, and a Nothing row is ignored.
    ''' </summary>
    Public Sub Convert(ByVal _cardInfo As cardInfo, ByRef dRow As DataRow)
        If dRow Is Nothing Then
            Return
        End If
        Dim dCol As DataColumn
        Dim oProp As PropertyInfo
        Dim bHave As Boolean = False
        Dim oInfo As InfoBase
        For Each dCol In dRow.Table.Columns
            oProp = _cardInfo.GetType.GetProperty(LCase(dCol.ColumnName))
            If Not oProp Is Nothing Then
                oInfo = CType(oProp.GetValue(_cardInfo, Nothing), InfoBase)
                ' As when loading, the member's fieldName selects the target column, so it must
                ' name a column of dRow.
                dRow(oInfo.fieldName) = SharedTools.ReturnValue(oInfo)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Assigns value on a member found by case-insensitive property name. Unknown names are
    ''' silently ignored. The value is assigned through oTemp as Object, so the assignment is late
    ''' bound.
    ''' </summary>
    Public Sub SetValue(ByVal sName As String, ByVal value As Object)
        Dim oProperty As PropertyInfo
        Dim oTemp As Object
        oProperty = Me.GetType.GetProperty(sName, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
        If oProperty Is Nothing Then
            Return
        End If
        oTemp = oProperty.GetValue(Me, Nothing)
        ' Only members of exactly type InfoBase are written. Flags such as isChanged are not
        ' touched here, beyond whatever the InfoBase value setter itself does.
        If oTemp.GetType Is GetType(InfoBase) Then
            oTemp.value = value
        End If
    End Sub
'接收变化
Public Sub AcceptChanges()
Dim oInfo As InfoBase
Dim oTemp As Object
Dim oProp As PropertyInfo
Dim nI As Integer
Dim aProps() As PropertyInfo
' For each InfoBase member, the current value becomes oldvalue and the changed flag is cleared.
' After this, the isChanged function returns False until a value changes again.
aProps = Me.GetType.GetProperties()
For nI = 0 To aProps.Length - 1
    oProp = aProps(nI)
    oTemp = oProp.GetValue(Me, Nothing)
    If oTemp.GetType Is GetType(InfoBase) Then
        oInfo = CType(oTemp, InfoBase)
        oInfo.oldvalue = oInfo.value
        oInfo.isChanged = False
    End If
Next
End Sub
''' <summary>
''' Builds key-match text from this card through SharedTools, using the same "id,no1" key list as
''' SetOnlyId. CheckString appends it after " Where ".
''' </summary>
Public Function GetOnlyidAnd() As String
Return SharedTools.MakeOnlyidString(Me, GetOnlyId)
End Function
''' <summary>
''' Reports only whether the table exists and holds at least one row. A Nothing table or an empty
''' table gives False. The card's own values are not compared with the rows.
''' </summary>
Public Function iFExistInTab(ByVal oTab As System.Data.DataTable) As Boolean
Dim bHave As Boolean = False
If oTab Is Nothing Then
    Return bHave
End If
If oTab.Rows.Count <= 0 Then
    Return bHave
End If
Return True
End Function
''' <summary>
''' Existence probe: with TableName " card " the text becomes "Select Top 1 'Y' from   card  Where "
''' followed by the key condition, returning a 'Y' row when a matching card exists.
''' </summary>
Public Function CheckString() As String
Return "Select Top 1 'Y' from  " & TableName() & " Where " & GetOnlyidAnd()
End Function
''' <summary>
''' Update path for when the record already exists. It passes "id,no1" as the where-field list and
''' an empty exclusion list, with timestamp and onlyid refresh left at their True defaults.
''' </summary>
Public Function CheckHaveRun() As String
Return UpdateString(GetOnlyId(), "")
End Function
''' <summary>
''' Insert path for when the record does not exist. Two string arguments bind to the first
''' InsertString overload, with "id,no1" as sOnlyidList and an empty sNoInsert.
''' </summary>
Public Function CheckNoHaveRun() As String
Return InsertString(GetOnlyId(), "")
End Function
''' <summary>
''' Copies values from any object that has InfoBase-valued properties. Each member is matched by its
''' name, ignoring case, through SetValue. Names with no counterpart here are skipped, and only
''' value is copied, not oldvalue or flags.
''' </summary>
Public Sub CopyValuesToMe(ByVal oInfo As Object)
Dim aOProp As PropertyInfo
Dim aOProps() As PropertyInfo
Dim nI As Integer
Dim oItem As VipTableInfo.InfoBase
If oInfo Is Nothing Then
    Return
End If
aOProps = oInfo.GetType.GetProperties()
For nI = 0 To aOProps.Length - 1
    aOProp = aOProps(nI)
    oItem = TryCast(aOProp.GetValue(oInfo, Nothing), VipTableInfo.InfoBase)
    If Not oItem Is Nothing Then
        ' The key used is the source member's name, not its fieldName. A source whose names differ
        ' from these property names copies nothing for those members.
        Me.SetValue(oItem.name, oItem.value)
    End If
Next
End Sub
''' <summary>
''' Returns True as soon as any member's value differs from its oldvalue by Equals, ignoring the
''' members' isChanged flags. Both Nothing counts as unchanged. A value of "" against an oldvalue of
''' Nothing counts as changed. Equals is type-sensitive, so Decimal 0 against the string "0" also
''' counts as changed.
''' </summary>
Public Function isChanged() As Boolean
Dim oInfo As InfoBase
Dim oTemp As Object
Dim oProp As PropertyInfo
Dim nI As Integer
Dim aProps() As PropertyInfo
aProps = Me.GetType.GetProperties()
For nI = 0 To aProps.Length - 1
    oProp = aProps(nI)
    oTemp = oProp.GetValue(Me, Nothing)
    If oTemp.GetType Is GetType(InfoBase) Then
        oInfo = CType(oTemp, InfoBase)
        If Not oInfo Is Nothing Then
            ' The Nothing checks choose which side calls Equals, so the call is never made on a
            ' Nothing reference.
            If Not oInfo.value Is Nothing Then
                If Not oInfo.value.Equals(oInfo.oldvalue) Then
                    Return True
                End If
            Else
                If Not oInfo.oldvalue Is Nothing Then
                    If Not oInfo.oldvalue.Equals(oInfo.value) Then
                        Return True
                    End If
                End If
            End If
        End If
    End If

Next
Return False
End Function
''' <summary>
''' Returns the InfoBase members in the order reflection supplies them. .NET does not promise that
''' this is declaration order, so callers should not rely on positions in the list.
''' </summary>
Public Function getPropertyList() As System.Collections.Generic.List(Of InfoBase)
Dim oInfo As InfoBase
Dim oTemp As Object
Dim oProp As PropertyInfo
Dim nI As Integer
Dim lists As New System.Collections.Generic.List(Of InfoBase)
Dim aProps() As PropertyInfo
aProps = Me.GetType.GetProperties()
For nI = 0 To aProps.Length - 1
    oProp = aProps(nI)
    oTemp = oProp.GetValue(Me, Nothing)
    If oTemp.GetType Is GetType(InfoBase) Then
        oInfo = CType(oTemp, InfoBase)
        lists.Add(oInfo)
    End If
Next
Return lists
End Function
    ''' <summary>
    ''' The key property names, comma-separated and in order. SetOnlyId, GetOnlyidAnd, CheckHaveRun
    ''' and CheckNoHaveRun all take their key columns from here.
    ''' </summary>
    Public Function GetOnlyId() As String
        Return "id,no1"
    End Function

End Class
