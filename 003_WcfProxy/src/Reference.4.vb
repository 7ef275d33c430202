Option Strict On
Option Explicit On



''' <summary>
''' The DebuggerStepThrough attribute makes the debugger step over these members. WrapperName must
''' equal the operation element the service expects, because the class name itself never appears on
''' the wire. IsWrapped True puts the Order-sorted body fields inside a single CheckAndRunMore
''' element in the tempuri namespace.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="CheckAndRunMore", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)> _
Public Class CheckAndRunMoreRequest
    
    ''' <summary>
    ''' No element name is given, so the field name becomes the element name, and renaming the field
    ''' changes the XML sent. IsNullable True makes a Nothing value travel as an element marked
    ''' xsi:nil instead of being left out.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
    Public sGateWay As String
    
    ''' <summary>
    ''' base64Binary sends the byte array as base64 text, which grows it by a third: a 300-byte
    ''' table goes out as 400 characters. Nothing is sent as a nil element, and a zero-length array
    ''' is sent as an empty element.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1), System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)> _
    Public dTableBytes() As Byte
    
    ''' <summary>
    ''' The serializer needs a public parameterless constructor so it can create the instance and
    ''' then fill its fields from an incoming message.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Stores the array reference as given, without copying it. Any change the caller makes to the
    ''' bytes before the call is sent is what gets serialized.
    ''' </summary>
    Public Sub New(ByVal sGateWay As String, ByVal dTableBytes() As Byte)
        MyBase.New
        ' VB names are case-insensitive, so the parameter hides the field with the same name. The
        ' Me. prefix makes this assign the field rather than the parameter itself.
        Me.sGateWay = sGateWay
        Me.dTableBytes = dTableBytes
    End Sub
End Class

''' <summary>
''' The response wrapper is named after the request's wrapper with a Response suffix, and it carries
''' the single result element.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="CheckAndRunMoreResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)> _
Public Class CheckAndRunMoreResponse
    
    ''' <summary>
    ''' Boolean is a value type, so unlike the string fields it has no IsNullable setting. A
    ''' response built with the parameterless constructor reads False until a value is set.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)> _
    Public CheckAndRunMoreResult As Boolean
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal CheckAndRunMoreResult As Boolean)
        MyBase.New
        Me.CheckAndRunMoreResult = CheckAndRunMoreResult
    End Sub
End Class

''' <summary>
''' Has the same shape as CheckAndRunMore, with a gateway string at Order 0 and a base64 byte table
''' at Order 1, but is wrapped in a RunSqlMore element.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="RunSqlMore", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)> _
Public Class RunSqlMoreRequest
    
    ''' <summary>
    ''' This field is spelled sGateway, while the other requests use sGateWay. XML names are
    ''' case-sensitive, so this request's first element has a different name on the wire from
    ''' theirs. Changing either spelling changes what the service receives.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
    Public sGateway As String
    
    ''' <summary>
    ''' This table is sent as base64 text, so the same four-bytes-per-three growth applies as in
    ''' CheckAndRunMore.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1), System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)> _
    Public dTableBytes() As Byte
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal sGateway As String, ByVal dTableBytes() As Byte)
        MyBase.New
        Me.sGateway = sGateway
        Me.dTableBytes = dTableBytes
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="RunSqlMoreResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)> _
Public Class RunSqlMoreResponse
    
    ''' <summary>
    ''' Like the other Boolean results, this element is always written, because a value type cannot
    ''' be Nothing.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)> _
    Public RunSqlMoreResult As Boolean
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal RunSqlMoreResult As Boolean)
        MyBase.New
        Me.RunSqlMoreResult = RunSqlMoreResult
    End Sub
End Class

''' <summary>
''' CheckAndRun sends four strings and no byte table. Only the Order values fix their sequence on
''' the wire, not the order in which the fields are declared.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="CheckAndRun", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)> _
Public Class CheckAndRunRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
    Public sGateWay As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
    Public sSqlCheck As String
    
    ''' <summary>
    ''' Like the other string fields, this is sent as a nil element when left as Nothing, so the
    ''' service can tell a missing value apart from an empty string.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
    Public sSqlHaveRun As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=3), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
    Public sSqlNoHaveRun As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' The parameters map one to one onto the fields, in the same sequence as their Order values.
    ''' As a result, the positional call order matches the element order inside the wrapper.
    ''' </summary>
    Public Sub New(ByVal sGateWay As String, ByVal sSqlCheck As String, ByVal sSqlHaveRun As String, ByVal sSqlNoHaveRun As String)
        MyBase.New
        Me.sGateWay = sGateWay
        Me.sSqlCheck = sSqlCheck
        Me.sSqlHaveRun = sSqlHaveRun
        Me.sSqlNoHaveRun = sSqlNoHaveRun
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="CheckAndRunResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)> _
Public Class CheckAndRunResponse
    
    ''' <summary>
    ''' This Boolean is the only body element inside CheckAndRunResponse.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0)> _
    Public CheckAndRunResult As Boolean
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal CheckAndRunResult As Boolean)
        MyBase.New
        Me.CheckAndRunResult = CheckAndRunResult
    End Sub
End Class

''' <summary>
''' RunOneOneS and RunOneOne declare identical fields and differ on the wire only by their wrapper
''' element names. The compiler cannot catch it if one class is used where the other was meant.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="RunOneOneS", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)> _
Public Class RunOneOneSRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
    Public sGateWay As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
    Public sSql As String
    
    ''' <summary>
    ''' sMode is the third element, at Order 2. A service reading elements by position would misread
    ''' it if the Order values were reshuffled.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
    Public sMode As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal sGateWay As String, ByVal sSql As String, ByVal sMode As String)
        MyBase.New
        Me.sGateWay = sGateWay
        Me.sSql = sSql
        Me.sMode = sMode
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="RunOneOneSResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)> _
Public Class RunOneOneSResponse
    
    ''' <summary>
    ''' The result comes back as a string, and it is Nothing when the service sends a nil element.
    ''' Callers must handle that before using it.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
    Public RunOneOneSResult As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal RunOneOneSResult As String)
        MyBase.New
        Me.RunOneOneSResult = RunOneOneSResult
    End Sub
End Class

''' <summary>
''' The wrapper is named RunOneOne, without the trailing S, and its fields mirror those of
''' RunOneOneSRequest.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="RunOneOne", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)> _
Public Class RunOneOneRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
    Public sGateWay As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
    Public sSql As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
    Public sMode As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal sGateWay As String, ByVal sSql As String, ByVal sMode As String)
        MyBase.New
        Me.sGateWay = sGateWay
        Me.sSql = sSql
        Me.sMode = sMode
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="RunOneOneResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)> _
Public Class RunOneOneResponse
    
    ''' <summary>
    ''' The string result is Nothing when the reply carries a nil element.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
    Public RunOneOneResult As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal RunOneOneResult As String)
        MyBase.New
        Me.RunOneOneResult = RunOneOneResult
    End Sub
End Class

''' <summary>
''' RunSql sends only a gateway and SQL text. Its response class declares no body members.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="RunSql", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)> _
Public Class RunSqlRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
    Public sGateWay As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
    Public sSql As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal sGateWay As String, ByVal sSql As String)
        MyBase.New
        Me.sGateWay = sGateWay
        Me.sSql = sSql
    End Sub
End Class

''' <summary>
''' There are no body members, so the reply's wrapper element is empty and carries nothing back to
''' the caller.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="RunSqlResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)> _
Public Class RunSqlResponse
    
    Public Sub New()
        MyBase.New
    End Sub
End Class

''' <summary>
''' GetDataSetByBytes adds a string array after the gateway and SQL. The result is returned as bytes
''' rather than as structured XML.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetDataSetByBytes", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)> _
Public Class GetDataSetByBytesRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
    Public sGateWay As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
    Public sSql As String
    
    ''' <summary>
    ''' XmlArray wraps all items in one sTablenames element. XmlArrayItem places each item in the
    ''' arrays namespace that DataContractSerializer uses for arrays. No item name is given, so each
    ''' item element is named after its type, string. For example, {"A","B"} becomes one sTablenames
    ''' element with two string children.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2), System.Xml.Serialization.XmlArrayItemAttribute(Namespace:="http://schemas.microsoft.com/2003/10/Serialization/Arrays"),  _
     System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true)> _
    Public sTablenames() As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' The table-name array is stored by reference, so later changes the caller makes to its items
    ''' are what gets serialized.
    ''' </summary>
    Public Sub New(ByVal sGateWay As String, ByVal sSql As String, ByVal sTablenames() As String)
        MyBase.New
        Me.sGateWay = sGateWay
        Me.sSql = sSql
        Me.sTablenames = sTablenames
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetDataSetByBytesResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)> _
Public Class GetDataSetByBytesResponse
    
    ''' <summary>
    ''' The base64 text in the reply is decoded back into bytes. A nil element leaves this field as
    ''' Nothing, so callers must check for that before reading its length.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)> _
    Public GetDataSetByBytesResult() As Byte
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal GetDataSetByBytesResult() As Byte)
        MyBase.New
        Me.GetDataSetByBytesResult = GetDataSetByBytesResult
    End Sub
End Class

''' <summary>
''' Unlike GetDataSetByBytes, this request has no table-name list, only the gateway and the SQL
''' text.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetDataTableByBytes", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)> _
Public Class GetDataTableByBytesRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
    Public sGateWay As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
    Public sSql As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal sGateWay As String, ByVal sSql As String)
        MyBase.New
        Me.sGateWay = sGateWay
        Me.sSql = sSql
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetDataTableByBytesResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)> _
Public Class GetDataTableByBytesResponse
    
    ''' <summary>
    ''' Like the data-set result, this byte array is Nothing when the service replies with a nil
    ''' element.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)> _
    Public GetDataTableByBytesResult() As Byte
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal GetDataTableByBytesResult() As Byte)
        MyBase.New
        Me.GetDataTableByBytesResult = GetDataTableByBytesResult
    End Sub
End Class

''' <summary>
''' This request carries only the gateway string, and its response has no body.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="KillLongWcfConnection", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)> _
Public Class KillLongWcfConnectionRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
    Public sGateWay As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal sGateWay As String)
        MyBase.New
        Me.sGateWay = sGateWay
    End Sub
End Class

''' <summary>
''' This response has no body members, so the caller learns only that the call completed.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="KillLongWcfConnectionResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)> _
Public Class KillLongWcfConnectionResponse
    
    Public Sub New()
        MyBase.New
    End Sub
End Class

''' <summary>
''' CreateLongWcfConnection sends the gateway string and gets a string result back.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="CreateLongWcfConnection", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)> _
Public Class CreateLongWcfConnectionRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
    Public sGateWay As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal sGateWay As String)
        MyBase.New
        Me.sGateWay = sGateWay
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="CreateLongWcfConnectionResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)> _
Public Class CreateLongWcfConnectionResponse
    
    ''' <summary>
    ''' The result string may be Nothing when the reply carries a nil element.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
    Public CreateLongWcfConnectionResult As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal CreateLongWcfConnectionResult As String)
        MyBase.New
        Me.CreateLongWcfConnectionResult = CreateLongWcfConnectionResult
    End Sub
End Class

''' <summary>
''' SendMessage and WcfToWcf have the same two fields and empty responses. Here the id field is
''' spelled sid in lower case, while later classes use sId. Because XML is case-sensitive, the
''' element names differ.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="SendMessage", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)> _
Public Class SendMessageRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
    Public sid As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
    Public sMessage As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal sid As String, ByVal sMessage As String)
        MyBase.New
        Me.sid = sid
        Me.sMessage = sMessage
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="SendMessageResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)> _
Public Class SendMessageResponse
    
    ''' <summary>
    ''' This response has no body members, so nothing comes back apart from the completion of the
    ''' call.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
End Class

''' <summary>
''' Has the same fields and Order values as SendMessageRequest and differs only by its WrapperName.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="WcfToWcf", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)> _
Public Class WcfToWcfRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
    Public sid As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
    Public sMessage As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal sid As String, ByVal sMessage As String)
        MyBase.New
        Me.sid = sid
        Me.sMessage = sMessage
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="WcfToWcfResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)> _
Public Class WcfToWcfResponse
    
    Public Sub New()
        MyBase.New
    End Sub
End Class

''' <summary>
''' The underscore in Monitor_Command is part of the wrapper element name, and the class name just
''' adds a Request suffix to it.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="Monitor_Command", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)> _
Public Class Monitor_CommandRequest
    
    ''' <summary>
    ''' The field is named sId here, with an upper-case I, so its element name differs from the sid
    ''' element in SendMessage and WcfToWcf.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
    Public sId As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
    Public sCommand As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
    Public sMode As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal sId As String, ByVal sCommand As String, ByVal sMode As String)
        MyBase.New
        Me.sId = sId
        Me.sCommand = sCommand
        Me.sMode = sMode
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="Monitor_CommandResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)> _
Public Class Monitor_CommandResponse
    
    ''' <summary>
    ''' This response has no body members, so the reply carries no data.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
End Class

''' <summary>
''' GetObjectValue sends an id, a string naming what to get, and a mode string. It returns an
''' untyped value.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetObjectValue", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)> _
Public Class GetObjectValueRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
    Public sId As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
    Public sGet As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=2), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
    Public sMode As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal sId As String, ByVal sGet As String, ByVal sMode As String)
        MyBase.New
        Me.sId = sId
        Me.sGet = sGet
        Me.sMode = sMode
    End Sub
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetObjectValueResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)> _
Public Class GetObjectValueResponse
    
    ''' <summary>
    ''' The field is declared As Object, so the runtime type of the value decides how it is written.
    ''' Because Option Strict On is set, callers must convert the result explicitly, for example
    ''' CType(r.GetObjectValueResult, String).
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
    Public GetObjectValueResult As Object
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal GetObjectValueResult As Object)
        MyBase.New
        Me.GetObjectValueResult = GetObjectValueResult
    End Sub
End Class

''' <summary>
''' The class is named exactly after its wrapper element, without a Request suffix. It carries the
''' same sId and sMessage pair as CodsGetMessage.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="ReceiveMessage", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)> _
Public Class ReceiveMessage
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
    Public sId As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
    Public sMessage As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal sId As String, ByVal sMessage As String)
        MyBase.New
        Me.sId = sId
        Me.sMessage = sMessage
    End Sub
End Class

''' <summary>
''' Has the same two fields in the same Order as ReceiveMessage. Only the wrapper element name tells
''' the two messages apart on the wire.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="CodsGetMessage", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)> _
Public Class CodsGetMessage
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
    Public sId As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=1), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
    Public sMessage As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal sId As String, ByVal sMessage As String)
        MyBase.New
        Me.sId = sId
        Me.sMessage = sMessage
    End Sub
End Class

''' <summary>
''' ClientItemAdded carries an array of ClientInfoBase items rather than strings.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="ClientItemAdded", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)> _
Public Class ClientItemAdded
    
    ''' <summary>
    ''' The items are placed in the WcfClientClass data contract namespace. With no item name given,
    ''' each item element takes its type's name. A Nothing array is sent as a nil sData element.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0),  _
     System.Xml.Serialization.XmlArrayItemAttribute(Namespace:="http://schemas.datacontract.org/2004/07/WcfClientClass"),  _
     System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true)> _
    Public sData() As ClientInfoBase
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' The array is stored by reference, as in the other constructors, so the items the caller
    ''' holds are the ones serialized.
    ''' </summary>
    Public Sub New(ByVal sData() As ClientInfoBase)
        MyBase.New
        Me.sData = sData
    End Sub
End Class

''' <summary>
''' The class name GetCardIdSolicit differs from its wrapper, GetCardId. Only WrapperName reaches
''' the wire, so the class can be renamed without affecting the XML, but WrapperName cannot.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetCardId", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)> _
Public Class GetCardIdSolicit
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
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
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetCardIdResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)> _
Public Class GetCardIdResponse
    
    ''' <summary>
    ''' The card id comes back as a string, which is Nothing when the service sends a nil element.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://tempuri.org/", Order:=0), System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> _
    Public GetCardIdResult As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Sets the result directly. This constructor is for building responses in code, while
    ''' deserialization goes through the parameterless one.
    ''' </summary>
    Public Sub New(ByVal GetCardIdResult As String)
        MyBase.New
        Me.GetCardIdResult = GetCardIdResult
    End Sub
End Class
