Imports PasscoderesetTool

''' <summary>
''' The provisioning client against the server stand-in. Every handler here is a lambda of a plain
''' class, not a control.
''' </summary>
Public Class OciClientTests

    Private ReadOnly client As Interop.OCI.Client = StandIn.ConnectOci()

    Private Shared Sub Await(ByVal condition As Func(Of Boolean))
        Assert.True(UI.WaitFor(condition, 5000))
    End Sub

    <Fact>
    Public Sub ModifyRequestsSendWhatTheyAreGiven()
        Dim modified As Boolean = False, callWaitingModified As Boolean = False
        AddHandler client.UserModifyResponse16, Sub(sender) modified = True
        AddHandler client.UserCallWaitingModifyRequestResponse, Sub(sender) callWaitingModified = True

        client.UserModifyRequest16("alice@velmelix.test", "alice.archer@velmelix.test")
        Await(Function() modified)
        Dim userModify As Xml.XmlElement = StandIn.Server.LastCommand("UserModifyRequest16")
        Assert.Equal("alice.archer@velmelix.test", userModify("emailAddress").InnerText)
        Assert.Null(userModify("newPassword"))

        client.UserCallWaitingModifyRequest("alice@velmelix.test", "true")
        Await(Function() callWaitingModified)
        Assert.Equal("true", StandIn.Server.LastCommand("UserCallWaitingModifyRequest")("isActive").InnerText)

        client.GroupMusicOnHoldModifyInstanceRequest16(StandIn.ServiceProviderId, "Sales", "Support", True, False, True, "Hold music", "UklGRg==")
        Await(Function() StandIn.Server.LastCommand("GroupMusicOnHoldModifyInstanceRequest16") IsNot Nothing)
        Assert.Equal("Support", StandIn.Server.LastCommand("GroupMusicOnHoldModifyInstanceRequest16")("department").InnerText)
    End Sub

    <Fact>
    Public Sub MusicOnHoldReplyReachesTheCaller()
        Dim got As String() = Nothing
        AddHandler client.GroupMusicOnHoldGetInstanceResponse16,
            Sub(sender, serviceUserId, callHold, callPark, busyCampOn, enableVideo, source, useAlternate, internalSource) got = {serviceUserId, callHold, callPark, busyCampOn, enableVideo, source, useAlternate, internalSource}
        client.GroupMusicOnHoldGetInstanceRequest16(StandIn.ServiceProviderId, "Sales", "")
        Await(Function() got IsNot Nothing)
        Assert.Equal({"moh-sales@velmelix.test", "true", "false", "true", "false",
                      "<messageSourceSelection>System</messageSourceSelection>", "true",
                      "<messageSourceSelection>Custom</messageSourceSelection>"}, got)
    End Sub

    <Fact>
    Public Sub SharedCallAppearanceReplyIsReadByName()
        Dim got As Object() = Nothing
        AddHandler client.UserSharedCallAppearanceGetResponse14sp2,
            Sub(sender, alertAll, maxAppearances, allowRetrieve, enableArrangement, arrangementActive, endpointTable, allowBridging, warningTone) got = {alertAll, maxAppearances, allowRetrieve, enableArrangement, arrangementActive, endpointTable, allowBridging, warningTone}
        client.UserSharedCallAppearanceGetRequest14sp2("alice@velmelix.test")
        Await(Function() got IsNot Nothing)
        Assert.Equal({True, "5", True, False, True}, got.Take(5).ToArray())
        Assert.Equal({False, "Barge-In"}, got.Skip(6).ToArray())
        Dim endpoints As DataTable = got(5)
        Assert.Equal("alice_2@velmelix.test", endpoints.Rows(0)("Line/Port"))
    End Sub

    <Fact>
    Public Sub UserProfileReplyFillsAUser()
        Dim got As Schema.R17.User = Nothing
        AddHandler client.UserGetResponseR17, Sub(sender, user) got = user
        client.R17 = True
        client.UserGetRequest17("alice@velmelix.test")
        Await(Function() got IsNot Nothing)
        Assert.Equal({"Sales", "Archer", "Alice", "desk-101", "alice@velmelix.test"}, {got.GroupId, got.LastName, got.FirstName, got.AccessDeviceEndpointDeviceName, got.EmailAddress})
    End Sub

    <Fact>
    Public Sub CallServiceReplyReachesTheCaller()
        Dim got As Object() = Nothing
        AddHandler client.UserCallForwardingAlwaysGetResponse, Sub(sender, isActive, number, ringSplash) got = {isActive, number, ringSplash}
        client.UserCallForwardingAlwaysGetRequest("alice@velmelix.test")
        Await(Function() got IsNot Nothing)
        Assert.Equal({True, "5550199", False}, got)
    End Sub

    <Fact>
    Public Sub GroupQueryReplyFillsAGroup()
        Dim got As Schema.R17.Group = Nothing
        AddHandler client.GroupGetRequest14sp7Response, Sub(sender, group) got = group
        client.GroupGetRequest14sp7(StandIn.ServiceProviderId, "Sales")
        Await(Function() got IsNot Nothing)
        Assert.Equal({"Sales Team", "25", "3", "Alice Archer", "Springfield"}, {got.GroupName, got.UserLimit, got.UserCount, got.ContactName, got.City})
    End Sub

    <Fact>
    Public Sub CallCentreReplyReachesTheCaller()
        Dim got As String = Nothing
        AddHandler client.UserCallCenterGetResponse17, Sub(sender, state) got = state
        client.UserCallCenterGetRequest17("alice@velmelix.test")
        Await(Function() got IsNot Nothing)
        Assert.Equal("Available", got)
    End Sub

    <Fact>
    Public Sub DeviceListReplyIsATable()
        Dim got As DataTable = Nothing
        AddHandler client.GroupAccessDeviceGetListResponse, Sub(sender, table) got = table
        client.GroupAccessDeviceGetListRequest(StandIn.ServiceProviderId, "Sales")
        Await(Function() got IsNot Nothing)
        Assert.Equal({"desk-101", "desk-102"}, got.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("Device Name"))).ToArray())
    End Sub

End Class
