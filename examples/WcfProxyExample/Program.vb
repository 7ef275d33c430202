''' <summary>A caller of WcfProxy: a till's VipFill request written as a SOAP 1.1 message, the service's reply read back.</summary>
Module Program
    Sub Main()
        ' XmlSerializerFormatAttribute makes the converter write the body with XmlSerializer
        ' instead of DataContractSerializer. The action string becomes the SOAP action header.
        Dim cRequest As TypedMessageConverter = TypedMessageConverter.Create(GetType(VipFillRequest), "http://tempuri.org/IService/VipFill", New XmlSerializerFormatAttribute())
        Dim oRequest As New VipFillRequest With {.sMode = "CZ", .sNo1 = "0001", .sSkj = "01", .sSky = "01", .sId = "C0001", .sPassword = Nothing, .nJe = 50D}
        Console.WriteLine(cRequest.ToMessage(oRequest, MessageVersion.Soap11).ToString())

        Dim cReply As TypedMessageConverter = TypedMessageConverter.Create(GetType(VipFillResponse), "http://tempuri.org/IService/VipFillResponse", New XmlSerializerFormatAttribute())
        ' The reply is built locally and read back, so no service is contacted. The round trip
        ' only shows how a response body maps back to VipFillResult.
        Dim mReply As Message = cReply.ToMessage(New VipFillResponse("150.00"), MessageVersion.Soap11)
        Dim oReply As VipFillResponse = cReply.FromMessage(mReply)
        Console.WriteLine("VipFillResult: " & oReply.VipFillResult)
    End Sub
End Module
