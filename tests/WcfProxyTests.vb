''' <summary>The service's messages as a SOAP 1.1 channel writes and reads them with the XmlSerializer.</summary>
Public Class WcfProxyTests
    ''' <summary>
    ''' Default namespace of the operation wrappers and of their members.
    ''' </summary>
    Private Shared ReadOnly xTempuri As XNamespace = "http://tempuri.org/"
    ''' <summary>
    ''' Namespace of ClientInfoBase's own elements.
    ''' </summary>
    Private Shared ReadOnly xContract As XNamespace = "http://schemas.datacontract.org/2004/07/WcfClientClass"
    ''' <summary>
    ''' Holds the nil attribute that marks members set to Nothing.
    ''' </summary>
    Private Shared ReadOnly xXsi As XNamespace = "http://www.w3.org/2001/XMLSchema-instance"

    ''' <summary>writes o as a message; gives the body's element and what reading the message back gives</summary>
    Private Shared Function RoundTrip(Of T)(ByVal o As T, ByRef oRead As T) As XElement
        Dim cConverter As TypedMessageConverter = TypedMessageConverter.Create(GetType(T), "urn:action", New XmlSerializerFormatAttribute())
        Dim mBuffer As MessageBuffer = cConverter.ToMessage(o, MessageVersion.Soap11).CreateBufferedCopy(Integer.MaxValue)
        oRead = CType(cConverter.FromMessage(mBuffer.CreateMessage()), T)
        Dim xEnvelope As XElement = XElement.Parse(mBuffer.CreateMessage().ToString())
        ' Body is the envelope's last child, after any Header. Single throws unless the body holds
        ' exactly one wrapper element.
        Return xEnvelope.Elements().Last().Elements().Single()
    End Function

    <Fact>
    Public Sub A_VipFill_Request_Is_One_Wrapped_Element_With_Members_In_Order()
        Dim oRead As VipFillRequest = Nothing
        ' sSkj, sSky, sInfo and sGateWay are left as Nothing and are written with xsi:nil="true".
        ' The empty sPassword is written as an empty element without nil, so it reads back as ""
        ' and not Nothing.
        Dim xBody As XElement = RoundTrip(New VipFillRequest With {.sMode = "CZ", .sNo1 = "0001", .sId = "C0001", .sPassword = "", .nJe = 0D}, oRead)
        Assert.Equal(xTempuri + "VipFill", xBody.Name)
        Assert.Equal({"sMode", "sNo1", "sSkj", "sSky", "sId", "sPassword", "nJe", "sInfo", "sGateWay"}, xBody.Elements().Select(Function(x) x.Name.LocalName))
        Assert.True(xBody.Elements().All(Function(x) x.Name.Namespace = xTempuri))
        Assert.Equal("true", CStr(xBody.Element(xTempuri + "sSkj").Attribute(xXsi + "nil")))
        Assert.Null(xBody.Element(xTempuri + "sPassword").Attribute(xXsi + "nil"))
        Assert.Equal("0", xBody.Element(xTempuri + "nJe").Value)
        Assert.Null(oRead.sSkj)
        Assert.Equal("", oRead.sPassword)
        Assert.Equal("C0001", oRead.sId)
    End Sub

    <Fact>
    Public Sub Replies_Read_Back_Strings_Bytes_And_Clients()
        Dim oFill As VipFillResponse = Nothing
        RoundTrip(New VipFillResponse("150.00"), oFill)
        Assert.Equal("150.00", oFill.VipFillResult)

        Dim oVip As GetZVipResponse = Nothing
        Dim xVip As XElement = RoundTrip(New GetZVipResponse(New Byte() {1, 2, 250}), oVip)
        ' Byte arrays travel as base64: bytes 1, 2, 250 form bits 000000 010000 001011 111010,
        ' giving AQL6.
        Assert.Equal("AQL6", xVip.Element(xTempuri + "GetZVipResult").Value)
        Assert.Equal(New Byte() {1, 2, 250}, oVip.GetZVipResult)

        Dim oUsers As GetAllUserResponse = Nothing
        Dim xUsers As XElement = RoundTrip(New GetAllUserResponse({New ClientInfoBase With {._UserId = "U1", ._JoinMode = ClientInfoBaseClientMode.End}}), oUsers)
        Dim xClient As XElement = xUsers.Element(xTempuri + "GetAllUserResult").Elements().Single()
        Assert.Equal(xContract, xClient.Name.Namespace)
        ' The enum is written by its member name.
        Assert.Equal("End", xClient.Element(xContract + "_JoinMode").Value)
        Assert.Equal("U1", oUsers.GetAllUserResult(0)._UserId)
        Assert.Equal(ClientInfoBaseClientMode.End, oUsers.GetAllUserResult(0)._JoinMode)
    End Sub

    <Fact>
    Public Sub Join_And_The_Callbacks_Carry_Whole_Clients()
        Dim oClient As New ClientInfoBase With {._HostName = "POS1", ._IpAddress = "127.0.0.1", ._JoinMode = ClientInfoBaseClientMode.LanEnd,
                                                 ._LoginTime = New Date(2026, 12, 14, 8, 0, 0), ._UserId = "U1", ._UserName = "收银1"}
        Dim oJoin As Join = Nothing
        Dim xJoin As XElement = RoundTrip(New Join(oClient), oJoin)
        ' All nine members are written, in this order, including those never set.
        Assert.Equal({"_HostName", "_IpAddress", "_JoinMode", "_LastTime", "_LoginTime", "_OnlyId", "_PrevTime", "_UserId", "_UserName"},
                     xJoin.Elements().Single().Elements().Select(Function(x) x.Name.LocalName))
        Assert.Equal("收银1", oJoin.MeInfo._UserName)
        Assert.Equal(ClientInfoBaseClientMode.LanEnd, oJoin.MeInfo._JoinMode)
        Assert.Equal(New Date(2026, 12, 14, 8, 0, 0), oJoin.MeInfo._LoginTime)
        Assert.Null(oJoin.MeInfo._OnlyId)

        Dim oMessage As ReceiveMessage = Nothing
        RoundTrip(New ReceiveMessage("U1", "停机"), oMessage)
        Assert.Equal("停机", oMessage.sMessage)

        Dim oAdded As ClientItemAdded = Nothing
        ' A new ClientInfoBase with nothing set reads back with _JoinMode Local.
        RoundTrip(New ClientItemAdded({oClient, New ClientInfoBase}), oAdded)
        Assert.Equal(2, oAdded.sData.Length)
        Assert.Equal("POS1", oAdded.sData(0)._HostName)
        Assert.Equal(ClientInfoBaseClientMode.Local, oAdded.sData(1)._JoinMode)
    End Sub
End Class
