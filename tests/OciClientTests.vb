Imports PasscoderesetTool

''' <summary>
''' The provisioning client against the server stand-in. Every handler here is a lambda of a plain
''' class, not a control.
''' </summary>
Public Class OciClientTests

    ''' <summary>
    ''' xUnit builds a new instance of this class for each test, so each test gets its own client
    ''' and its own handlers.
    ''' </summary>
    Private ReadOnly client As Interop.OCI.Client = StandIn.ConnectOci()

    Private Shared Sub Await(ByVal condition As Func(Of Boolean))
        ' A five-second limit on every wait, failing the test if the condition never holds.
        Assert.True(UI.WaitFor(condition, 5000))
    End Sub

    <Fact>
    Public Sub ModifyRequestsSendWhatTheyAreGiven()
        Dim modified As Boolean = False, callWaitingModified As Boolean = False
        AddHandler client.UserModifyResponse16, Sub(sender) modified = True
        AddHandler client.UserCallWaitingModifyRequestResponse, Sub(sender) callWaitingModified = True

        ' With only an email given, the sent command carries emailAddress and no newPassword
        ' element. The test waits for the reply before reading StandIn.Server.LastCommand, so the
        ' command has surely arrived.
        client.UserModifyRequest16("alice@velmelix.test", "alice.archer@velmelix.test")
        Await(Function() modified)
        Dim userModify As Xml.XmlElement = StandIn.Server.LastCommand("UserModifyRequest16")
        Assert.Equal("alice.archer@velmelix.test", userModify("emailAddress").InnerText)
        ' The XmlElement indexer gives Nothing for a missing child element, so Assert.Null shows
        ' the element was left out.
        Assert.Null(userModify("newPassword"))

        ' The flag is reset so the next wait covers only the second reply.
        modified = False
        client.UserModifyRequest16("alice@velmelix.test", "New&Pass<2", False)
        Await(Function() modified)
        userModify = StandIn.Server.LastCommand("UserModifyRequest16")
        ' InnerText reads back "&" and "<" unescaped. The server could only parse the command if
        ' the client escaped them when sending.
        Assert.Equal("New&Pass<2", userModify("newPassword").InnerText)
        Assert.Null(userModify("emailAddress"))

        client.UserVoiceMessagingUserModifyVoiceManagementRequest("alice@velmelix.test", True, "Unified Voice and Email Messaging", "", True, False, "", False, "", False, "", False, False, True, True)
        ' No response event is handled here, so the test waits for the command to appear on the
        ' server instead.
        Await(Function() StandIn.Server.LastCommand("UserVoiceMessagingUserModifyVoiceManagementRequest") IsNot Nothing)
        Assert.Equal("true", StandIn.Server.LastCommand("UserVoiceMessagingUserModifyVoiceManagementRequest")("outOfPrimaryZoneRedirectToVoiceMail").InnerText)

        client.UserCallWaitingModifyRequest("alice@velmelix.test", "true")
        Await(Function() callWaitingModified)
        ' The string "true" passed in is sent as the isActive text.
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
        ' The two source values keep their child element as raw markup, so those arguments carry
        ' inner XML, not plain text.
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
        ' Of the eight values, index 5 is the endpoint table, checked on its own below. The first
        ' five and the last two are compared as they stand.
        Assert.Equal({True, "5", True, False, True}, got.Take(5).ToArray())
        Assert.Equal({False, "Barge-In"}, got.Skip(6).ToArray())
        Dim endpoints As DataTable = got(5)
        ' Table cells are read by column heading, here "Line/Port".
        Assert.Equal("alice_2@velmelix.test", endpoints.Rows(0)("Line/Port"))
    End Sub

    <Fact>
    Public Sub RepliesWithoutOptionalElementsAreRaised()
        Dim huntGroup As String() = Nothing
        AddHandler client.GroupHuntGroupGetInstanceResponse17,
            Sub(sender, policy, huntAfterNoAnswer, rings, forwardAfterTimeout, timeoutSeconds, forwardTo, callWaiting, name, lastName, firstName, hiraganaLastName, hiraganaFirstName, phoneNumber, extension, timeZone, timeZoneDisplayName, agents) huntGroup = {policy, name, hiraganaLastName, phoneNumber, extension, timeZone}
        client.GroupHuntGroupGetInstanceRequest17("hunt-sales@velmelix.test")
        Await(Function() huntGroup IsNot Nothing)
        ' Optional elements missing from the reply arrive as empty strings, not Nothing, so the
        ' event is still raised.
        Assert.Equal({"Circular", "Sales Hunt", "", "", "", "Europe/Paris"}, huntGroup)

        Dim logs As DataTable() = Nothing
        AddHandler client.UserBasicCallLogsGetListResponse, Sub(sender, placed, received, missed) logs = {placed, received, missed}
        client.UserBasicCallLogsGetListRequest("alice@velmelix.test")
        Await(Function() logs IsNot Nothing)
        Assert.Equal({1, 1, 1}, logs.Select(Function(t) t.Rows.Count).ToArray())
        ' In the received-calls table, cells for absent elements also hold empty strings.
        Assert.Equal(New Object() {"", "5550102", "", "2026-12-14T10:05:00"}, logs(1).Rows(0).ItemArray)
    End Sub

    <Fact>
    Public Sub LogoutClosesTheConnectionAndIsReportedOnce()
        Dim reasons As New Concurrent.ConcurrentQueue(Of Interop.OCI.LogoutReason)
        AddHandler client.UserLoggedOut, Sub(sender, userId, uid, reason) reasons.Enqueue(reason)
        ' The private shared field tcpConn is read before logging out, so the test can check
        ' afterwards that its stream was disposed.
        Dim connection As Net.Sockets.TcpClient = GetType(Interop.OCI.Client).GetField("tcpConn", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).GetValue(Nothing)
        Assert.True(client.Logout())
        ' The condition is never true, so this waits out the full 500 ms, leaving time for any
        ' second logout report to show up.
        UI.WaitFor(Function() False, 500)
        Assert.Equal({Interop.OCI.LogoutReason.Requested}, reasons.ToArray())
        Assert.Throws(Of ObjectDisposedException)(Function() connection.GetStream())
        ' After logout, a new request returns False instead of being sent.
        Assert.False(client.UserCallCenterGetRequest17("alice@velmelix.test"))
    End Sub

    <Fact>
    Public Sub UserProfileReplyFillsAUser()
        Dim got As Schema.R17.User = Nothing
        AddHandler client.UserGetResponseR17, Sub(sender, user) got = user
        ' With R17 True, a user reply is raised as UserGetResponseR17 with one User object. With
        ' it False, further down, it is raised as UserGetResponse17 with each field as its own
        ' argument.
        client.R17 = True
        client.UserGetRequest17("alice@velmelix.test")
        Await(Function() got IsNot Nothing)
        Assert.Equal({"Sales", "Archer", "Alice", "desk-101", "alice@velmelix.test"}, {got.GroupId, got.LastName, got.FirstName, got.AccessDeviceEndpointDeviceName, got.EmailAddress})

        Dim userAlias As String = Nothing
        ' Only the alias is kept. It is bracketed because Alias is a Visual Basic keyword.
        AddHandler client.UserGetResponse17,
            Sub(sender, serviceProviderId, groupId, lastName, firstName, callingLineIdLastName, callingLineIdFirstName, hiraganaLastName, hiraganaFirstName, phoneNumber, extension, callingLineIdPhoneNumber,
                department, departmentFullPath, language, timeZone, timeZoneDisplayName, defaultAlias, [alias], deviceLevel, deviceName, linePort, staticRegistrationCapable, useDomain, trunkAddressing,
                title, pagerPhoneNumber, mobilePhoneNumber, emailAddress, yahooId, addressLocation, address, countryCode, nationalPrefix, networkClassOfService, officeZoneName, primaryZoneName) userAlias = [alias]
        client.R17 = False
        client.UserGetRequest17("alice@velmelix.test")
        Await(Function() userAlias IsNot Nothing)
        Assert.Equal("alice.archer@velmelix.test", userAlias)
    End Sub

    <Fact>
    Public Sub CallServiceReplyReachesTheCaller()
        Dim got As Object() = Nothing
        AddHandler client.UserCallForwardingAlwaysGetResponse, Sub(sender, isActive, number, ringSplash) got = {isActive, number, ringSplash}
        client.UserCallForwardingAlwaysGetRequest("alice@velmelix.test")
        Await(Function() got IsNot Nothing)
        ' A reply's true and false values arrive here as Booleans, not strings.
        Assert.Equal({True, "5550199", False}, got)
    End Sub

    <Fact>
    Public Sub GroupQueryReplyFillsAGroup()
        Dim got As Schema.R17.Group = Nothing
        AddHandler client.GroupGetRequest14sp7Response, Sub(sender, group) got = group
        client.GroupGetRequest14sp7(StandIn.ServiceProviderId, "Sales")
        Await(Function() got IsNot Nothing)
        ' The group's counts arrive as strings, not numbers.
        Assert.Equal({"Sales Team", "25", "3", "Alice Archer", "Springfield"}, {got.GroupName, got.UserLimit, got.UserCount, got.ContactName, got.City})
    End Sub

    <Fact>
    Public Sub CallCentreReplyReachesTheCaller()
        Dim got As String = Nothing
        AddHandler client.UserCallCenterGetResponse17, Sub(sender, state) got = state
        client.UserCallCenterGetRequest17("alice@velmelix.test")
        Await(Function() got IsNot Nothing)
        Assert.Equal("Available", got)

        Dim forced As String() = Nothing, stranded As Boolean = False
        AddHandler client.GroupCallCenterForcedForwardingGetResponse17, Sub(sender, action, number) forced = {action, number}
        ' The stranded-call event has the same shape as the forced-forwarding one. It must stay
        ' silent when only forced forwarding was asked for.
        AddHandler client.GroupCallCenterStrandedCallGetResponse17, Sub(sender, action, number) stranded = True
        client.GroupCallCenterForcedForwardingGetRequest17("callcentre@velmelix.test")
        Await(Function() forced IsNot Nothing)
        Assert.Equal({"TRANSFER", "5550150"}, forced)
        Assert.False(stranded)

        ' The second agent carries no names, availability or statistics of its own.
        Dim agents As DataTable = Nothing
        AddHandler client.GroupCallCenterGetInstanceStatisticsResponse14sp9, Sub(sender, overflows, answered, abandoned, transferred, timedOut, talking, staffed, waitSeconds, abandonmentSeconds, table) agents = table
        client.GroupCallCenterGetInstanceStatisticsRequest14sp9("callcentre@velmelix.test", "", "")
        Await(Function() agents IsNot Nothing)
        Assert.Equal(New Object() {"alice@velmelix.test", "Alice", "Archer", "True", "7"}, agents.Rows(0).ItemArray.Take(5).ToArray())
        ' Values the second agent lacks become DBNull.Value in the table, not empty strings.
        ' Availability comes through as the string "False".
        Assert.Equal(New Object() {"bob@velmelix.test", DBNull.Value, DBNull.Value, "False", DBNull.Value}, agents.Rows(1).ItemArray.Take(5).ToArray())
    End Sub

    <Fact>
    Public Sub DeviceListReplyIsATable()
        Dim got As DataTable = Nothing
        AddHandler client.GroupAccessDeviceGetListResponse, Sub(sender, table) got = table
        client.GroupAccessDeviceGetListRequest(StandIn.ServiceProviderId, "Sales")
        Await(Function() got IsNot Nothing)
        ' Rows are read by the "Device Name" heading.
        Assert.Equal({"desk-101", "desk-102"}, got.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("Device Name"))).ToArray())
    End Sub

End Class

''' <summary>
''' The provisioning client reading what a listener in the server's place writes.
''' </summary>
Public Class OciConnectionTests

    ''' <summary>
    ''' This client is not connected through StandIn; each test connects it to a listener from
    ''' Listener.Serve.
    ''' </summary>
    Private ReadOnly client As New Interop.OCI.Client("")

    ''' <summary>
    ''' Builds one complete reply document ending in CRLF. The echo attribute names the request it
    ''' answers and type sets its xsi:type. The sessionId and command elements reset the default
    ''' namespace to empty.
    ''' </summary>
    Private Shared Function Reply(ByVal echo As String, ByVal type As String, ByVal body As String) As String
        Return "<?xml version=""1.0"" encoding=""UTF-8""?><BroadsoftDocument protocol=""OCI"" xmlns=""C"" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><sessionId xmlns="""">listener</sessionId>" &
            "<command echo=""" & echo & """ xsi:type=""" & type & """ xmlns="""">" & body & "</command></BroadsoftDocument>" & vbCrLf
    End Function

    <Fact>
    Public Sub RepliesJoinedOrSplitInReadsRaiseOneEventEach()
        Dim resets As Integer = 0
        Dim users As DataTable = Nothing
        AddHandler client.UserPortalPasscodeModifyRequestResponse, Sub(sender) Threading.Interlocked.Increment(resets)
        AddHandler client.UserGetListInGroupResponse, Sub(sender, table) users = table
        Dim success As String = Reply("UserPortalPasscodeModifyRequest", "c:SuccessResponse", "")
        ' Two success replies are joined ahead of a user-list reply whose only cell has a
        ' non-ASCII letter.
        Dim written As String = success & success & Reply("UserGetListInGroupRequest", "UserGetListInGroupResponse", "<userTable><colHeading>First Name</colHeading><row><col>Søren</col></row></userTable>")

        ' The cut falls one byte past the start of "ø", which takes two bytes in UTF-8, so the
        ' character is split between two writes 200 ms apart. The client must split two replies
        ' from one read, join the third across reads and decode only after joining, giving two
        ' reset events and "Søren" intact.
        Assert.True(client.ConnectToServer("127.0.0.1", Listener.Serve(False, Listener.Pieces(written, Listener.ByteOffset(written, "ø") + 1))))
        Assert.True(UI.WaitFor(Function() users IsNot Nothing, 5000))
        Assert.Equal(2, resets)
        Assert.Equal("Søren", users.Rows(0)(0))
    End Sub

    <Fact>
    Public Sub AReplyWhoseHandlingFailsHoldsUpNoLaterReply()
        Dim users As DataTable = Nothing
        ' The handler throws, so handling the error raised for the first, unclosed document fails.
        ' The later reply must still be raised.
        AddHandler client.AppError, Sub(sender, type, reason) Throw New InvalidOperationException(reason)
        AddHandler client.UserGetListInGroupResponse, Sub(sender, table) users = table
        Dim written As String = "<BroadsoftDocument protocol=""OCI""><command></BroadsoftDocument>" & vbCrLf & Reply("UserGetListInGroupRequest", "UserGetListInGroupResponse", "<userTable><colHeading>First Name</colHeading><row><col>Søren</col></row></userTable>")

        ' Cutting at "<?xml" sends the broken document in one write and the good reply in the
        ' next.
        Assert.True(client.ConnectToServer("127.0.0.1", Listener.Serve(False, Listener.Pieces(written, Listener.ByteOffset(written, "<?xml")))))
        Assert.True(UI.WaitFor(Function() users IsNot Nothing, 5000))
    End Sub

    <Fact>
    Public Sub ALoginAfterARefusedOneTakesTheNewPassword()
        Dim hidden As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        ' Marks the client licensed and gives it a session table with the named columns, both
        ' through private fields, so Login can run on this bare client.
        GetType(Interop.OCI.Client).GetField("Licensed", hidden).SetValue(client, True)
        Dim session As New DataTable("SessionDT")
        For Each name As String In {"UserName", "UserType", "Password", "UID", "EncryptPass", "SessionKey", "ClientLicense"}
            session.Columns.Add(name)
        Next
        GetType(Interop.OCI.Client).GetField("SessionDT", hidden).SetValue(client, session)
        Dim errors As New Concurrent.ConcurrentQueue(Of String), loggedIn As Boolean = False
        AddHandler client.AppError, Sub(sender, type, reason) errors.Enqueue(reason)
        AddHandler client.UserLoggedIn, Sub(sender, sessionId, loginType, locale, encoding, groupId, serviceProviderId, isEnterprise, passwordExpiryDays, userDomain) loggedIn = True

        client.Login("admin@velmelix.test", "Wrong-Pass", "127.0.0.1", CStr(StandIn.Server.OciPort))
        ' A wrong password raises exactly one AppError before the second attempt.
        Assert.True(UI.WaitFor(Function() errors.Count = 1, 5000))
        client.Login("admin@velmelix.test", "Admin-Pass1", "127.0.0.1", CStr(StandIn.Server.OciPort))
        Assert.True(UI.WaitFor(Function() loggedIn, 5000))
        ' Logging in again with the right password succeeds, and the earlier refusal is the only
        ' error raised.
        Assert.Equal({"[Error 4962] Invalid password"}, errors.ToArray())
    End Sub

    <Fact>
    Public Sub AClosedConnectionIsReportedOnceAsADrop()
        Dim reasons As New Concurrent.ConcurrentQueue(Of Interop.OCI.LogoutReason)
        AddHandler client.UserLoggedOut, Sub(sender, userId, uid, reason) reasons.Enqueue(reason)

        ' Serve(True, ...) closes the connection after writing its one reply, so the client sees
        ' the far end drop.
        Assert.True(client.ConnectToServer("127.0.0.1", Listener.Serve(True, Listener.Pieces(Reply("UserPortalPasscodeModifyRequest", "c:SuccessResponse", "")))))
        Assert.True(UI.WaitFor(Function() reasons.Count > 0, 5000))
        ' The extra pause lets any second report arrive before the queue is checked for exactly
        ' one ConnectionDrop.
        UI.WaitFor(Function() False, 500)
        Assert.Equal({Interop.OCI.LogoutReason.ConnectionDrop}, reasons.ToArray())
        ' isConnected is shared, so it also reads False after the drop.
        Assert.False(Interop.OCI.Client.isConnected)
    End Sub

End Class
