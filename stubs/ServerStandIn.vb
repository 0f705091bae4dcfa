' ServerStandIn: a plain stand-in for the telephony application server that PasscoderesetTool talks
' to. It is not the real server. It answers, on 127.0.0.1 only, the provisioning protocol (OCI, on
' the first port) and the call-control protocol (CAP, on the second port) as the program's own
' client library writes and reads them, from the small data file ServerData.xml beside it.
'
'   mono ServerStandIn.exe [ociPort, 2208] [capPort, 2206] [data file]
'
' Each portal passcode it accepts is stored and printed on standard output as "userId passcode".

Public Class ServerStandIn

    Private Const XsiNamespace As String = "http://www.w3.org/2001/XMLSchema-instance"
    Private Const DocumentEnd As String = "</BroadsoftDocument>"
    Private Const CallActive As Integer = 2
    Private Const CallHeld As Integer = 3
    Private Const CallReleased As Integer = 5

    Private ReadOnly data As XElement
    Private ReadOnly ociListener As Net.Sockets.TcpListener
    Private ReadOnly capListener As Net.Sockets.TcpListener
    Private ReadOnly lastCommands As New Dictionary(Of String, XmlElement)
    Private callCount As Integer

    Public Shared Sub Main(ByVal args() As String)
        Dim ociPort As Integer = If(args.Length > 0, CInt(args(0)), 2208)
        Dim capPort As Integer = If(args.Length > 1, CInt(args(1)), 2206)
        Dim dataFile As String = If(args.Length > 2, args(2), IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ServerData.xml"))
        Dim server As New ServerStandIn(dataFile, ociPort, capPort)
        server.Start()
        Console.WriteLine("OCI on 127.0.0.1:" & server.OciPort & ", CAP on 127.0.0.1:" & server.CapPort)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    ''' <summary>
    ''' A port of 0 takes a free one: OciPort and CapPort tell which once started.
    ''' </summary>
    Public Sub New(ByVal dataFile As String, ByVal ociPort As Integer, ByVal capPort As Integer)
        data = XElement.Load(dataFile)
        ociListener = New Net.Sockets.TcpListener(Net.IPAddress.Loopback, ociPort)
        capListener = New Net.Sockets.TcpListener(Net.IPAddress.Loopback, capPort)
    End Sub

    Public ReadOnly Property OciPort As Integer
        Get
            Return CType(ociListener.LocalEndpoint, Net.IPEndPoint).Port
        End Get
    End Property

    Public ReadOnly Property CapPort As Integer
        Get
            Return CType(capListener.LocalEndpoint, Net.IPEndPoint).Port
        End Get
    End Property

    ''' <summary>
    ''' The last provisioning command of the given type that a client sent, or Nothing.
    ''' </summary>
    Public Function LastCommand(ByVal commandType As String) As XmlElement
        SyncLock lastCommands
            Return If(lastCommands.ContainsKey(commandType), lastCommands(commandType), Nothing)
        End SyncLock
    End Function

    Public Sub Start()
        ociListener.Start()
        capListener.Start()
        StartThread(Sub() Accept(ociListener, AddressOf AnswerOci))
        StartThread(Sub() Accept(capListener, AddressOf AnswerCap))
    End Sub

    Public Sub [Stop]()
        ociListener.Stop()
        capListener.Stop()
    End Sub

    Private Shared Sub StartThread(ByVal work As Threading.ThreadStart)
        Dim thread As New Threading.Thread(work)
        thread.IsBackground = True
        thread.Start()
    End Sub

    Private Sub Accept(ByVal listener As Net.Sockets.TcpListener, ByVal answer As Func(Of Session, XmlDocument, IEnumerable(Of String)))
        Try
            Do
                Dim client As Net.Sockets.TcpClient = listener.AcceptTcpClient()
                StartThread(Sub() Serve(client, answer))
            Loop
        Catch ex As Exception
            ' The listener was stopped.
        End Try
    End Sub

    ''' <summary>
    ''' Reads one document after another, each ended by &lt;/BroadsoftDocument&gt;, skipping what
    ''' stands between them, and writes the replies of each.
    ''' </summary>
    Private Sub Serve(ByVal client As Net.Sockets.TcpClient, ByVal answer As Func(Of Session, XmlDocument, IEnumerable(Of String)))
        Dim session As New Session
        Using client
            Try
                Dim stream As Net.Sockets.NetworkStream = client.GetStream()
                Dim reader As New IO.StreamReader(stream, New Text.UTF8Encoding(False))
                Dim writer As New IO.StreamWriter(stream, New Text.UTF8Encoding(False))
                Dim pending As String = ""
                Dim chunk(4095) As Char
                Do
                    Dim count As Integer = reader.Read(chunk, 0, chunk.Length)
                    If count = 0 Then Exit Do
                    pending &= New String(chunk, 0, count)
                    Dim endAt As Integer = pending.IndexOf(DocumentEnd)
                    While endAt >= 0
                        Dim piece As String = pending.Substring(0, endAt + DocumentEnd.Length)
                        pending = pending.Substring(piece.Length)
                        Dim request As New XmlDocument
                        request.LoadXml(piece.Substring(piece.IndexOf("<BroadsoftDocument")))
                        For Each reply As String In answer(session, request)
                            writer.Write(reply & vbCrLf)
                        Next
                        writer.Flush()
                        endAt = pending.IndexOf(DocumentEnd)
                    End While
                Loop
            Catch ex As Exception
                ' The client went away or sent what is not a document: the connection ends.
            End Try
        End Using
    End Sub

#Region "OCI"

    Private Function AnswerOci(ByVal session As Session, ByVal request As XmlDocument) As IEnumerable(Of String)
        Dim command As XmlElement = request.DocumentElement("command", "")
        Dim sessionId As String = request.DocumentElement("sessionId", "").InnerXml
        Dim echo As String = Security.SecurityElement.Escape(command.GetAttribute("echo"))
        Dim type As String = command.GetAttribute("type", XsiNamespace)
        SyncLock lastCommands
            lastCommands(type) = command
        End SyncLock
        Dim reply As String
        Try
            Dim replyType As String = type.Replace("Request", "Response")
            Dim body As String = OciReplyBody(session, type, command, replyType)
            reply = "<command echo=""" & echo & """ xsi:type=""" & replyType & """ xmlns="""" xmlns:c=""C"">" & body & "</command>"
        Catch fault As OciFault
            reply = "<command type=""Error"" errorCode=""" & fault.Code & """ echo=""" & echo & """ xmlns=""""><summary>" & Security.SecurityElement.Escape(fault.Message) & "</summary></command>"
        End Try
        Return {"<?xml version=""1.0"" encoding=""UTF-8""?><BroadsoftDocument protocol=""OCI"" xmlns=""C"" xmlns:xsi=""" & XsiNamespace & """><sessionId xmlns="""">" & sessionId & "</sessionId>" & reply & DocumentEnd}
    End Function

    Private Function OciReplyBody(ByVal session As Session, ByVal type As String, ByVal command As XmlElement, ByRef replyType As String) As String
        Select Case type
            Case "AuthenticationRequest"
                session.Nonce = NewNonce()
                Return Text("userId", Value(command, "userId")) & Text("nonce", session.Nonce)
            Case "LoginRequest14sp4"
                Dim administrator As XElement = data.Element("administrator")
                If Value(command, "userId") <> administrator.@userId OrElse session.Nonce Is Nothing OrElse
                        Value(command, "signedPassword") <> Encryption.encryptpassword(session.Nonce, administrator.@password) Then
                    Throw New OciFault("4962", "[Error 4962] Invalid password")
                End If
                Dim enterprise As XElement = data.Element("enterprise")
                Return Text("loginType", "Service Provider") & Text("serviceProviderId", enterprise.@serviceProviderId) &
                    Text("isEnterprise", "true") & Text("userDomain", enterprise.@domain)
            Case "GroupGetListInServiceProviderRequest"
                If Value(command, "serviceProviderId") <> data.Element("enterprise").@serviceProviderId Then
                    Throw New OciFault("4011", "[Error 4011] Service provider not found: " & Value(command, "serviceProviderId"))
                End If
                Return Table("groupTable", {"Group Id", "Group Name"}, data.Elements("group").Select(Function(g) {g.@id, g.@name}))
            Case "UserGetListInGroupRequest"
                Dim group As XElement = FindGroup(command)
                If group.@viewable <> "true" Then
                    Throw New OciFault("4003", "[Error 4003] Unauthorized request: UserGetListInGroupRequest")
                End If
                Return Table("userTable", {"User Id", "Last Name", "First Name", "Phone Number"},
                             group.Elements("user").Select(Function(u) {u.@userId, u.@lastName, u.@firstName, u.@phoneNumber}))
            Case "GroupPortalPasscodeRulesGetRequest19"
                Dim group As XElement = FindGroup(command)
                Return Text("minCodeLength", group.@minCodeLength) & Text("maxCodeLength", group.@maxCodeLength)
            Case "UserPortalPasscodeModifyRequest"
                SetPasscode(Value(command, "userId"), Value(command, "newPasscode"))
                replyType = "c:SuccessResponse"
                Return ""
            Case Else
                Dim entry As XElement = data.Elements("reply").FirstOrDefault(Function(r) r.@command = type)
                If entry Is Nothing Then
                    Throw New OciFault("4000", "[Error 4000] No reply for command type " & type)
                End If
                If entry.@type IsNot Nothing Then replyType = entry.@type
                Return String.Concat(entry.Nodes().Select(Function(n) n.ToString(SaveOptions.DisableFormatting)))
        End Select
    End Function

    Private Function FindGroup(ByVal command As XmlElement) As XElement
        Dim group As XElement = data.Elements("group").FirstOrDefault(Function(g) g.@id = Value(command, "groupId"))
        If group Is Nothing OrElse Value(command, "serviceProviderId") <> data.Element("enterprise").@serviceProviderId Then
            Throw New OciFault("4008", "[Error 4008] Group not found: " & Value(command, "groupId"))
        End If
        Return group
    End Function

    ''' <summary>
    ''' A passcode is stored only when it is all digits and its length is within the user's group
    ''' rules.
    ''' </summary>
    Private Sub SetPasscode(ByVal userId As String, ByVal passcode As String)
        SyncLock data
            Dim user As XElement = data.Elements("group").Elements("user").FirstOrDefault(Function(u) u.@userId = userId)
            If user Is Nothing Then
                Throw New OciFault("4008", "[Error 4008] User not found: " & userId)
            End If
            Dim group As XElement = user.Parent
            If passcode = "" OrElse Not passcode.All(AddressOf Char.IsDigit) OrElse
                    passcode.Length < CInt(group.@minCodeLength) OrElse passcode.Length > CInt(group.@maxCodeLength) Then
                Throw New OciFault("4905", "[Error 4905] Passcode does not meet the group's passcode rules")
            End If
            user.SetAttributeValue("passcode", passcode)
            Console.WriteLine(userId & " " & passcode)
        End SyncLock
    End Sub

    Private Shared Function Value(ByVal command As XmlElement, ByVal name As String) As String
        Dim element As XmlElement = command(name)
        Return If(element Is Nothing, Nothing, element.InnerText)
    End Function

    Private Shared Function Text(ByVal name As String, ByVal content As String) As String
        Return New XElement(name, content).ToString(SaveOptions.DisableFormatting)
    End Function

    Private Shared Function Table(ByVal name As String, ByVal headings As String(), ByVal rows As IEnumerable(Of String())) As String
        Return New XElement(name, headings.Select(Function(h) New XElement("colHeading", h)),
                            rows.Select(Function(r) New XElement("row", r.Select(Function(c) New XElement("col", c))))).ToString(SaveOptions.DisableFormatting)
    End Function

    Private Class OciFault
        Inherits Exception
        Public ReadOnly Code As String
        Public Sub New(ByVal code As String, ByVal summary As String)
            MyBase.New(summary)
            Me.Code = code
        End Sub
    End Class

#End Region

#Region "CAP"

    Private Function AnswerCap(ByVal session As Session, ByVal request As XmlDocument) As IEnumerable(Of String)
        Dim commandType As String = CType(request.SelectSingleNode("/BroadsoftDocument/command"), XmlElement).GetAttribute("commandType")
        Dim user As XmlElement = request.SelectSingleNode("/BroadsoftDocument/command/commandData/user")
        Select Case commandType
            Case "registerAuthentication"
                Dim id As String = user("id").InnerText
                If CapPassword(id) Is Nothing Then Return {CapError("Unknown user " & id)}
                session.UserId = id
                session.UserType = user.GetAttribute("userType")
                session.Nonce = NewNonce()
                Return {CapDocument("responseAuthentication", New XElement("user", New XAttribute("userType", session.UserType), New XElement("id", id)), New XElement("nonce", session.Nonce))}
            Case "registerRequest"
                Dim id As String = user("id").InnerText
                If id <> session.UserId OrElse user("securePassword").InnerText <> Encryption.encryptpassword(session.Nonce, CapPassword(id)) Then
                    Return {CapError("Invalid password")}
                End If
                session.Uid = Guid.NewGuid().ToString("N")
                Return {CapDocument("registerResponse", CapUser(session))}
            Case "callAction"
                If session.Uid Is Nothing Then Return {CapError("Not registered")}
                Return CallAction(session, user("action"))
            Case "infoRequest"
                Return {CapDocument("infoResponse", New XElement("capVersionResponse", "17.0"))}
            Case "acknowledgement"
                If user.HasAttribute("userLogoutReason") Then session.Uid = Nothing
                Return {}
            Case "serverStatusRequest", "externalNotify"
                Return {}
            Case Else
                Return {CapError("Unknown command type " & commandType)}
        End Select
    End Function

    ''' <summary>
    ''' Applies one call action to the session's calls: a callActionResponse, then a callUpdate for
    ''' each call it changed. An action naming a call that does not exist changes nothing and
    ''' answers with a result message.
    ''' </summary>
    Private Function CallAction(ByVal session As Session, ByVal action As XmlElement) As IEnumerable(Of String)
        Dim actionType As String = action.GetAttribute("actionType")
        Dim parameters As IEnumerable(Of XmlElement) = action.SelectNodes("actionParam").Cast(Of XmlElement)()
        Dim callIds As String() = parameters.Where(Function(p) p.GetAttribute("actionParamName").ToLowerInvariant() = "callid").Select(Function(p) p.InnerText).ToArray()
        Dim number As String = parameters.Where(Function(p) p.GetAttribute("actionParamName") = "Number").Select(Function(p) p.InnerText).FirstOrDefault()
        Dim changed As New List(Of CapCall)
        Dim message As String = Nothing
        Select Case actionType
            Case "Dial", "Redial", "MakePersonalCall", "MakeCallAsCC", "MakeAgentEscalationCall", "MakeAgentEmergencyCall", "SilentMonitorCall", "CallParkRetrieve"
                If actionType = "Redial" Then number = session.LastNumber
                If actionType = "CallParkRetrieve" Then number = callIds.FirstOrDefault()
                Dim count As Integer = Threading.Interlocked.Increment(callCount)
                Dim newCall As New CapCall With {.Id = "callhalf-" & count, .TrackingId = count & ":1", .RemoteNumber = number, .State = CallActive}
                session.Calls(newCall.Id) = newCall
                session.LastNumber = number
                changed.Add(newCall)
            Case "ConfHold", "ConfAnswer", "ConfRelease"
                For Each existing As CapCall In session.Calls.Values
                    existing.State = If(actionType = "ConfHold", CallHeld, If(actionType = "ConfAnswer", CallActive, CallReleased))
                    changed.Add(existing)
                Next
            Case Else
                Dim missing As String = callIds.FirstOrDefault(Function(id) Not session.Calls.ContainsKey(id))
                If callIds.Length = 0 OrElse missing IsNot Nothing Then
                    message = "Call not found: " & missing
                Else
                    Dim newState As Integer = 0
                    Select Case actionType
                        Case "Answer", "ConfStart", "ConfAdd"
                            newState = CallActive
                        Case "Hold"
                            newState = CallHeld
                        Case "Release", "Xfer", "XferCC", "XferVM", "XferConsult", "CallPark", "GroupCallPark"
                            newState = CallReleased
                    End Select
                    If newState <> 0 Then
                        For Each id As String In callIds
                            session.Calls(id).State = newState
                            changed.Add(session.Calls(id))
                        Next
                    End If
                End If
        End Select

        Dim result As New XElement("result")
        If message IsNot Nothing Then result.Add(New XElement("message", message))
        Dim replies As New List(Of String)
        replies.Add(CapDocument("callActionResponse", CapUser(session, New XElement("action", New XAttribute("actionType", actionType), result))))
        For Each changedCall As CapCall In changed.Distinct()
            If changedCall.State = CallReleased Then session.Calls.Remove(changedCall.Id)
            replies.Add(CapDocument("callUpdate", New XElement("user", New XAttribute("id", session.UserId), New XAttribute("userType", session.UserType), New XAttribute("userUid", session.Uid),
                New XElement("call", New XAttribute("callId", changedCall.Id), New XAttribute("extTrackingId", changedCall.TrackingId),
                    New XElement("state", changedCall.State), New XElement("remoteNumber", changedCall.RemoteNumber)))))
        Next
        Return replies
    End Function

    Private Function CapPassword(ByVal id As String) As String
        Return data.Elements("capUser").Where(Function(u) u.@id = id).Select(Function(u) u.@password).FirstOrDefault()
    End Function

    Private Shared Function CapUser(ByVal session As Session, ByVal ParamArray content As Object()) As XElement
        Return New XElement("user", New XAttribute("userType", session.UserType), New XAttribute("userUid", session.Uid), New XElement("id", session.UserId), content)
    End Function

    Private Shared Function CapDocument(ByVal commandType As String, ByVal ParamArray commandData As Object()) As String
        Return "<?xml version=""1.0"" encoding=""UTF-8""?><BroadsoftDocument protocol=""CAP"" version=""17.0"">" &
            New XElement("command", New XAttribute("commandType", commandType), New XElement("commandData", commandData)).ToString(SaveOptions.DisableFormatting) & DocumentEnd
    End Function

    Private Shared Function CapError(ByVal summary As String) As String
        Return "<?xml version=""1.0"" encoding=""UTF-8""?><BroadsoftDocument protocol=""CAP"" version=""17.0"">" &
            New XElement("command", New XAttribute("type", "Error"), New XElement("summary", summary)).ToString(SaveOptions.DisableFormatting) & DocumentEnd
    End Function

    Private Class CapCall
        Public Id As String
        Public TrackingId As String
        Public RemoteNumber As String
        Public State As Integer
    End Class

#End Region

    Private Shared Function NewNonce() As String
        Dim bytes(15) As Byte
        Using random As New Security.Cryptography.RNGCryptoServiceProvider()
            random.GetBytes(bytes)
        End Using
        Return Encryption.ToHex(bytes)
    End Function

    ''' <summary>
    ''' What one connection has said so far.
    ''' </summary>
    Private Class Session
        Public Nonce As String
        Public UserId As String
        Public UserType As String
        Public Uid As String
        Public LastNumber As String
        Public ReadOnly Calls As New Dictionary(Of String, CapCall)
    End Class

End Class
