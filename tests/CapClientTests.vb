Imports PasscoderesetTool
Imports PasscoderesetTool.Interop.CAP

''' <summary>
''' The call-control client against the server stand-in, begun behind the licence check: the
''' licensed state is reached through the client's private state, never with a key.
''' </summary>
Public Class CapClientTests

    Private Const Agent As String = "agent@velmelix.test"
    Private Const Hidden As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic

    Private Shared Function BehindTheLicenceCheck() As Client
        Dim client As New Client("")
        GetType(Client).GetField("Licensed", Hidden).SetValue(client, True)
        Dim session As New DataTable("SessionDT")
        For Each name As String In {"UserName", "UserType", "Password", "UID", "EncryptPass", "SessionKey", "ClientLicense"}
            session.Columns.Add(name)
        Next
        GetType(Client).GetField("SessionDT", Hidden).SetValue(client, session)
        ' The columns of the licensed constructor, in its order.
        For Each name As String In "DateTime CallID extTrackingID CallCenterUserID ReleaseCause RemoteName RemoteNumber RedirectFromName RedirectFromNumber RedirectToNumber RedirectToReason CallStartTime CallAnswerTime OriginalCalledNumber CallWaitTime LongestWaitTime".Split(" "c)
            client.CallHistory.Columns.Add(name)
        Next
        For Each name As String In "RecordID CallID extTrackingID CallCenterUserID State Personality RemoteName RemoteNumber RedirectFromName RedirectFromNumber RedirectToNumber RedirectToReason CallStartTime CallAnswerTime OriginalCalledNumber CallWaitTime LongestWaitTime".Split(" "c)
            client.ActiveCalls.Columns.Add(name)
        Next
        With client.ActiveCalls.Columns("RecordID")
            .AutoIncrement = True
            .AutoIncrementSeed = 1
            .AutoIncrementStep = 1
        End With
        client.ActiveCalls.PrimaryKey = {client.ActiveCalls.Columns("CallID")}
        Return client
    End Function

    Private Shared Function Login(ByVal client As Client, ByVal password As String) As Boolean
        Return client.Login(Agent, password, "127.0.0.1", CStr(StandIn.Server.CapPort), UserType.CallClient)
    End Function

    Private Shared Function LoggedIn() As Client
        Dim client As Client = BehindTheLicenceCheck()
        Dim done As Boolean = False
        AddHandler client.UserLoggedIn, Sub(sender, userId, uid) done = True
        Assert.True(Login(client, "Agent-Pass1"))
        Assert.True(UI.WaitFor(Function() done, 5000))
        Return client
    End Function

    <Fact>
    Public Sub LoginCompletesWithTheUsersUid()
        Dim client As Client = BehindTheLicenceCheck()
        Dim got As String() = Nothing
        AddHandler client.UserLoggedIn, Sub(sender, userId, uid) got = {userId, uid}
        Assert.True(Login(client, "Agent-Pass1"))
        Assert.True(UI.WaitFor(Function() got IsNot Nothing, 5000))
        Assert.Equal(Agent, got(0))
        Assert.Matches("^[0-9a-f]{32}$", got(1))
    End Sub

    <Fact>
    Public Sub ALoginTheServerLeavesUnansweredReturns()
        Dim client As Client = BehindTheLicenceCheck()
        Dim login As Threading.Tasks.Task(Of Boolean) = Threading.Tasks.Task.Run(Function() client.Login(Agent, "Agent-Pass1", "127.0.0.1", Listener.Serve(False), UserType.CallClient))
        Assert.True(login.Wait(20000))
    End Sub

    <Fact>
    Public Sub AWrongPasswordIsRefused()
        Dim client As Client = BehindTheLicenceCheck()
        Dim errors As New Concurrent.ConcurrentQueue(Of String)
        Dim loggedIn As Boolean = False
        AddHandler client.AppError, Sub(sender, type, reason) errors.Enqueue(type & ": " & reason)
        AddHandler client.UserLoggedIn, Sub(sender, userId, uid) loggedIn = True
        Login(client, "Wrong-Pass")
        Assert.True(UI.WaitFor(Function() errors.Count > 0, 5000))
        Assert.Equal({"ProcessXML: Invalid password"}, errors.ToArray())
        Assert.False(loggedIn)
    End Sub

    <Fact>
    Public Sub DialHoldAnswerAndReleaseFollowOneCall()
        Dim client As Client = LoggedIn()
        Dim responses As New Concurrent.ConcurrentQueue(Of Object())
        Dim updates As Integer = 0
        AddHandler client.CallActionResponse, Sub(sender, uid, userId, success, message) responses.Enqueue({userId, success, message})
        AddHandler client.CallUpdate, Sub() Threading.Interlocked.Increment(updates)

        client.Dial("(555) 010-4000")
        Assert.True(UI.WaitFor(Function() updates = 1, 5000))
        Dim callId As String = client.ActiveCalls.Rows(0)("CallID")
        Assert.Equal({"5550104000", CallState.active.ToString()}, {client.ActiveCalls.Rows(0)("RemoteNumber"), client.ActiveCalls.Rows(0)("State")})
        client.Hold(callId)
        Assert.True(UI.WaitFor(Function() updates = 2, 5000))
        Assert.Equal(CallState.held.ToString(), client.ActiveCalls.Rows(0)("State"))
        client.Answer(callId)
        Assert.True(UI.WaitFor(Function() updates = 3, 5000))
        Assert.Equal(CallState.active.ToString(), client.ActiveCalls.Rows(0)("State"))
        client.Release(callId)
        Assert.True(UI.WaitFor(Function() updates = 4, 5000))
        Assert.Equal(0, client.ActiveCalls.Rows.Count)
        Assert.Equal(callId, client.CallHistory.Rows(0)("CallID"))
        Assert.Equal(4, responses.Count)
        Assert.All(responses, Sub(r) Assert.Equal(New Object() {Agent, True, ""}, r))
    End Sub

    <Fact>
    Public Sub TransferAndTraceActOnTheCallsTheyName()
        Dim client As Client = LoggedIn()
        Dim responses As New Concurrent.ConcurrentQueue(Of Object())
        Dim updates As Integer = 0
        AddHandler client.CallActionResponse, Sub(sender, uid, userId, success, message) responses.Enqueue({success, message})
        AddHandler client.CallUpdate, Sub() Threading.Interlocked.Increment(updates)
        client.Dial("5550201")
        client.Dial("5550202")
        Assert.True(UI.WaitFor(Function() updates = 2, 5000))
        Dim first As String = client.ActiveCalls.Rows(0)("CallID"), second As String = client.ActiveCalls.Rows(1)("CallID")

        client.BlindTransfer(first, "5550300")
        Assert.True(UI.WaitFor(Function() updates = 3, 5000))
        Assert.Equal({second}, client.ActiveCalls.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("CallID"))).ToArray())
        Assert.Equal(first, client.CallHistory.Rows(0)("CallID"))

        Assert.True(client.CustOriginatedTraceCall(second, True))
        client.Hold("callhalf-none")
        Assert.True(UI.WaitFor(Function() responses.Count = 5, 5000))
        Assert.Equal({New Object() {True, ""}, New Object() {False, "Call not found: callhalf-none"}}, responses.Skip(3).ToArray())
        Assert.Equal(3, updates)
    End Sub

    <Fact>
    Public Sub AnActionThatFailsIsReportedAsFailed()
        Dim client As Client = BehindTheLicenceCheck()
        Dim responses As New Concurrent.ConcurrentQueue(Of Object())
        AddHandler client.CallActionResponse, Sub(sender, uid, userId, success, message) responses.Enqueue({success, message})
        Dim failed As String = "<?xml version=""1.0"" encoding=""UTF-8""?><BroadsoftDocument protocol=""CAP"" version=""17.0""><command commandType=""callActionResponse""><commandData><user userType=""CallClient"" userUid=""u1""><id>" & Agent &
            "</id><action actionType=""Dial""><result/></action><failure failureCause=""Number unreachable""/></user></commandData></command></BroadsoftDocument>" & vbCrLf
        Assert.True(client.Login(Agent, "Agent-Pass1", "127.0.0.1", Listener.Serve(False, Listener.Pieces(failed)), UserType.CallClient))
        Assert.True(UI.WaitFor(Function() responses.Count = 1, 5000))
        Assert.Equal(New Object() {False, ""}, responses.Single())
    End Sub

    <Fact>
    Public Sub LogoutIsReportedAsRequestedEndsTheHeartbeatAndTheUserLogsInAgain()
        Dim client As Client = LoggedIn()
        Dim reasons As New Concurrent.ConcurrentQueue(Of LogoutReason)
        Dim logins As Integer = 0
        AddHandler client.UserLoggedOut, Sub(sender, userId, uid, reason) reasons.Enqueue(reason)
        AddHandler client.UserLoggedIn, Sub(sender, userId, uid) Threading.Interlocked.Increment(logins)
        CType(GetType(Client).GetField("_SessionTimer", Hidden).GetValue(client), Timers.Timer).Interval = 100
        Assert.True(client.Logout())
        UI.WaitFor(Function() False, 600)
        Assert.Equal({LogoutReason.Requested}, reasons.ToArray())

        Assert.True(Login(client, "Agent-Pass1"))
        Assert.True(UI.WaitFor(Function() logins = 1, 5000))
    End Sub

    Private Shared Function QueueUpdate(ByVal ParamArray names As String()) As String
        Return "<?xml version=""1.0"" encoding=""UTF-8""?><BroadsoftDocument protocol=""CAP"" version=""17.0""><command commandType=""queueUpdate""><commandData><user id=""queue@velmelix.test"" userUid=""q1""/><queue updateReason=""callAdded"">" &
            String.Concat(names.Select(Function(name, i) "<queueCall callId=""queued-" & i & """><remoteName>" & name & "</remoteName></queueCall>")) & "</queue></commandData></command></BroadsoftDocument>" & vbCrLf
    End Function

    <Fact>
    Public Sub UpdatesSplitAcrossReadsArriveWhole()
        Dim client As Client = BehindTheLicenceCheck()
        Dim updates As New Concurrent.ConcurrentQueue(Of String())
        AddHandler client.queueUpdate, Sub(sender, userId, uid, reason, table) updates.Enqueue(table.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("remoteName"))).ToArray())
        Dim many As String() = Enumerable.Repeat("Queued Caller", 300).ToArray()
        Dim written As String = QueueUpdate("Mary Ann") & QueueUpdate("Zoë") & QueueUpdate(many)
        Assert.True(System.Text.Encoding.UTF8.GetByteCount(QueueUpdate(many)) > 8192)

        Dim port As String = Listener.Serve(False, Listener.Pieces(written, Listener.ByteOffset(written, " Ann") + 1, Listener.ByteOffset(written, "ë") + 1))
        Assert.True(client.Login(Agent, "Agent-Pass1", "127.0.0.1", port, UserType.CallClient))
        Assert.True(UI.WaitFor(Function() updates.Count = 3, 5000))
        Assert.Equal({New String() {"Mary Ann"}, New String() {"Zoë"}, many}, updates.ToArray())
    End Sub

    <Fact>
    Public Sub ADroppedConnectionIsReportedOnce()
        Dim client As Client = BehindTheLicenceCheck()
        Dim reasons As New Concurrent.ConcurrentQueue(Of LogoutReason)
        AddHandler client.UserLoggedOut, Sub(sender, userId, uid, reason) reasons.Enqueue(reason)
        Assert.True(client.Login(Agent, "Agent-Pass1", "127.0.0.1", Listener.Serve(True), UserType.CallClient))
        CType(GetType(Client).GetField("_SessionTimer", Hidden).GetValue(client), Timers.Timer).Interval = 300
        UI.WaitFor(Function() False, 2000)
        Assert.Equal({LogoutReason.ConnectionDrop}, reasons.ToArray())
    End Sub

End Class
