' Defines the request and response message bodies for a set of SOAP service operations used
' through a WCF client. Each request class wraps one operation's arguments in an element named
' after the operation. Each response class wraps exactly one result member in the matching
' name-plus-Response element. The MessageBodyMember and XmlSerializer attributes fix each
' element's order, name, encoding and null handling, so the wire format is set by these
' declarations and not by any logic. Callers fill a request through its positional constructor or
' its public fields, then read the single result field of the reply. Option Strict On rejects
' implicit narrowing conversions, such as a String argument passed to a Short or Decimal
' parameter.
Option Strict On
Option Explicit On



''' <summary>
''' IsWrapped=True makes the serializer write the seven body members inside one GetData element in
''' the shared namespace, so the wrapper name must stay equal to the operation name.
''' DebuggerStepThrough makes the debugger step over these constructors rather than into them.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetData", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetDataRequest
    
    ''' <summary>
    ''' Order sets the element's position inside the wrapper: sMode is written first and sLastTime,
    ''' at Order 6, last. A service reading this contract expects that sequence, so renumbering or
    ''' inserting a member changes the wire format. IsNullable=True writes a Nothing string as an
    ''' element marked xsi:nil instead of leaving it out.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sMode As String
    
    ''' <summary>
    ''' No ElementName is given, so the XML element takes the field's own name. Renaming sWcfId here
    ''' renames the element on the wire.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sWcfId As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sWcfName As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=3),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sNo1 As String
    
    ''' <summary>
    ''' Like every String member in this file, sBz is passed through as text with no length or
    ''' content check in this class.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=4),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sBz As String
    
    ''' <summary>
    ''' sLastDate and sLastTime are plain strings, so no date or time format is checked or converted
    ''' here. Whatever text the caller supplies is what goes into the element.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=5),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sLastDate As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=6),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sLastTime As String
    
    ''' <summary>
    ''' Leaves every field Nothing. The serializer needs this constructor to create the object
    ''' before it fills the fields. A request sent straight after this constructor carries seven nil
    ''' elements.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Parameters follow the Order values 0 to 6. All seven are String, so swapping two arguments
    ''' still compiles but sends each value under the other element. For example, New("A", "B", ...)
    ''' sends A as sMode and B as sWcfId.
    ''' </summary>
    Public Sub New(ByVal sMode As String, ByVal sWcfId As String, ByVal sWcfName As String, ByVal sNo1 As String, ByVal sBz As String, ByVal sLastDate As String, ByVal sLastTime As String)
        MyBase.New
        Me.sMode = sMode
        Me.sWcfId = sWcfId
        Me.sWcfName = sWcfName
        Me.sNo1 = sNo1
        Me.sBz = sBz
        Me.sLastDate = sLastDate
        Me.sLastTime = sLastTime
    End Sub
End Class

''' <summary>
''' The reply wrapper is named GetDataResponse and holds a single result member. Every response
''' class in this file follows the same name-plus-Response pattern.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetDataResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetDataResponse
    
    ''' <summary>
    ''' DataType base64Binary sends the byte array as base64 text, four characters for every three
    ''' bytes. For example, the bytes 1, 2, 3 travel as AQID. A nil element comes back as Nothing,
    ''' so the array length can't be read without checking for Nothing first.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)>  _
    Public GetDataResult() As Byte
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Stores the array reference as passed, without copying. Later changes to the caller's array
    ''' are therefore visible through GetDataResult.
    ''' </summary>
    Public Sub New(ByVal GetDataResult() As Byte)
        MyBase.New
        Me.GetDataResult = GetDataResult
    End Sub
End Class

''' <summary>
''' Eleven body members go inside a GetDataAccessVer wrapper. Unlike GetDataRequest, sMode sits at
''' Order 5 here, after sGetMode, sWcfInfo, sBz, sSc and sSkj. A shared field name therefore does
''' not mean a shared position across operations.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetDataAccessVer", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetDataAccessVerRequest
    
    ''' <summary>
    ''' sGetMode is a separate element from sMode at Order 5, and both are sent whenever the request
    ''' is serialized.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sGetMode As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sWcfInfo As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sBz As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=3),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sSc As String
    
    ''' <summary>
    ''' The spelling sSkj here differs from sSKJ in getServerDateTimeRequest. XML element names are
    ''' case-sensitive, so each class must keep its own spelling for its service operation to read
    ''' the value.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=4),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sSkj As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=5),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sMode As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=6),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sLastNy As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=7),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sLastTime As String
    
    ''' <summary>
    ''' sParaVer and sStructureVer are carried as text. Nothing in this class parses or compares
    ''' them as version numbers.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=8),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sParaVer As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=9),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sStructureVer As String
    
    ''' <summary>
    ''' sGateway, with a lower-case w, is the last member at Order 10. The later operations use
    ''' sGateWay, and each class must keep its own casing because the element name comes from the
    ''' field name.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=10),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sGateway As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' The eleven String parameters map one-to-one onto Order 0 through 10. With this many
    ''' arguments of the same type, VB named arguments such as sMode:=... and sGateway:=... keep a
    ''' value from landing in the wrong element.
    ''' </summary>
    Public Sub New(ByVal sGetMode As String, ByVal sWcfInfo As String, ByVal sBz As String, ByVal sSc As String, ByVal sSkj As String, ByVal sMode As String, ByVal sLastNy As String, ByVal sLastTime As String, ByVal sParaVer As String, ByVal sStructureVer As String, ByVal sGateway As String)
        MyBase.New
        Me.sGetMode = sGetMode
        Me.sWcfInfo = sWcfInfo
        Me.sBz = sBz
        Me.sSc = sSc
        Me.sSkj = sSkj
        Me.sMode = sMode
        Me.sLastNy = sLastNy
        Me.sLastTime = sLastTime
        Me.sParaVer = sParaVer
        Me.sStructureVer = sStructureVer
        Me.sGateway = sGateway
    End Sub
End Class

''' <summary>
''' The reply wrapper GetDataAccessVerResponse holds one base64 byte-array result.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetDataAccessVerResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetDataAccessVerResponse
    
    ''' <summary>
    ''' Decoded from base64 back into bytes on receipt. An empty array and a nil element give
    ''' different results: a zero-length array versus Nothing.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)>  _
    Public GetDataAccessVerResult() As Byte
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Keeps the caller's array reference as is, with no copy or validation.
    ''' </summary>
    Public Sub New(ByVal GetDataAccessVerResult() As Byte)
        MyBase.New
        Me.GetDataAccessVerResult = GetDataAccessVerResult
    End Sub
End Class

''' <summary>
''' Sends a byte array first and then five strings. sWcfInfo, sBz, sSc and sSkj keep the Order
''' values 1 to 4 that they have in GetDataAccessVerRequest, but sGateway moves from Order 10 there
''' to Order 5 here.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="AcceptXs", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class AcceptXsRequest
    
    ''' <summary>
    ''' The whole array is base64-encoded inline in the message body, so it grows by about a third
    ''' on the wire. For example, 3000 bytes become 4000 characters. A Nothing array is sent as a
    ''' nil element.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)>  _
    Public dZipSet() As Byte
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sWcfInfo As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sBz As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=3),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sSc As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=4),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sSkj As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=5),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sGateway As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' dZipSet is the only non-String parameter. With Option Strict On, passing a String in its
    ''' place fails to compile, but the five String parameters after it can still be swapped without
    ''' any error.
    ''' </summary>
    Public Sub New(ByVal dZipSet() As Byte, ByVal sWcfInfo As String, ByVal sBz As String, ByVal sSc As String, ByVal sSkj As String, ByVal sGateway As String)
        MyBase.New
        Me.dZipSet = dZipSet
        Me.sWcfInfo = sWcfInfo
        Me.sBz = sBz
        Me.sSc = sSc
        Me.sSkj = sSkj
        Me.sGateway = sGateway
    End Sub
End Class

''' <summary>
''' The reply wrapper is AcceptXsResponse, carrying one base64 byte-array result.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="AcceptXsResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class AcceptXsResponse
    
    ''' <summary>
    ''' A nil element gives Nothing, and an empty element gives a zero-length array.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)>  _
    Public AcceptXsResult() As Byte
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal AcceptXsResult() As Byte)
        MyBase.New
        Me.AcceptXsResult = AcceptXsResult
    End Sub
End Class

''' <summary>
''' Has the same seven members as GetDataRequest, plus sWcfMode at Order 0. Every other member moves
''' one position later: sMode is Order 1 here against Order 0 there, and sLastTime is Order 7
''' against 6.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetDataByWcf", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetDataByWcfRequest
    
    ''' <summary>
    ''' sWcfMode is the element written first inside the GetDataByWcf wrapper.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sWcfMode As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sMode As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sWcfId As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=3),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sWcfName As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=4),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sNo1 As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=5),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sBz As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=6),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sLastDate As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=7),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sLastTime As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' The first parameter is sWcfMode, not sMode. Code copied from a GetDataRequest constructor
    ''' call needs an extra leading argument, or every value shifts one element along.
    ''' </summary>
    Public Sub New(ByVal sWcfMode As String, ByVal sMode As String, ByVal sWcfId As String, ByVal sWcfName As String, ByVal sNo1 As String, ByVal sBz As String, ByVal sLastDate As String, ByVal sLastTime As String)
        MyBase.New
        Me.sWcfMode = sWcfMode
        Me.sMode = sMode
        Me.sWcfId = sWcfId
        Me.sWcfName = sWcfName
        Me.sNo1 = sNo1
        Me.sBz = sBz
        Me.sLastDate = sLastDate
        Me.sLastTime = sLastTime
    End Sub
End Class

''' <summary>
''' The reply wrapper GetDataByWcfResponse holds one base64 byte-array result.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetDataByWcfResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetDataByWcfResponse
    
    ''' <summary>
    ''' Decoded from base64 on receipt. A nil element gives Nothing.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)>  _
    Public GetDataByWcfResult() As Byte
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal GetDataByWcfResult() As Byte)
        MyBase.New
        Me.GetDataByWcfResult = GetDataByWcfResult
    End Sub
End Class

''' <summary>
''' Members, Order values and constructor match GetDataRequest exactly. Only the wrapper name
''' GetDataByDset tells the two messages apart on the wire, so that name must not be changed.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetDataByDset", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetDataByDsetRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sMode As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sWcfId As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sWcfName As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=3),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sNo1 As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=4),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sBz As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=5),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sLastDate As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=6),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sLastTime As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Same parameter order as the GetDataRequest constructor, sMode through sLastTime, each stored
    ''' as given.
    ''' </summary>
    Public Sub New(ByVal sMode As String, ByVal sWcfId As String, ByVal sWcfName As String, ByVal sNo1 As String, ByVal sBz As String, ByVal sLastDate As String, ByVal sLastTime As String)
        MyBase.New
        Me.sMode = sMode
        Me.sWcfId = sWcfId
        Me.sWcfName = sWcfName
        Me.sNo1 = sNo1
        Me.sBz = sBz
        Me.sLastDate = sLastDate
        Me.sLastTime = sLastTime
    End Sub
End Class

''' <summary>
''' The reply wrapper GetDataByDsetResponse holds one base64 byte-array result.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetDataByDsetResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetDataByDsetResponse
    
    ''' <summary>
    ''' A nil element gives Nothing.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)>  _
    Public GetDataByDsetResult() As Byte
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal GetDataByDsetResult() As Byte)
        MyBase.New
        Me.GetDataByDsetResult = GetDataByDsetResult
    End Sub
End Class

''' <summary>
''' Has no body members, so the message body is an empty GetDsetBytes wrapper element. The
''' parameterless constructor is the only way to build it.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetDsetBytes", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetDsetBytesRequest
    
    Public Sub New()
        MyBase.New
    End Sub
End Class

''' <summary>
''' The reply wrapper is GetDsetBytesResponse.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetDsetBytesResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetDsetBytesResponse
    
    ''' <summary>
    ''' A single base64 byte-array result that decodes to Nothing when the element is nil.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)>  _
    Public GetDsetBytesResult() As Byte
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal GetDsetBytesResult() As Byte)
        MyBase.New
        Me.GetDsetBytesResult = GetDsetBytesResult
    End Sub
End Class

''' <summary>
''' Also has no body members, so only the empty GetDset wrapper element is sent.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetDset", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetDsetRequest
    
    Public Sub New()
        MyBase.New
    End Sub
End Class

''' <summary>
''' Unlike the other operations, this reply carries a System.Data.DataSet rather than bytes. The
''' DataSet writes and reads its own XML through its IXmlSerializable implementation.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetDsetResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetDsetResponse
    
    ''' <summary>
    ''' IsNullable=True lets a nil element come back as Nothing instead of an empty DataSet.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public GetDsetResult As System.Data.DataSet
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal GetDsetResult As System.Data.DataSet)
        MyBase.New
        Me.GetDsetResult = GetDsetResult
    End Sub
End Class

''' <summary>
''' Wraps a string, a Short, an array of XsBytes and two strings in a SendXs element. This is the
''' only request here with an array of objects.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="SendXs", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class SendXsRequest
    
    ''' <summary>
    ''' Named WcfMode, without the s prefix used by the other classes. The field name is the element
    ''' name, so it must stay spelled this way.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public WcfMode As String
    
    ''' <summary>
    ''' A Short value type with no XmlElement attribute. It can't be Nothing, so it is always
    ''' written, and written as 0 when the caller doesn't set it.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)>  _
    Public nRetNum As Short
    
    ''' <summary>
    ''' XmlArray writes an oXsByte element holding one child per item. Each child is named XsBytes
    ''' after its type, and XmlArrayItem places it in the data-contract namespace ending in
    ''' WcfClientClass. A Nothing array is sent as a nil oXsByte element, while an empty array gives
    ''' an empty one.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2),  _
     System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true),  _
     System.Xml.Serialization.XmlArrayItemAttribute(Namespace:="http://schemas.datacontract.org/2004/07/WcfClientClass")>  _
    Public oXsByte() As XsBytes
    
    ''' <summary>
    ''' sXsSharedPath and sXsBackPath are passed as plain strings, and no path check is made in this
    ''' class.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=3),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sXsSharedPath As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=4),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sXsBackPath As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' nRetNum is the only non-String scalar parameter. Passing a String in its slot fails to
    ''' compile under Option Strict On, but a Short literal such as 3 is accepted without a cast.
    ''' </summary>
    Public Sub New(ByVal WcfMode As String, ByVal nRetNum As Short, ByVal oXsByte() As XsBytes, ByVal sXsSharedPath As String, ByVal sXsBackPath As String)
        MyBase.New
        Me.WcfMode = WcfMode
        Me.nRetNum = nRetNum
        Me.oXsByte = oXsByte
        Me.sXsSharedPath = sXsSharedPath
        Me.sXsBackPath = sXsBackPath
    End Sub
End Class

''' <summary>
''' The reply wrapper is SendXsResponse.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="SendXsResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class SendXsResponse
    
    ''' <summary>
    ''' The reply is an array of SendXsReturn items in the same WcfClientClass data-contract
    ''' namespace as the request items. A nil SendXsResult element gives Nothing, which is different
    ''' from a zero-length array.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true),  _
     System.Xml.Serialization.XmlArrayItemAttribute(Namespace:="http://schemas.datacontract.org/2004/07/WcfClientClass")>  _
    Public SendXsResult() As SendXsReturn
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal SendXsResult() As SendXsReturn)
        MyBase.New
        Me.SendXsResult = SendXsResult
    End Sub
End Class

''' <summary>
''' The wrapper name starts with a lower-case g, matching the class name. XML names are
''' case-sensitive, so capitalising it to match the other operations would change the message.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="getServerDateTime", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class getServerDateTimeRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sMode As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sNo1 As String
    
    ''' <summary>
    ''' sSKJ, in capitals, is a different element name from sSkj in the other requests.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sSKJ As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=3),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sInfo As String
    
    ''' <summary>
    ''' sGateWay, with a capital W, is the last member here at Order 4.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=4),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sGateWay As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal sMode As String, ByVal sNo1 As String, ByVal sSKJ As String, ByVal sInfo As String, ByVal sGateWay As String)
        MyBase.New
        Me.sMode = sMode
        Me.sNo1 = sNo1
        Me.sSKJ = sSKJ
        Me.sInfo = sInfo
        Me.sGateWay = sGateWay
    End Sub
End Class

''' <summary>
''' The reply wrapper is getServerDateTimeResponse, also lower-case at the start.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="getServerDateTimeResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class getServerDateTimeResponse
    
    ''' <summary>
    ''' The result is a String, not a DateTime, so nothing here checks or parses its format. Callers
    ''' convert the text themselves, and a nil element gives Nothing.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public getServerDateTimeResult As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal getServerDateTimeResult As String)
        MyBase.New
        Me.getServerDateTimeResult = getServerDateTimeResult
    End Sub
End Class

''' <summary>
''' Six strings are followed by two base64 byte arrays at Order 6 and 7. sGateWay comes first here
''' at Order 0, whereas the other requests that carry a gateway member put it last.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="VipSubJfDh", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class VipSubJfDhRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sGateWay As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sNo1 As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sSkj As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=3),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sSky As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=4),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sNy As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=5),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sOnlyid As String
    
    ''' <summary>
    ''' oPara is base64-encoded inline. A Nothing array is sent as a nil element.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=6),  _
     System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)>  _
    Public oPara() As Byte
    
    ''' <summary>
    ''' oSub is encoded the same way as oPara and is written after it because of its Order 7.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=7),  _
     System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)>  _
    Public oSub() As Byte
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' The six String parameters come first, in Order 0 to 5, and the two byte arrays last. Both
    ''' arrays are stored by reference, not copied.
    ''' </summary>
    Public Sub New(ByVal sGateWay As String, ByVal sNo1 As String, ByVal sSkj As String, ByVal sSky As String, ByVal sNy As String, ByVal sOnlyid As String, ByVal oPara() As Byte, ByVal oSub() As Byte)
        MyBase.New
        Me.sGateWay = sGateWay
        Me.sNo1 = sNo1
        Me.sSkj = sSkj
        Me.sSky = sSky
        Me.sNy = sNy
        Me.sOnlyid = sOnlyid
        Me.oPara = oPara
        Me.oSub = oSub
    End Sub
End Class

''' <summary>
''' This reply is a String, while the VipJfDh reply is a byte array. Code handling both operations
''' must read different result types.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="VipSubJfDhResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class VipSubJfDhResponse
    
    ''' <summary>
    ''' A nil element gives Nothing.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public VipSubJfDhResult As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal VipSubJfDhResult As String)
        MyBase.New
        Me.VipSubJfDhResult = VipSubJfDhResult
    End Sub
End Class

''' <summary>
''' Eight strings and one Decimal go inside a VipJfDh wrapper, with sGateWay last at Order 8.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="VipJfDh", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class VipJfDhRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sMode As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sNo1 As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sSkj As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=3),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sSky As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=4),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sId As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=5),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sPassword As String
    
    ''' <summary>
    ''' A Decimal value type with no XmlElement attribute, so it is always written. It goes out as 0
    ''' when left unset, which makes a zero and an unset value look identical on the wire.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=6)>  _
    Public nJe As Decimal
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=7),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sInfo As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=8),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sGateWay As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' nJe is the seventh parameter and the only non-String one. A String argument in that slot
    ''' fails to compile under Option Strict On, but the eight String parameters around it can still
    ''' be swapped silently.
    ''' </summary>
    Public Sub New(ByVal sMode As String, ByVal sNo1 As String, ByVal sSkj As String, ByVal sSky As String, ByVal sId As String, ByVal sPassword As String, ByVal nJe As Decimal, ByVal sInfo As String, ByVal sGateWay As String)
        MyBase.New
        Me.sMode = sMode
        Me.sNo1 = sNo1
        Me.sSkj = sSkj
        Me.sSky = sSky
        Me.sId = sId
        Me.sPassword = sPassword
        Me.nJe = nJe
        Me.sInfo = sInfo
        Me.sGateWay = sGateWay
    End Sub
End Class

''' <summary>
''' The reply wrapper is VipJfDhResponse.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="VipJfDhResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class VipJfDhResponse
    
    ''' <summary>
    ''' A base64 byte-array result that gives Nothing when the element is nil.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)>  _
    Public VipJfDhResult() As Byte
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal VipJfDhResult() As Byte)
        MyBase.New
        Me.VipJfDhResult = VipJfDhResult
    End Sub
End Class

''' <summary>
''' Six strings are wrapped in UpdateOk. Its first four members, sMode, sNo1, sSkj and sSky, sit at
''' Order 0 to 3, the same positions they hold in VipJfDhRequest.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="UpdateOk", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class UpdateOkRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sMode As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sNo1 As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sSkj As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=3),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sSky As String
    
    ''' <summary>
    ''' sMessage sits at Order 4, between sSky and sGateWay, and is sent as text like the other
    ''' members.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=4),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sMessage As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=5),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sGateWay As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Parameters follow Order 0 to 5 and are all String, so the argument order alone decides which
    ''' element each value fills.
    ''' </summary>
    Public Sub New(ByVal sMode As String, ByVal sNo1 As String, ByVal sSkj As String, ByVal sSky As String, ByVal sMessage As String, ByVal sGateWay As String)
        MyBase.New
        Me.sMode = sMode
        Me.sNo1 = sNo1
        Me.sSkj = sSkj
        Me.sSky = sSky
        Me.sMessage = sMessage
        Me.sGateWay = sGateWay
    End Sub
End Class
