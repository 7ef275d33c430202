' Holds a program's configuration entries as IniTools.IniItem objects, each built from three
' strings that read as an INI section, a key and a starting value. Entries fall into three groups
' by their first argument: host, Wcf and File. The class does no reading, writing or parsing
' itself. Every property is a plain get/set pair over its backing field, so any loading or saving
' happens wherever these items are passed. Each new Setup builds its own fresh set of items from
' the field initializers, while FileName and DefaultFormat start as Nothing.
Imports System
Imports System.IO
Imports IniTools


''' <summary>
''' There is no constructor, so the field initializers are the only setup work, and they run each
''' time New Setup is called.
''' </summary>
Public Class Setup
    ''' <summary>
    ''' The host group has three entries. Their starting values are two text labels and a digit
    ''' string, and all of them are passed as strings.
    ''' </summary>
    Private _EndIp As New IniTools.IniItem("host", "EndIp", "Lan")
    Private _WanIpindex As New IniTools.IniItem("host", "WanIpindex", "1")
    Private _WanMode As New IniTools.IniItem("host", "WanMode", "Web")
    ''' <summary>
    ''' The Wcf group mixes identity text, mode labels, ports, timings and counts. Every default is
    ''' given as a string, including the ones made of digits.
    ''' </summary>
    Private _dbtype As New IniTools.IniItem("Wcf", "dbtype", "Sqlite")
    Private _Bz As New IniTools.IniItem("Wcf", "Bz", "SC")
    Private _No1 As New IniTools.IniItem("Wcf", "No1", "0001")
    Private _WcfId As New IniTools.IniItem("Wcf", "WcfId", "WCF01")
    Private _WcfName As New IniTools.IniItem("Wcf", "WcfName", "WCF0001店")
    Private _En As New IniTools.IniItem("Wcf", "En", "EVLETEC")
    Private _WcfMode As New IniTools.IniItem("Wcf", "WcfMode", "Local")
    Private _RemoteServer As New IniTools.IniItem("Wcf", "RemoteServer", "")
    Private _ServerIp As New IniTools.IniItem("Wcf", "ServerIp", "")
    ''' <summary>
    ''' HttpPort, HttpCallBackPort and WcfPort default to consecutive values 8523, 8524 and 8525.
    ''' They are separate items, so changing one leaves the others as they are.
    ''' </summary>
    Private _HttpPort As New IniTools.IniItem("Wcf", "HttpPort", "8523")
    Private _HttpCallBackPort As New IniTools.IniItem("Wcf", "HttpCallBackPort", "8524")
    Private _WcfPort As New IniTools.IniItem("Wcf", "WcfPort", "8525")
    Private _WcfInstance As New IniTools.IniItem("Wcf", "WcfInstance", "WcfCodsV2")
    Private _InterNetAddress As New IniTools.IniItem("Wcf", "InterNetAddress", "http://www.baidu.com")

    ''' <summary>
    ''' The field and property drop letters compared with the key. The key written is P_MarketId, so
    ''' searching for PMarkeId will not find the INI entry.
    ''' </summary>
    Private _PMarkeId As New IniTools.IniItem("Wcf", "P_MarketId", "")
    ''' <summary>
    ''' Timing-like defaults from here down are digit strings, for example 30000 for HeartTime and
    ''' LoginTime and 1000 for HostTime. No unit is stated anywhere in this class.
    ''' </summary>
    Private _HeartTime As New IniTools.IniItem("Wcf", "HeartTime", "30000")
    Private _LoginTime As New IniTools.IniItem("Wcf", "LoginTime", "30000")
    Private _HostTime As New IniTools.IniItem("Wcf", "HostTime", "1000")
    ''' <summary>
    ''' This flag-like entry defaults to the single letter N and is stored as text like every other
    ''' value here.
    ''' </summary>
    Private _GetServerFromInternet As New IniTools.IniItem("Wcf", "GetServerFromInternet", "N")
    Private _Gateway As New IniTools.IniItem("Wcf", "Gateway", "LanEnd")


    Private _CheckTime As New IniTools.IniItem("Wcf", "CheckTime", "5000")
    ''' <summary>
    ''' VerCheckTime is declared beside CheckTime, but its property sits near the end of the class.
    ''' Its default of 1800000 is the largest of the digit defaults.
    ''' </summary>
    Private _VerCheckTime As New IniTools.IniItem("Wcf", "VerCheckTime", "1800000")
    Private _ClientShutDownTime As New IniTools.IniItem("Wcf", "ClientShutDownTime", "50000")
    Private _DataTime As New IniTools.IniItem("Wcf", "DataTime", "60000")
    Private _XsTime As New IniTools.IniItem("Wcf", "XsTime", "20000")
    Private _XsNum As New IniTools.IniItem("Wcf", "XsNum", "10")
    Private _XsDelNum As New IniTools.IniItem("Wcf", "XsDelNum", "10")
    ''' <summary>
    ''' AllTime is the last of the Wcf entries. Its default of 172800 is also kept as a string.
    ''' </summary>
    Private _AllTime As New IniTools.IniItem("Wcf", "AllTime", "172800")
    ''' <summary>
    ''' In the File group, the first eight keys carry an s prefix that their property names drop, so
    ''' DownLoadPath maps to key sDownLoadPath. The last four keys match their property names. Every
    ''' default path begins with an @ token that nothing in this class substitutes.
    ''' </summary>
    Private _DownLoadPath As New IniTools.IniItem("File", "sDownLoadPath", "@path/DownLoad")
    Private _MessagePath As New IniTools.IniItem("File", "sMessagePath", "@Path/Message")
    Private _DataPath As New IniTools.IniItem("File", "sDataPath", "@Path/Data")
    Private _DataBackPath As New IniTools.IniItem("File", "sDataBackPath", "@Path/DataBack")
    Private _GDSDataPath As New IniTools.IniItem("File", "sGDSDataPath", "@Path/GDSChange")
    Private _ChgDataPath As New IniTools.IniItem("File", "sChgDataPath", "@Path/Change")
    Private _ChgBackDataPath As New IniTools.IniItem("File", "sChgBackDataPath", "@Path/ChangeBack")
    Private _LogPath As New IniTools.IniItem("File", "sLogPath", "@Path/Log")
    Private _XsSharedPath As New IniTools.IniItem("File", "XsSharedPath", "@Path/XsShared")
    Private _XsBackPath As New IniTools.IniItem("File", "XsBackPath", "@Path/XsBack")
    ''' <summary>
    ''' EndXsSharedPath and EndXsBackPath start with the same text as XsSharedPath and XsBackPath
    ''' but under their own keys, so each pair can be set to different paths.
    ''' </summary>
    Private _EndXsSharedPath As New IniTools.IniItem("File", "EndXsSharedPath", "@Path/XsShared")
    Private _EndXsBackPath As New IniTools.IniItem("File", "EndXsBackPath", "@Path/XsBack")
    ''' <summary>
    ''' FileName is a plain string, not an IniItem. It stays Nothing until a caller assigns it,
    ''' since no initializer or constructor sets it.
    ''' </summary>
    Private _FileName As String
    ''' <summary>
    ''' This is the only IniItem field without an initializer. DefaultFormat therefore returns
    ''' Nothing until assigned, and any member access on it before then raises a
    ''' NullReferenceException.
    ''' </summary>
    Private _DefaultFormat As IniTools.IniItem
    ''' <summary>
    ''' The property is spelled Endip while the key is EndIp. VB member names are case-insensitive,
    ''' so both spellings bind to this property in calling code.
    ''' </summary>
    Public Property Endip() As IniTools.IniItem
        Get

            Return _EndIp
        End Get
        Set(ByVal value As IniTools.IniItem)
            ' A setter replaces the whole item. Afterwards the property carries the key and
            ' starting value of the item it was given, not the ones declared in the field.
            ' Assigning Nothing is accepted, and later gets then return Nothing.
            _EndIp = value
        End Set
    End Property
    Public Property WanIpindex() As IniTools.IniItem
        Get

            Return _WanIpindex
        End Get
        Set(ByVal value As IniTools.IniItem)
            _WanIpindex = value
        End Set
    End Property
    Public Property WanMode() As IniTools.IniItem
        Get

            Return _WanMode
        End Get
        Set(ByVal value As IniTools.IniItem)
            _WanMode = value
        End Set
    End Property
    Public Property Bz() As IniTools.IniItem
        Get

            Return _Bz
        End Get
        Set(ByVal value As IniTools.IniItem)
            _Bz = value
        End Set
    End Property
    Public Property No1() As IniTools.IniItem
        Get

            Return _No1
        End Get
        Set(ByVal value As IniTools.IniItem)
            _No1 = value
        End Set
    End Property
    Public Property WcfId() As IniTools.IniItem
        Get

            Return _WcfId
        End Get
        Set(ByVal value As IniTools.IniItem)
            _WcfId = value
        End Set
    End Property
    Public Property WcfName() As IniTools.IniItem
        Get

            Return _WcfName
        End Get
        Set(ByVal value As IniTools.IniItem)
            _WcfName = value
        End Set
    End Property
    Public Property En() As IniTools.IniItem
        Get

            Return _En
        End Get
        Set(ByVal value As IniTools.IniItem)
            _En = value
        End Set
    End Property
    Public Property WcfMode() As IniTools.IniItem
        Get

            Return _WcfMode
        End Get
        Set(ByVal value As IniTools.IniItem)
            _WcfMode = value
        End Set
    End Property
    ''' <summary>
    ''' The lower-case name matches the key dbtype. It is exposed after WcfMode although its field
    ''' comes first; declaration order has no effect on behaviour.
    ''' </summary>
    Public Property dbtype() As IniTools.IniItem
        Get

            Return _dbtype
        End Get
        Set(ByVal value As IniTools.IniItem)
            _dbtype = value
        End Set
    End Property
    ''' <summary>
    ''' RemoteServer and ServerIp are the only Wcf entries besides P_MarketId whose starting value
    ''' is empty text.
    ''' </summary>
    Public Property RemoteServer() As IniTools.IniItem
        Get

            Return _RemoteServer
        End Get
        Set(ByVal value As IniTools.IniItem)
            _RemoteServer = value
        End Set
    End Property
    Public Property ServerIp() As IniTools.IniItem
        Get

            Return _ServerIp
        End Get
        Set(ByVal value As IniTools.IniItem)
            _ServerIp = value
        End Set
    End Property
    Public Property HttpPort() As IniTools.IniItem
        Get

            Return _HttpPort
        End Get
        Set(ByVal value As IniTools.IniItem)
            _HttpPort = value
        End Set
    End Property
    Public Property HttpCallBackPort() As IniTools.IniItem
        Get

            Return _HttpCallBackPort
        End Get
        Set(ByVal value As IniTools.IniItem)
            _HttpCallBackPort = value
        End Set
    End Property

    Public Property WcfPort() As IniTools.IniItem
        Get
            Return _WcfPort
        End Get
        Set(ByVal value As IniTools.IniItem)
            _WcfPort = value
        End Set
    End Property

    Public Property WcfInstance() As IniTools.IniItem
        Get
            Return _WcfInstance
        End Get
        Set(ByVal value As IniTools.IniItem)
            _WcfInstance = value
        End Set
    End Property
    Public Property InterNetAddress() As IniTools.IniItem
        Get
            Return _InterNetAddress
        End Get
        Set(ByVal value As IniTools.IniItem)
            _InterNetAddress = value
        End Set
    End Property

    ''' <summary>
    ''' This property exposes the item keyed P_MarketId. Replacing it through the setter can change
    ''' that key, as with every other setter here.
    ''' </summary>
    Public Property PMarkeId() As IniTools.IniItem
        Get
            Return _PMarkeId
        End Get
        Set(ByVal value As IniTools.IniItem)
            _PMarkeId = value
        End Set
    End Property

    Public Property HeartTime() As IniTools.IniItem
        Get
            Return _HeartTime
        End Get
        Set(ByVal value As IniTools.IniItem)
            _HeartTime = value
        End Set
    End Property

    Public Property LoginTime() As IniTools.IniItem
        Get
            Return _LoginTime
        End Get
        Set(ByVal value As IniTools.IniItem)
            _LoginTime = value
        End Set
    End Property

    Public Property HostTime() As IniTools.IniItem
        Get
            Return _HostTime
        End Get
        Set(ByVal value As IniTools.IniItem)
            _HostTime = value
        End Set
    End Property


    ''' <summary>
    ''' CheckTime defaults to 5000, a digit string like the other timing entries around it.
    ''' </summary>
    Public Property CheckTime() As IniTools.IniItem
        Get
            Return _CheckTime
        End Get
        Set(ByVal value As IniTools.IniItem)
            _CheckTime = value
        End Set
    End Property
    Public Property ClientShutDownTime() As IniTools.IniItem
        Get
            Return _ClientShutDownTime
        End Get
        Set(ByVal value As IniTools.IniItem)
            _ClientShutDownTime = value
        End Set
    End Property

    Public Property DataTime() As IniTools.IniItem
        Get
            Return _DataTime
        End Get
        Set(ByVal value As IniTools.IniItem)
            _DataTime = value
        End Set
    End Property
    Public Property XsTime() As IniTools.IniItem
        Get
            Return _XsTime
        End Get
        Set(ByVal value As IniTools.IniItem)
            _XsTime = value
        End Set
    End Property
    ''' <summary>
    ''' XsNum and XsDelNum both default to 10. They are separate items, so changing one leaves the
    ''' other unaffected.
    ''' </summary>
    Public Property XsNum() As IniTools.IniItem
        Get
            Return _XsNum
        End Get
        Set(ByVal value As IniTools.IniItem)
            _XsNum = value
        End Set
    End Property

    Public Property XsDelNum() As IniTools.IniItem
        Get
            Return _XsDelNum
        End Get
        Set(ByVal value As IniTools.IniItem)
            _XsDelNum = value
        End Set
    End Property

    Public Property AllTime() As IniTools.IniItem
        Get
            Return _AllTime
        End Get
        Set(ByVal value As IniTools.IniItem)
            _AllTime = value
        End Set
    End Property
    ''' <summary>
    ''' This property reads and writes the item whose key is sDownLoadPath, not DownLoadPath.
    ''' </summary>
    Public Property DownLoadPath() As IniTools.IniItem
        Get
            Return _DownLoadPath
        End Get
        Set(ByVal value As IniTools.IniItem)
            _DownLoadPath = value
        End Set
    End Property

    Public Property MessagePath() As IniTools.IniItem
        Get
            Return _MessagePath
        End Get
        Set(ByVal value As IniTools.IniItem)
            _MessagePath = value
        End Set
    End Property
    Public Property DataPath() As IniTools.IniItem
        Get
            Return _DataPath
        End Get
        Set(ByVal value As IniTools.IniItem)
            _DataPath = value
        End Set
    End Property
    Public Property DataBackPath() As IniTools.IniItem
        Get
            Return _DataBackPath
        End Get
        Set(ByVal value As IniTools.IniItem)
            _DataBackPath = value
        End Set
    End Property
    Public Property GDSDataPath() As IniTools.IniItem
        Get
            Return _GDSDataPath
        End Get
        Set(ByVal value As IniTools.IniItem)
            _GDSDataPath = value
        End Set
    End Property
    Public Property ChgDataPath() As IniTools.IniItem
        Get
            Return _ChgDataPath
        End Get
        Set(ByVal value As IniTools.IniItem)
            _ChgDataPath = value
        End Set
    End Property
    Public Property ChgBackDataPath() As IniTools.IniItem
        Get
            Return _ChgBackDataPath
        End Get
        Set(ByVal value As IniTools.IniItem)
            _ChgBackDataPath = value
        End Set
    End Property
    ''' <summary>
    ''' LogPath maps to key sLogPath, following the same s-prefix pattern as the other paths before
    ''' XsSharedPath.
    ''' </summary>
    Public Property LogPath() As IniTools.IniItem
        Get
            Return _LogPath
        End Get
        Set(ByVal value As IniTools.IniItem)
            _LogPath = value
        End Set
    End Property

    ''' <summary>
    ''' From here down, the File keys have no s prefix, so the key text matches the property name
    ''' exactly.
    ''' </summary>
    Public Property XsSharedPath() As IniTools.IniItem
        Get
            Return _XsSharedPath
        End Get
        Set(ByVal value As IniTools.IniItem)
            _XsSharedPath = value
        End Set
    End Property

    Public Property XsBackPath() As IniTools.IniItem
        Get
            Return _XsBackPath
        End Get
        Set(ByVal value As IniTools.IniItem)
            _XsBackPath = value
        End Set
    End Property

    Public Property EndXsSharedPath() As IniTools.IniItem
        Get
            Return _EndXsSharedPath
        End Get
        Set(ByVal value As IniTools.IniItem)
            _EndXsSharedPath = value
        End Set
    End Property

    Public Property EndXsBackPath() As IniTools.IniItem
        Get
            Return _EndXsBackPath
        End Get
        Set(ByVal value As IniTools.IniItem)
            _EndXsBackPath = value
        End Set
    End Property

    ''' <summary>
    ''' FileName is the only member not wrapped in an IniItem. Nothing in this class uses it to
    ''' locate or open a file.
    ''' </summary>
    Public Property FileName() As String
        Get
            Return _FileName
        End Get
        Set(ByVal value As String)
            _FileName = value
        End Set
    End Property
    ''' <summary>
    ''' DefaultFormat exposes the uninitialized item field, so a caller must assign it before
    ''' reading anything from it.
    ''' </summary>
    Public Property DefaultFormat() As IniTools.IniItem
        Get
            Return _DefaultFormat
        End Get
        Set(ByVal value As IniTools.IniItem)
            _DefaultFormat = value
        End Set
    End Property

    Public Property VerCheckTime() As IniTools.IniItem
        Get
            Return _VerCheckTime
        End Get
        Set(ByVal value As IniTools.IniItem)
            _VerCheckTime = value
        End Set
    End Property
    ''' <summary>
    ''' This property exposes the N-defaulted flag. Because values are strings, code reading it
    ''' compares text rather than a Boolean.
    ''' </summary>
    Public Property GetServerFromInternet() As IniTools.IniItem
        Get
            Return _GetServerFromInternet
        End Get
        Set(ByVal value As IniTools.IniItem)
            _GetServerFromInternet = value
        End Set
    End Property

    ''' <summary>
    ''' Gateway defaults to the text label LanEnd. Like the Lan default of EndIp, nothing in this
    ''' class checks it against a fixed set of choices.
    ''' </summary>
    Public Property Gateway() As IniTools.IniItem
        Get
            Return _Gateway
        End Get
        Set(ByVal value As IniTools.IniItem)
            _Gateway = value
        End Set
    End Property
End Class
