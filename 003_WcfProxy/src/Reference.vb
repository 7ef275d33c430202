' Defines the wire shapes a WCF client uses to call a service: a request and a response message
' contract for each operation, plus the data types those messages carry. Each request wraps its
' fields in an element named after the operation, and each reply wraps its result in an element
' with a Response suffix, with field order fixed by the Order values. ClientInfoBase describes one
' client; it travels alone inside Join and as an array inside GetAllUserResponse. XsBytes pairs
' bytes with file names, and SendXsReturn pairs a file name with a state string. None of these
' types holds logic or shared state: a caller fills a request through its constructor or fields,
' and the serializer fills replies through the parameterless constructors. Element names,
' namespaces and order all come from the names and attributes here, so any rename or reorder
' changes what goes over the wire.
Option Strict On
Option Explicit On


''' <summary>
''' With IsWrapped true, the body field is written inside an element named FishLeave in the wrapper
''' namespace. Both the wrapper name and the namespace must match what the service expects for the
''' body to be read.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="FishLeave", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0")>  _
Public Class FishLeaveRequest
    
    ''' <summary>
    ''' No ElementName is given, so the element is named after the field itself, and renaming sId
    ''' renames it on the wire. Under XmlSerializer, IsNullable makes a Nothing value go out as an
    ''' element marked nil instead of being left out.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sId As String
    
    ''' <summary>
    ''' The public parameterless constructor lets the serializer create the object before it sets
    ''' fields. Without it, instances of this type cannot be deserialized.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' This convenience constructor fills the single body field in one call. It is equivalent to
    ''' setting sId after using the parameterless constructor.
    ''' </summary>
    Public Sub New(ByVal sId As String)
        MyBase.New
        Me.sId = sId
    End Sub
End Class

''' <summary>
''' This reply has no body members, so it arrives as an empty FishLeaveResponse wrapper element. The
''' class gives the operation a typed reply that carries nothing to read.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="FishLeaveResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0")>  _
Public Class FishLeaveResponse
    
    Public Sub New()
        MyBase.New
    End Sub
End Class

''' <summary>
''' This has the same shape as FishLeaveRequest. Only the wrapper name CodsLeave distinguishes the
''' two bodies.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="CodsLeave", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0")>  _
Public Class CodsLeaveRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sId As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal sId As String)
        MyBase.New
        Me.sId = sId
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="CodsLeaveResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0")>  _
Public Class CodsLeaveResponse
    
    Public Sub New()
        MyBase.New
    End Sub
End Class

''' <summary>
''' This request carries two strings. Order 0 and 1 fix sId before smessage in the body, whatever
''' order the fields are declared in.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="SendToCods", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0")>  _
Public Class SendToCodsRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sId As String
    
    ''' <summary>
    ''' Order 1 places this element after sId. If both strings are Nothing, the body still holds two
    ''' nil-marked elements.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public smessage As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' The arguments are assigned in the same sequence as their Order values. A positional call
    ''' therefore maps its first string to element 0 and its second to element 1.
    ''' </summary>
    Public Sub New(ByVal sId As String, ByVal smessage As String)
        MyBase.New
        Me.sId = sId
        Me.smessage = smessage
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="SendToCodsResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0")>  _
Public Class SendToCodsResponse
    
    Public Sub New()
        MyBase.New
    End Sub
End Class

''' <summary>
''' This class describes one client. Its XmlType namespace puts its elements in the data type's
''' schema namespace rather than the message namespace, and that namespace travels with it when it
''' nests inside Join or GetAllUserResponse. Serializable also permits runtime serialization of
''' instances outside the message path.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.2152"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/WcfClientClass")>  _
Public Class ClientInfoBase
    
    ''' <summary>
    ''' The backing fields carry no attributes. The wire element names come from the property names
    ''' below, including their leading underscore, so those names must not be tidied.
    ''' </summary>
    Private _HostNameField As String
    
    Private _IpAddressField As String
    
    Private _JoinModeField As ClientInfoBaseClientMode
    
    ''' <summary>
    ''' Date is a value type and these properties have no IsNullable. A date that was never set
    ''' holds Date.MinValue and is still written out.
    ''' </summary>
    Private _LastTimeField As Date
    
    Private _LoginTimeField As Date
    
    Private _OnlyIdField As String
    
    Private _PrevTimeField As Date
    
    Private _UserIdField As String
    
    Private _UserNameField As String
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Each property carries an Order from 0 to 8, following the alphabetical order of the property
    ''' names. XmlSerializer rejects a type where some members have Order and others do not, so any
    ''' added property needs an Order too.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Order:=0, IsNullable:=true)>  _
    Public Property _HostName() As String
        Get
            Return Me._HostNameField
        End Get
        Set
            Me._HostNameField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=1, IsNullable:=true)>  _
    Public Property _IpAddress() As String
        Get
            Return Me._IpAddressField
        End Get
        Set
            Me._IpAddressField = value
        End Set
    End Property
    
    ''' <summary>
    ''' The enum has no IsNullable, so this element is always written. An unset value goes out as
    ''' Local, the member with value 0.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
    Public Property _JoinMode() As ClientInfoBaseClientMode
        Get
            Return Me._JoinModeField
        End Get
        Set
            Me._JoinModeField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
    Public Property _LastTime() As Date
        Get
            Return Me._LastTimeField
        End Get
        Set
            Me._LastTimeField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
    Public Property _LoginTime() As Date
        Get
            Return Me._LoginTimeField
        End Get
        Set
            Me._LoginTimeField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=5, IsNullable:=true)>  _
    Public Property _OnlyId() As String
        Get
            Return Me._OnlyIdField
        End Get
        Set
            Me._OnlyIdField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
    Public Property _PrevTime() As Date
        Get
            Return Me._PrevTimeField
        End Get
        Set
            Me._PrevTimeField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=7, IsNullable:=true)>  _
    Public Property _UserId() As String
        Get
            Return Me._UserIdField
        End Get
        Set
            Me._UserIdField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=8, IsNullable:=true)>  _
    Public Property _UserName() As String
        Get
            Return Me._UserNameField
        End Get
        Set
            Me._UserNameField = value
        End Set
    End Property
End Class

''' <summary>
''' TypeName names the schema type ClientInfoBase.ClientMode in the same namespace as
''' ClientInfoBase. Values travel as their member names rather than as numbers, so renaming a member
''' changes the text sent.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.2152"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute(TypeName:="ClientInfoBase.ClientMode", [Namespace]:="http://schemas.datacontract.org/2004/07/WcfClientClass")>  _
Public Enum ClientInfoBaseClientMode
    
    ''' <summary>
    ''' Local is the first member, value 0. It is what any ClientInfoBase holds when _JoinMode was
    ''' never assigned.
    ''' </summary>
    Local
    
    LanEnd
    
    ''' <summary>
    ''' End is bracketed because it is a Visual Basic keyword. The serialized name is still the
    ''' plain word End.
    ''' </summary>
    [End]
End Enum

''' <summary>
''' This type holds two nullable strings, the file name at Order 0 and the state at Order 1. It
''' lives in the same data namespace as ClientInfoBase.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.2152"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/WcfClientClass")>  _
Public Class SendXsReturn
    
    Private _FileNameField As String
    
    Private _StateField As String
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Sub New()
        MyBase.New
    End Sub
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=0, IsNullable:=true)>  _
    Public Property _FileName() As String
        Get
            Return Me._FileNameField
        End Get
        Set
            Me._FileNameField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=1, IsNullable:=true)>  _
    Public Property _State() As String
        Get
            Return Me._StateField
        End Get
        Set
            Me._StateField = value
        End Set
    End Property
End Class

''' <summary>
''' This type holds a byte payload, a short file name and a full file name, in that wire order.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.2152"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/WcfClientClass")>  _
Public Class XsBytes
    
    Private _BytesField() As Byte
    
    Private _FileNameField As String
    
    Private _FullFileNameField As String
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' DataType base64Binary makes the array travel as one base64 text element. A payload of n
    ''' bytes grows to 4 times the ceiling of n/3 characters, so 3000 bytes become 4000 characters.
    ''' A Nothing array is sent marked nil, while a zero-length array is sent as an empty element.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Order:=0, IsNullable:=true, DataType:="base64Binary")>  _
    Public Property _Bytes() As Byte()
        Get
            Return Me._BytesField
        End Get
        Set
            Me._BytesField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=1, IsNullable:=true)>  _
    Public Property _FileName() As String
        Get
            Return Me._FileNameField
        End Get
        Set
            Me._FileNameField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=2, IsNullable:=true)>  _
    Public Property _FullFileName() As String
        Get
            Return Me._FullFileNameField
        End Get
        Set
            Me._FullFileNameField = value
        End Set
    End Property
End Class

''' <summary>
''' The body of this request is one ClientInfoBase under the element MeInfo inside a Join wrapper.
''' The whole client record, with its nine ordered child elements, travels as that single child.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="Join", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0")>  _
Public Class Join
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public MeInfo As ClientInfoBase
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal MeInfo As ClientInfoBase)
        MyBase.New
        Me.MeInfo = MeInfo
    End Sub
End Class

''' <summary>
''' This request has no body members, so it is only an empty test wrapper. XML names are case
''' sensitive, so the lowercase wrapper name must stay as written.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="test", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0")>  _
Public Class testRequest
    
    Public Sub New()
        MyBase.New
    End Sub
End Class

''' <summary>
''' The reply carries one string under testResult. A nil element reads back as Nothing, so a caller
''' should check before using the value.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="testResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0")>  _
Public Class testResponse
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public testResult As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal testResult As String)
        MyBase.New
        Me.testResult = testResult
    End Sub
End Class

''' <summary>
''' This has the same single sId shape as the leave requests, under the ImAlive wrapper.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="ImAlive", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0")>  _
Public Class ImAliveRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sId As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal sId As String)
        MyBase.New
        Me.sId = sId
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="ImAliveResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0")>  _
Public Class ImAliveResponse
    
    Public Sub New()
        MyBase.New
    End Sub
End Class

''' <summary>
''' This request has an empty body. The wrapper element alone selects the operation's message shape.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetAllUser", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0")>  _
Public Class GetAllUserRequest
    
    Public Sub New()
        MyBase.New
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetAllUserResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0")>  _
Public Class GetAllUserResponse
    
    ''' <summary>
    ''' XmlArray turns this field into a wrapper element holding one ClientInfoBase child per entry,
    ''' with the items in the data type's namespace. A nil wrapper reads back as Nothing and an
    ''' empty wrapper as a zero-length array, so readers must handle both.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true),  _
     System.Xml.Serialization.XmlArrayItemAttribute(Namespace:="http://schemas.datacontract.org/2004/07/WcfClientClass")>  _
    Public GetAllUserResult() As ClientInfoBase
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal GetAllUserResult() As ClientInfoBase)
        MyBase.New
        Me.GetAllUserResult = GetAllUserResult
    End Sub
End Class

''' <summary>
''' This request carries three strings at Order 0, 1 and 2. DownloadFileBybyteRequest repeats the
''' same three strings.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="FileLength", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0")>  _
Public Class FileLengthRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sPathBz As String
    
    ''' <summary>
    ''' The field is spelled sBz here but sbz in DownloadFileBybyteRequest. Element names follow the
    ''' field spelling exactly, so the two elements differ on the wire, and neither may be respelled
    ''' without changing its message.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sBz As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sFile As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal sPathBz As String, ByVal sBz As String, ByVal sFile As String)
        MyBase.New
        Me.sPathBz = sPathBz
        Me.sBz = sBz
        Me.sFile = sFile
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="FileLengthResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0")>  _
Public Class FileLengthResponse
    
    ''' <summary>
    ''' A Long with no IsNullable is always present in the reply type. It reads as 0 if the reply
    ''' leaves the element out.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)>  _
    Public FileLengthResult As Long
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal FileLengthResult As Long)
        MyBase.New
        Me.FileLengthResult = FileLengthResult
    End Sub
End Class

''' <summary>
''' This request repeats FileLengthRequest's three strings at Order 0 to 2 and adds two Long values
''' at Order 3 and 4.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="DownloadFileBybyte", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0")>  _
Public Class DownloadFileBybyteRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sPathBz As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sbz As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sFile As String
    
    ''' <summary>
    ''' Long members are value types and are always written. Leaving one unset sends 0.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=3)>  _
    Public buffer As Long
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=4)>  _
    Public lSeek As Long
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' The argument order matches Order 0 to 4. Because buffer and lSeek are both Long, a call that
    ''' swaps them still compiles, yet each value is sent under the other's element.
    ''' </summary>
    Public Sub New(ByVal sPathBz As String, ByVal sbz As String, ByVal sFile As String, ByVal buffer As Long, ByVal lSeek As Long)
        MyBase.New
        Me.sPathBz = sPathBz
        Me.sbz = sbz
        Me.sFile = sFile
        Me.buffer = buffer
        Me.lSeek = lSeek
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="DownloadFileBybyteResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0")>  _
Public Class DownloadFileBybyteResponse
    
    ''' <summary>
    ''' The reply's base64 text is decoded into this array. A nil element leaves it Nothing, so
    ''' check for Nothing before reading Length.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, DataType:="base64Binary")>  _
    Public DownloadFileBybyteResult() As Byte
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal DownloadFileBybyteResult() As Byte)
        MyBase.New
        Me.DownloadFileBybyteResult = DownloadFileBybyteResult
    End Sub
End Class
