' Defines the SOAP message contracts that a WCF client uses to exchange wrapped request and
' response messages with a service. WCF turns each class's public fields into a body wrapper
' element named by WrapperName in the tempuri namespace, with one child element per field written
' in ascending Order. On a reply it builds the response object through its parameterless
' constructor and fills its fields from the matching child elements. The classes share no state: a
' caller fills a request through its full constructor or field by field, sends it, and reads the
' result field of the matching response, which holds a String or a base64-decoded byte array.
Imports System.ServiceModel


''' <summary>
''' Declares no body members, so this message's body is only an empty UpdateOkResponse wrapper
''' element and there is nothing to read from it.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThrough(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="UpdateOkResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class UpdateOkResponse
    
    ''' <summary>
    ''' Every class here has a public parameterless constructor, which the XmlSerializer needs to
    ''' create the object before filling its fields from the message. DebuggerStepThrough makes the
    ''' debugger step over these constructors instead of into them.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
End Class

''' <summary>
''' Nine body members are numbered Order 0 to 8, and that number, not where the field is declared,
''' fixes the element sequence inside the VipFill wrapper. WrapperName must equal the element name
''' the service expects for the operation, including case.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThrough(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="VipFill", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class VipFillRequest
    
    ''' <summary>
    ''' With IsNullable true, a field left as Nothing is still written, as an empty element marked
    ''' xsi:nil="true", so every position in the sequence stays present.
    ''' </summary>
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
    ''' A Decimal cannot be Nothing, so it carries no IsNullable setting and is always written. A
    ''' request built with the parameterless constructor sends 0 here.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=6)>  _
    Public nJe As Decimal
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=7),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sInfo As String
    
    ''' <summary>
    ''' Sits last, at Order 8, in this message but first, at Order 0, in VipJzSubRequest, so the
    ''' member order differs between messages and cannot be copied from one to another.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=8),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sGateWay As String
    
    ''' <summary>
    ''' Leaves every String field as Nothing and nJe at 0, so fields the caller does not set go out
    ''' as nil elements, or as 0 for nJe.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Parameters follow the Order numbers of the fields. Eight of the nine are Strings, so
    ''' swapping two of them, for example passing the sSky value in the sSkj slot, still compiles
    ''' and sends the values under the wrong element names.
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
''' Reads the reply from a VipFillResponse wrapper element. Its one member is a plain String, unlike
''' the byte-array results of most other responses here.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThrough(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="VipFillResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class VipFillResponse
    
    ''' <summary>
    ''' No Name is given, so the element name is taken from the field name. Renaming the field
    ''' changes which child element it is read from.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public VipFillResult As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Sets the result directly, which lets a response object be built by hand without a message.
    ''' </summary>
    Public Sub New(ByVal VipFillResult As String)
        MyBase.New
        Me.VipFillResult = VipFillResult
    End Sub
End Class

''' <summary>
''' Holds the same members as VipFillRequest plus sNy at Order 1, which moves every later member up
''' one place. For example, sId is Order 4 in VipFillRequest but 5 here, and nJe moves from 6 to 7,
''' so the two messages cannot share one layout.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThrough(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="VipFillV2", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class VipFillV2Request
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sMode As String
    
    ''' <summary>
    ''' Placed at Order 1, between sMode and sNo1, and is the member that separates this layout from
    ''' VipFillRequest.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sNy As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sNo1 As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=3),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sSkj As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=4),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sSky As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=5),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sId As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=6),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sPassword As String
    
    ''' <summary>
    ''' A Decimal written as a plain element with no nil marker, so leaving it unset sends 0.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=7)>  _
    Public nJe As Decimal
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=8),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sInfo As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=9),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sGateWay As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Takes ten arguments in Order sequence, with sNy second. A call written for the nine-argument
    ''' VipFillRequest constructor does not fit here without inserting that argument.
    ''' </summary>
    Public Sub New(ByVal sMode As String, ByVal sNy As String, ByVal sNo1 As String, ByVal sSkj As String, ByVal sSky As String, ByVal sId As String, ByVal sPassword As String, ByVal nJe As Decimal, ByVal sInfo As String, ByVal sGateWay As String)
        MyBase.New
        Me.sMode = sMode
        Me.sNy = sNy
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
''' Reads a VipFillV2Response wrapper whose single String member is named after the field.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThrough(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="VipFillV2Response", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class VipFillV2Response
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public VipFillV2Result As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal VipFillV2Result As String)
        MyBase.New
        Me.VipFillV2Result = VipFillV2Result
    End Sub
End Class

''' <summary>
''' Puts sGateWay first at Order 0 and ends with two byte-array members, so its layout shares no
''' position pattern with the VipFill messages.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThrough(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="VipJzSub", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class VipJzSubRequest
    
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
    Public sLsh As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=6),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sonlyid As String
    
    ''' <summary>
    ''' DataType base64Binary makes the bytes travel as base64 text, four characters for every
    ''' started group of three bytes, so a 10-byte array becomes 16 characters with padding. Nothing
    ''' is written as a nil element and an empty array as an element with no text.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=7),  _
     System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)>  _
    Public oPara() As Byte
    
    ''' <summary>
    ''' Encoded the same way as oPara and written after it, at Order 8.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=8),  _
     System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)>  _
    Public oSub() As Byte
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Arrays are reference types in VB, so oPara and oSub store the caller's arrays rather than
    ''' copies. Changes the caller makes to those arrays before the message is serialized appear in
    ''' what is sent.
    ''' </summary>
    Public Sub New(ByVal sGateWay As String, ByVal sNo1 As String, ByVal sSkj As String, ByVal sSky As String, ByVal sNy As String, ByVal sLsh As String, ByVal sonlyid As String, ByVal oPara() As Byte, ByVal oSub() As Byte)
        MyBase.New
        Me.sGateWay = sGateWay
        Me.sNo1 = sNo1
        Me.sSkj = sSkj
        Me.sSky = sSky
        Me.sNy = sNy
        Me.sLsh = sLsh
        Me.sonlyid = sonlyid
        Me.oPara = oPara
        Me.oSub = oSub
    End Sub
End Class

''' <summary>
''' Reads a VipJzSubResponse wrapper whose single member is a byte array.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThrough(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="VipJzSubResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class VipJzSubResponse
    
    ''' <summary>
    ''' Read from base64 text back into bytes. A nil element gives Nothing and an element with no
    ''' text gives an empty array, so callers must handle both before using the length.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)>  _
    Public VipJzSubResult() As Byte
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal VipJzSubResult() As Byte)
        MyBase.New
        Me.VipJzSubResult = VipJzSubResult
    End Sub
End Class

''' <summary>
''' GetSeekZVipRequest, GetSeekQVipRequest, GetZVipRequest and GetQVipRequest declare the same seven
''' String members in the same order. Only WrapperName differs between them, so the wrapper element
''' alone tells the service which operation is called.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThrough(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetSeekZVip", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetSeekZVipRequest
    
    ''' <summary>
    ''' Comes first, at Order 0, in all four seek and get requests, ahead of the sNo1, sSkj and sSky
    ''' group that most requests here carry.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sScanMode As String
    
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
    Public sSeekMode As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=5),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sSeekId As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=6),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sGateWay As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Seven String parameters in Order sequence, with sSeekMode and sSeekId next to each other, so
    ''' the compiler cannot catch those two being swapped.
    ''' </summary>
    Public Sub New(ByVal sScanMode As String, ByVal sNo1 As String, ByVal sSkj As String, ByVal sSky As String, ByVal sSeekMode As String, ByVal sSeekId As String, ByVal sGateWay As String)
        MyBase.New
        Me.sScanMode = sScanMode
        Me.sNo1 = sNo1
        Me.sSkj = sSkj
        Me.sSky = sSky
        Me.sSeekMode = sSeekMode
        Me.sSeekId = sSeekId
        Me.sGateWay = sGateWay
    End Sub
End Class

''' <summary>
''' Reads a GetSeekZVipResponse wrapper holding one base64-encoded byte array.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThrough(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetSeekZVipResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetSeekZVipResponse
    
    ''' <summary>
    ''' Decoded from base64, with nil read as Nothing.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)>  _
    Public GetSeekZVipResult() As Byte
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal GetSeekZVipResult() As Byte)
        MyBase.New
        Me.GetSeekZVipResult = GetSeekZVipResult
    End Sub
End Class

''' <summary>
''' Same layout as GetSeekZVipRequest but sent inside a GetSeekQVip wrapper, so copying values
''' between the two classes field by field keeps the wire order intact.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThrough(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetSeekQVip", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetSeekQVipRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sScanMode As String
    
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
    Public sSeekMode As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=5),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sSeekId As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=6),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sGateWay As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Parameter order matches the other three seek and get requests, so one argument list fits all
    ''' four constructors.
    ''' </summary>
    Public Sub New(ByVal sScanMode As String, ByVal sNo1 As String, ByVal sSkj As String, ByVal sSky As String, ByVal sSeekMode As String, ByVal sSeekId As String, ByVal sGateWay As String)
        MyBase.New
        Me.sScanMode = sScanMode
        Me.sNo1 = sNo1
        Me.sSkj = sSkj
        Me.sSky = sSky
        Me.sSeekMode = sSeekMode
        Me.sSeekId = sSeekId
        Me.sGateWay = sGateWay
    End Sub
End Class

''' <summary>
''' Reads a GetSeekQVipResponse wrapper holding one byte array.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThrough(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetSeekQVipResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetSeekQVipResponse
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)>  _
    Public GetSeekQVipResult() As Byte
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal GetSeekQVipResult() As Byte)
        MyBase.New
        Me.GetSeekQVipResult = GetSeekQVipResult
    End Sub
End Class

''' <summary>
''' Same seven members and Order numbers as the two seek requests, sent inside a GetZVip wrapper.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThrough(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetZVip", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetZVipRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sScanMode As String
    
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
    Public sSeekMode As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=5),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sSeekId As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=6),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sGateWay As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal sScanMode As String, ByVal sNo1 As String, ByVal sSkj As String, ByVal sSky As String, ByVal sSeekMode As String, ByVal sSeekId As String, ByVal sGateWay As String)
        MyBase.New
        Me.sScanMode = sScanMode
        Me.sNo1 = sNo1
        Me.sSkj = sSkj
        Me.sSky = sSky
        Me.sSeekMode = sSeekMode
        Me.sSeekId = sSeekId
        Me.sGateWay = sGateWay
    End Sub
End Class

''' <summary>
''' Reads a GetZVipResponse wrapper whose byte-array result is decoded from base64.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThrough(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetZVipResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetZVipResponse
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)>  _
    Public GetZVipResult() As Byte
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal GetZVipResult() As Byte)
        MyBase.New
        Me.GetZVipResult = GetZVipResult
    End Sub
End Class

''' <summary>
''' Fourth message with the shared seven-member layout, sent inside a GetQVip wrapper.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThrough(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetQVip", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetQVipRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sScanMode As String
    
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
    Public sSeekMode As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=5),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sSeekId As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=6),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sGateWay As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal sScanMode As String, ByVal sNo1 As String, ByVal sSkj As String, ByVal sSky As String, ByVal sSeekMode As String, ByVal sSeekId As String, ByVal sGateWay As String)
        MyBase.New
        Me.sScanMode = sScanMode
        Me.sNo1 = sNo1
        Me.sSkj = sSkj
        Me.sSky = sSky
        Me.sSeekMode = sSeekMode
        Me.sSeekId = sSeekId
        Me.sGateWay = sGateWay
    End Sub
End Class

''' <summary>
''' Reads a GetQVipResponse wrapper holding one byte array.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThrough(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetQVipResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetQVipResponse
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)>  _
    Public GetQVipResult() As Byte
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal GetQVipResult() As Byte)
        MyBase.New
        Me.GetQVipResult = GetQVipResult
    End Sub
End Class

''' <summary>
''' Only three String members, with sNo1 first at Order 0 and the gateway value last.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThrough(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="CheckVer", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class CheckVerRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sNo1 As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sUpdateId As String
    
    ''' <summary>
    ''' Spelled sGateway with a lowercase w, unlike sGateWay in the VipFill, seek and get messages.
    ''' The element name comes from the field name and XML names are case-sensitive, so the two
    ''' spellings produce different elements.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sGateway As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Three String parameters in Order sequence. Any left as Nothing go out as nil elements.
    ''' </summary>
    Public Sub New(ByVal sNo1 As String, ByVal sUpdateId As String, ByVal sGateway As String)
        MyBase.New
        Me.sNo1 = sNo1
        Me.sUpdateId = sUpdateId
        Me.sGateway = sGateway
    End Sub
End Class

''' <summary>
''' Reads a CheckVerResponse wrapper whose single result is a base64-decoded byte array.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThrough(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="CheckVerResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class CheckVerResponse
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)>  _
    Public CheckVerResult() As Byte
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal CheckVerResult() As Byte)
        MyBase.New
        Me.CheckVerResult = CheckVerResult
    End Sub
End Class

''' <summary>
''' WrapperName begins with a lowercase c, and the wrapper element name must match the service's
''' operation name exactly, case included.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThrough(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="changeVipPassword", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class changeVipPasswordRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sNo1 As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sSkj As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sSky As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=3),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sCardId As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=4),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sNewPassword As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=5),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sGateway As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=6),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sDogId As String
    
    ''' <summary>
    ''' XmlArray makes sInfo a container element with one child element per string. XmlArrayItem
    ''' puts those children in the serialization Arrays namespace instead of tempuri. For example, a
    ''' two-item array gives one sInfo element with two children, an empty array gives an empty
    ''' sInfo element, and Nothing gives sInfo marked xsi:nil.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=7),  _
     System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true),  _
     System.Xml.Serialization.XmlArrayItemAttribute(Namespace:="http://schemas.microsoft.com/2003/10/Serialization/Arrays")>  _
    Public sInfo() As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Eight parameters in Order sequence ending with the string array, which is stored by
    ''' reference like the byte arrays in VipJzSubRequest.
    ''' </summary>
    Public Sub New(ByVal sNo1 As String, ByVal sSkj As String, ByVal sSky As String, ByVal sCardId As String, ByVal sNewPassword As String, ByVal sGateway As String, ByVal sDogId As String, ByVal sInfo() As String)
        MyBase.New
        Me.sNo1 = sNo1
        Me.sSkj = sSkj
        Me.sSky = sSky
        Me.sCardId = sCardId
        Me.sNewPassword = sNewPassword
        Me.sGateway = sGateway
        Me.sDogId = sDogId
        Me.sInfo = sInfo
    End Sub
End Class

''' <summary>
''' Reads a changeVipPasswordResponse wrapper whose single member is a String rather than bytes.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThrough(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="changeVipPasswordResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class changeVipPasswordResponse
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public changeVipPasswordResult As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal changeVipPasswordResult As String)
        MyBase.New
        Me.changeVipPasswordResult = changeVipPasswordResult
    End Sub
End Class

''' <summary>
''' Ten members with two value types among the Strings: iWs as Short at Order 1 and nPdsl as Decimal
''' at Order 9. Both are always written, so unset values go out as 0.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThrough(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetPdInstSpxx", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetPdInstSpxxRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sGateway As String
    
    ''' <summary>
    ''' A Short holds only -32768 to 32767, so the compiler or runtime rejects a wider value before
    ''' it reaches the message.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1)>  _
    Public iWs As Short
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sIfBc As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=3),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sValue As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=4),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sNy As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=5),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sBz As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=6),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sNo1 As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=7),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sSkj As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=8),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public sSky As String
    
    ''' <summary>
    ''' Last member, at Order 9. Like nJe elsewhere it has no nil form.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=9)>  _
    Public nPdsl As Decimal
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Takes a Short second and a Decimal last, with eight Strings between and around them in Order
    ''' sequence.
    ''' </summary>
    Public Sub New(ByVal sGateway As String, ByVal iWs As Short, ByVal sIfBc As String, ByVal sValue As String, ByVal sNy As String, ByVal sBz As String, ByVal sNo1 As String, ByVal sSkj As String, ByVal sSky As String, ByVal nPdsl As Decimal)
        MyBase.New
        Me.sGateway = sGateway
        Me.iWs = iWs
        Me.sIfBc = sIfBc
        Me.sValue = sValue
        Me.sNy = sNy
        Me.sBz = sBz
        Me.sNo1 = sNo1
        Me.sSkj = sSkj
        Me.sSky = sSky
        Me.nPdsl = nPdsl
    End Sub
End Class

''' <summary>
''' Reads a GetPdInstSpxxResponse wrapper holding one byte array.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThrough(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetPdInstSpxxResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
Public Class GetPdInstSpxxResponse
    
    ''' <summary>
    ''' Decoded from base64 into bytes. A nil element leaves it Nothing, so check for Nothing before
    ''' reading its length.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)>  _
    Public GetPdInstSpxxResult() As Byte
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal GetPdInstSpxxResult() As Byte)
        MyBase.New
        Me.GetPdInstSpxxResult = GetPdInstSpxxResult
    End Sub
End Class
