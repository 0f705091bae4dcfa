' Sends requests over a TCP connection and turns the XML answers into events for one Client. Each
' public request method builds a command through XMLResp.OCI with the session's xmlns value,
' passes it to SendData and returns SendData's result. Each private Client_ handler takes a
' session id and the answer's child nodes (or raw XML), copies the named elements into locals and
' passes them to Raise with the matching event. A login runs in order: Login starts a thread,
' doLogin records the credentials in SessionDT and calls ConnectToServer, which sets xmlns and
' starts reading; the authentication handler then sends the login request, and the login handler
' raises UserLoggedIn.
Imports System.Text
Imports System.Threading
Imports System.Net.Sockets

Partial Public Class Interop

#Region "OCI"
    Partial Public Class OCI
#Region "OCIClient"
        Partial Public Class Client

            ' set up constants to handle read buffers

            ' Create socket and buffer

#Region " Variables "

#End Region

#Region " Events "

#End Region

#Region "GroupCallCenterGetInstanceStatisticsRequest14"

#Region "GroupCallCenterGetInstanceStatisticsResponse"
            ''' <summary>
            ''' Takes the top-level nodes of a call center statistics answer: one queueStatistics
            ''' node gives nine queue totals, and each agentStatistics node adds one row to a new
            ''' table. Queue totals stay Nothing when their element is missing, and a repeated
            ''' queueStatistics node overwrites earlier values. The nine queue values and the table,
            ''' empty when no agent is listed, are passed to Raise in one call. Any exception, such
            ''' as an available value CBool cannot convert, ends the method without raising the
            ''' event.
            ''' </summary>
            Private Sub Client_GroupCallCenterGetInstanceStatisticsRequest14sp9(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    Dim numberOfBusyOverflows As String = Nothing
                    Dim numberOfCallsAnswered As String = Nothing
                    Dim numberOfCallsAbandoned As String = Nothing
                    Dim numberOfCallsTransferred As String = Nothing
                    Dim numberOfCallsTimedout As String = Nothing
                    Dim averageNumberOfAgentsTalking As String = Nothing
                    Dim averageNumberOfAgentsStaffed As String = Nothing
                    Dim averageWaitSeconds As String = Nothing
                    Dim averageAbandonmentSeconds As String = Nothing
                    Dim agentUserId As String = Nothing
                    Dim firstName As String = Nothing
                    Dim lastName As String = Nothing
                    Dim available As Boolean = False
                    Dim numberOfCallsHandled As String = Nothing
                    Dim numberOfCallsUnanswered As String = Nothing
                    Dim averageCallSeconds As String = Nothing
                    Dim totalTalkSeconds As String = Nothing
                    Dim totalStaffedSeconds As String = Nothing
                    ' Columns are added by name only, so each is a String column and every agent
                    ' value, including the Boolean, is stored as text.
                    Dim agentStatistics As DataTable = New DataTable("agentStatistics")
                    With agentStatistics.Columns
                        .Add("agentUserId")
                        .Add("agentFirstName")
                        .Add("agentLastName")
                        .Add("agentAvailable")
                        .Add("numberOfCallsHandled")
                        .Add("numberOfCallsUnanswered")
                        .Add("averageCallSeconds")
                        .Add("totalTalkSeconds")
                        .Add("totalStaffedSeconds")
                    End With
                    ' Nodes with other names are skipped, so elements the switch does not name
                    ' have no effect.
                    For Each masternode As System.Xml.XmlNode In nodes
                        Select Case masternode.Name
                            Case "queueStatistics"
                                For Each node As System.Xml.XmlNode In masternode.ChildNodes
                                    Select Case node.Name
                                        Case "numberOfBusyOverflows"
                                            numberOfBusyOverflows = node.InnerXml
                                        Case "numberOfCallsAnswered"
                                            numberOfCallsAnswered = node.InnerXml
                                        Case "numberOfCallsAbandoned"
                                            numberOfCallsAbandoned = node.InnerXml
                                        Case "numberOfCallsTransferred"
                                            numberOfCallsTransferred = node.InnerXml
                                        Case "numberOfCallsTimedout"
                                            numberOfCallsTimedout = node.InnerXml
                                        Case "averageNumberOfAgentsTalking"
                                            averageNumberOfAgentsTalking = node.InnerXml
                                        Case "averageNumberOfAgentsStaffed"
                                            averageNumberOfAgentsStaffed = node.InnerXml
                                        Case "averageWaitSeconds"
                                            averageWaitSeconds = node.InnerXml
                                        Case "averageAbandonmentSeconds"
                                            averageAbandonmentSeconds = node.InnerXml
                                    End Select
                                Next
                            Case "agentStatistics"
                                ' A fresh row per agentStatistics node; it is added to the table
                                ' only after all of that node's children are read.
                                Dim newRow As DataRow = agentStatistics.NewRow
                                ' Each agent starts empty, so what it lacks is not taken from the
                                ' agent before.
                                firstName = Nothing : lastName = Nothing : available = False
                                numberOfCallsHandled = Nothing : numberOfCallsUnanswered = Nothing
                                averageCallSeconds = Nothing : totalTalkSeconds = Nothing : totalStaffedSeconds = Nothing
                                For Each node As System.Xml.XmlNode In masternode.ChildNodes
                                    Select Case node.Name
                                        Case "agentUserId"
                                            agentUserId = node.InnerXml
                                            ' The user id goes straight into the row, while the
                                            ' other fields are gathered in locals and written once
                                            ' the loop ends.
                                            newRow("agentUserId") = agentUserId
                                        Case "agentDisplayNames"
                                            ' Display names sit one level deeper, under
                                            ' agentDisplayNames, so they get their own loop over
                                            ' its children.
                                            For Each firstlastNodes As System.Xml.XmlNode In node.ChildNodes
                                                Select Case firstlastNodes.Name
                                                    Case "lastName"
                                                        lastName = firstlastNodes.InnerXml
                                                    Case "firstName"
                                                        firstName = firstlastNodes.InnerXml
                                                End Select
                                            Next
                                        Case "available"
                                            ' CBool accepts "true" or "false" in any case, and
                                            ' also numeric text such as "1"; other text throws,
                                            ' and the Catch then drops the whole answer.
                                            available = CBool(node.InnerXml)
                                        Case "statistics"
                                            ' The per-agent counters are nested under a statistics
                                            ' element; missing counters leave the reset Nothing in
                                            ' place.
                                            For Each agentStatisticsNodes As System.Xml.XmlNode In node.ChildNodes
                                                Select Case agentStatisticsNodes.Name
                                                    Case "numberOfCallsHandled"
                                                        numberOfCallsHandled = agentStatisticsNodes.InnerXml
                                                    Case "numberOfCallsUnanswered"
                                                        numberOfCallsUnanswered = agentStatisticsNodes.InnerXml
                                                    Case "averageCallSeconds"
                                                        averageCallSeconds = agentStatisticsNodes.InnerXml
                                                    Case "totalTalkSeconds"
                                                        totalTalkSeconds = agentStatisticsNodes.InnerXml
                                                    Case "totalStaffedSeconds"
                                                        totalStaffedSeconds = agentStatisticsNodes.InnerXml
                                                End Select
                                            Next
                                    End Select
                                Next
                                newRow("agentLastName") = lastName
                                newRow("agentFirstName") = firstName
                                newRow("agentAvailable") = available
                                newRow("numberOfCallsHandled") = numberOfCallsHandled
                                newRow("numberOfCallsUnanswered") = numberOfCallsUnanswered
                                newRow("averageCallSeconds") = averageCallSeconds
                                newRow("totalTalkSeconds") = totalTalkSeconds
                                newRow("totalStaffedSeconds") = totalStaffedSeconds
                                agentStatistics.Rows.Add(newRow)
                        End Select
                    Next
                    ' The queue values are passed as the strings read from the XML, not as
                    ' numbers, so parsing is left to whoever handles the event.
                    Raise(Me.GroupCallCenterGetInstanceStatisticsResponse14sp9Event, Me, numberOfBusyOverflows, numberOfCallsAnswered, numberOfCallsAbandoned, numberOfCallsTransferred, numberOfCallsTimedout, averageNumberOfAgentsTalking, averageNumberOfAgentsStaffed, averageWaitSeconds, averageAbandonmentSeconds, agentStatistics)
                Catch ex As Exception
                End Try
            End Sub
#End Region

#End Region

#Region "UserCallCenterGetRequest17"

            ''' <summary>
            ''' No return type is declared, so the Boolean from SendData is returned as Object.
            ''' </summary>
            Public Function UserCallCenterGetRequest17(ByVal AgentID As String)
                Dim strCmd As String = XMLResp.OCI.UserCallCenterGetRequest17(AgentID, xmlns)
                If SendData(strCmd) = True Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' Raises UserCallCenterGetResponse17 with the agentACDState text, or with "" when the
            ''' answer has no such element; if it appears more than once, the last value wins.
            ''' </summary>
            Private Sub Client_UserCallCenterGetResponse17(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    Dim agentACDState As String = ""
                    For Each masterNode As System.Xml.XmlNode In nodes
                        Select Case masterNode.Name
                            Case "agentACDState"
                                agentACDState = masterNode.InnerXml
                        End Select
                    Next
                    Raise(Me.UserCallCenterGetResponse17Event, Me, agentACDState)
                Catch ex As Exception
                End Try
            End Sub

#End Region

#Region "LoginRequest14sp4"

#Region "Login"

            ''' <summary>
            ''' Returns at once; the login runs on a new thread, and its outcome arrives only
            ''' through events such as AppError or UserLoggedIn.
            ''' </summary>
            Public Sub Login(ByVal sUsername As String, ByVal sPassword As String, ByVal Server As String, ByVal Port As String)
                Dim tp As New ThreadParameters
                tp.susername = sUsername
                tp.spassword = sPassword
                tp.Server = Server
                tp.Port = Port
                tp.Client = Me
                ' Thread needs a method with no parameters, so ThreadParameters holds the
                ' arguments and its doLogin passes them on to this Client's private doLogin.
                Dim t As New System.Threading.Thread(AddressOf tp.doLogin)
                ' Naming the thread after the user lets concurrent logins be told apart when
                ' debugging.
                t.Name = tp.susername
                t.Start()
            End Sub

            ''' <summary>
            ''' Runs on the login thread; it connects only when Licensed is set, and reports a
            ''' refusal or a failed connection through AppError with the user name.
            ''' </summary>
            Private Sub doLogin(ByVal susername As String, ByVal spassword As String, ByVal Server As String, ByVal Port As String)
                Try
                    If Licensed Then
                        Username = susername
                        Password = spassword
                        ' Rows.Find below needs a primary key, so UserName is set as the key
                        ' before the lookup; this also rejects a second row for the same name.
                        SessionDT.PrimaryKey = New DataColumn() {SessionDT.Columns("UserName")}
                        Dim sessionRow As DataRow
                        sessionRow = SessionDT.NewRow
                        sessionRow("UserName") = susername
                        sessionRow("Password") = spassword
                        ' Each login stores its row in place of the user's earlier one, so the
                        ' challenge hashes the password given last, whatever name it is for.
                        Dim earlierRow As DataRow = SessionDT.Rows.Find(susername)
                        If earlierRow IsNot Nothing Then SessionDT.Rows.Remove(earlierRow)
                        SessionDT.Rows.Add(sessionRow)
                        ' A successful connection raises nothing here; the login continues when
                        ' the server's authentication answer reaches
                        ' Client_AuthenticationRequestImpl.
                        If (ConnectToServer(Server, Port)) Then
                        Else
                            Raise(Me.AppErrorEvent, Me, susername, "Could not connect to EWS server.")
                        End If
                    Else
                        'don't attempt to connect, this is a demo version

                        Raise(Me.AppErrorEvent, Me, susername, "Not Licensed")
                    End If
                Catch
                End Try
            End Sub

            ''' <summary>
            ''' Carries Login's arguments to the login thread.
            ''' </summary>
            Private Class ThreadParameters
                Public susername As String
                Public spassword As String
                Public Server As String
                Public Port As String
                ''' <summary>
                ''' The Client whose private doLogin is called; a nested class may call its
                ''' containing class's private members.
                ''' </summary>
                Public Client As Client

                ''' <summary>
                ''' Entry point of the login thread started in Login.
                ''' </summary>
                Public Sub doLogin()
                    Client.doLogin(susername, spassword, Server, Port)
                End Sub
            End Class

#Region "Connect"
            ''' <summary>
            ''' Resolves the host, opens the connection, derives xmlns and starts the first read; it
            ''' returns True only when all of that succeeds, and False on any exception, including a
            ''' host name DNS cannot resolve.
            ''' </summary>
            Public Function ConnectToServer(ByVal hostname As String, ByVal port As String) As Boolean
                Try
                    Dim ipAddr As System.Net.IPAddress = Nothing
                    System.Net.IPAddress.TryParse(hostname, ipAddr)  'Leaves Nothing if input is not an IP Address
                    If ipAddr Is Nothing Then
                        Dim hostDetails As System.Net.IPHostEntry
                        hostDetails = System.Net.Dns.GetHostEntry(hostname)
                        ' Only the first address from DNS is tried; others are not used as
                        ' fallbacks.
                        ipAddr = hostDetails.AddressList(0)
                    End If
                    ' And evaluates both sides, and an empty port string sends the method to the
                    ' False branch without trying to connect.
                    If ipAddr.ToString <> "" And port <> "" Then
                        tcpConn = Connect(ipAddr.ToString, port, 10000)
                        If tcpConn.Connected Then
                            ' Split on ":" keeps the host part of the local end point before the
                            ' first colon, and xmlns becomes that text, then "--", then
                            ' SessionKey; every request builder in this class takes xmlns, so this
                            ' must run before any request is sent.
                            Dim endPointParts() As String = Split(tcpConn.Client.LocalEndPoint.ToString, ":")
                            xmlns = endPointParts(0) & "--" & SessionKey
                            'startListening
                            isConnected = True
                            ' A fresh UTF-8 decoder per connection, so no partial character left
                            ' from an earlier connection is carried into the new stream.
                            ReadDecoder = System.Text.Encoding.UTF8.GetDecoder()
                            TCPSock_ServerConnectedEvent(tcpConn)
                            ' The read fills byReadBuffer with up to BYTES_TO_READ bytes and calls
                            ' doRead when it completes, with tcpConn as its state.
                            Dim result As IAsyncResult = tcpConn.GetStream().BeginRead(byReadBuffer, 0, BYTES_TO_READ, New AsyncCallback(AddressOf doRead), tcpConn)
                            ' WaitOne blocks this thread until that first read has completed, so
                            ' ConnectToServer does not return True before data has arrived or the
                            ' read has ended.
                            result.AsyncWaitHandle.WaitOne()
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        Return False
                    End If
                Catch ex As SocketException
                    Return False
                Catch ex As Exception
                    Return False
                End Try
            End Function

#End Region

#End Region

#Region "Logout"
            ''' <summary>
            ''' Clears the Shared isConnected flag, which every Client sees, before the connection
            ''' is closed, so the close is not reported as a dropped connection.
            ''' </summary>
            Public Function Logout() As Object
                isConnected = False
                tcpConn.Close()
                ' Raised after the connection is closed, with LogoutReason.Requested to mark a
                ' logout the caller asked for.
                Raise(UserLoggedOutEvent, Me, Username, UID, LogoutReason.Requested)
                Return True
            End Function
#End Region

            ''' <summary>
            ''' Reads the login answer's fields and raises UserLoggedIn with them and the session
            ''' id; any field that is missing stays "" (isEnterprise stays False).
            ''' </summary>
            Private Sub Client_LoginRequest14Sp4Impl(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    Dim loginType As String = ""
                    Dim locale As String = ""
                    Dim encoding As String = ""
                    Dim groupId As String = ""
                    Dim serviceProviderId As String = ""
                    Dim isEnterprise As Boolean
                    Dim passwordExpiresDays As String = ""
                    Dim userDomain As String = ""

                    For Each mainNode As System.Xml.XmlNode In nodes
                        Select Case mainNode.Name
                            Case "loginType"
                                loginType = mainNode.InnerXml
                            Case "locale"
                                locale = mainNode.InnerXml
                            Case "encoding"
                                encoding = mainNode.InnerXml
                            Case "groupId"
                                groupId = mainNode.InnerXml
                            Case "serviceProviderId"
                                serviceProviderId = mainNode.InnerXml
                            Case "isEnterprise"
                                ' Only the exact text "true" counts as enterprise; "True" or "1"
                                ' give False.
                                If mainNode.InnerXml = "true" Then
                                    isEnterprise = True
                                Else
                                    isEnterprise = False
                                End If
                            Case "passwordExpiresDays"
                                passwordExpiresDays = mainNode.InnerXml
                            Case "userDomain"
                                userDomain = mainNode.InnerXml

                        End Select
                    Next

                    Raise(Me.UserLoggedInEvent, Me, SessionID, loginType, locale, encoding, groupId, serviceProviderId, isEnterprise, passwordExpiresDays, userDomain)

                Catch ex As Exception
                End Try
            End Sub

#End Region

#Region "AuthenticationRequest"

            ''' <summary>
            ''' Answers the server's challenge: it finds the challenged user's stored password,
            ''' passes it with the nonce to Encryption.encryptpassword, saves the result and
            ''' SessionKey in that SessionDT row, and sends LoginRequest14sp4. An answer with no
            ''' userId sends nothing.
            ''' </summary>
            Private Sub Client_AuthenticationRequestImpl(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    Dim userId As String = ""
                    Dim nonce As String = ""
                    For Each mainNode As System.Xml.XmlNode In nodes
                        Select Case mainNode.Name
                            Case "userId"
                                userId = mainNode.InnerXml
                            Case "nonce"
                                nonce = mainNode.InnerXml
                        End Select
                    Next
                    If userId <> "" Then
                        Dim rows() As DataRow
                        ' Single quotes are doubled so that a name such as O'Neil becomes
                        ' 'O''Neil' in the filter and does not end the quoted value early.
                        rows = SessionDT.Select("UserName = '" & userId.Replace("'", "''") & "'")
                        Dim passwd As String
                        ' If no session row matches the challenged user id, rows(0) throws and
                        ' the Catch reports it through AppError, so no login request is sent.
                        passwd = CStr(rows(0)("Password"))
                        ' The row keeps the encrypted password and the session key, so a later
                        ' step can reach them by user name.
                        rows(0)("EncryptPass") = Encryption.encryptpassword(nonce, passwd)
                        rows(0)("SessionKey") = SessionKey
                        Dim strCmd As String
                        strCmd = XMLResp.OCI.LoginRequest14sp4(userId, xmlns, Encryption.encryptpassword(nonce, passwd))
                        SendData(strCmd)
                    End If
                Catch ex As System.Data.ConstraintException
                    ' Both Catch branches raise AppError under Username, the name doLogin set
                    ' last, not the userId from the challenge.
                    Raise(Me.AppErrorEvent, Me, Username, ex.Message)
                Catch ex As Exception
                    Raise(Me.AppErrorEvent, Me, Username, ex.Message)
                End Try
            End Sub
#End Region

#Region "AccessDeviceEndpointModifyRequest14"

            ''' <summary>
            ''' Builds the endpoint change from the given device and line port fields through
            ''' XMLResp.OCI and reports whether SendData accepted it.
            ''' </summary>
            Public Function AccessDeviceEndpointModify(ByVal UserID As String, ByVal unassociate As Boolean, ByVal deviceLevel As String, ByVal deviceName As String, ByVal linePort As String, ByVal contact As String) As Boolean
                Dim strCmd As String = XMLResp.OCI.AccessDeviceEndpointModify(UserID, unassociate, deviceLevel, deviceName, linePort, contact, xmlns)
                If SendData(strCmd) = True Then
                    Return True
                Else
                    Return False
                End If
            End Function

#End Region

#Region "UserModifyRequest16"

            ''' <summary>
            ''' Overload for a password change: UserID and newPassword are passed to the builder
            ''' with xmlns.
            ''' </summary>
            Public Function UserModifyRequest16(ByVal UserID As String, ByVal newPassword As String, ByVal useYahoo As Boolean) As Boolean
                Dim strCmd As String = XMLResp.OCI.UserModifyRequest16(UserID, newPassword, xmlns)
                If SendData(strCmd) = True Then
                    Return True
                Else
                    Return False
                End If
            End Function
            ''' <summary>
            ''' Overload for name, calling line id, mobile number and e-mail changes; all six values
            ''' go to the builder as given.
            ''' </summary>
            Public Function UserModifyRequest16(ByVal UserID As String, ByVal lastName As String, ByVal firstName As String, ByVal callingLineIdLastName As String, ByVal callingLineIdFirstName As String, ByVal mobilePhoneNumber As String, ByVal emailAddress As String) As Boolean
                Dim strCmd As String = XMLResp.OCI.UserModifyRequest16(UserID, lastName, firstName, callingLineIdLastName, callingLineIdFirstName, mobilePhoneNumber, emailAddress, xmlns)
                If SendData(strCmd) = True Then
                    Return True
                Else
                    Return False
                End If
            End Function
            ''' <summary>
            ''' Overload for an e-mail change only; it calls a builder overload taking the address,
            ''' False and xmlns.
            ''' </summary>
            Public Function UserModifyRequest16(ByVal UserID As String, ByVal emailAddress As String) As Boolean
                Dim strCMd As String = XMLResp.OCI.UserModifyRequest16(UserID, emailAddress, False, xmlns)
                If SendData(strCMd) = True Then
                    Return True
                Else
                    Return False
                End If
            End Function
            ''' <summary>
            ''' Gets the raw answer text rather than parsed nodes; success is judged by the
            ''' substring "c:SuccessResponse", and any other answer raises nothing.
            ''' </summary>
            Private Sub Client_UserModifyResponse16(ByVal SessionID As String, ByVal xml As String)
                Try
                    If xml.Contains("c:SuccessResponse") Then
                        Raise(Me.UserModifyResponse16Event, Me)
                    End If
                Catch ex As Exception
                End Try
            End Sub

#End Region

#Region "UserModifyUserIdRequest"

            ''' <summary>
            ''' Asks the server to rename UserID to newUserId; the result only tells whether
            ''' SendData accepted the command.
            ''' </summary>
            Public Function UserModifyUserIdRequest(ByVal UserID As String, ByVal newUserId As String) As Boolean
                Dim strCmd As String = XMLResp.OCI.UserModifyUserIdRequest(UserID, newUserId, xmlns)
                If SendData(strCmd) = True Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' The node list is not read; any answer routed here raises the event with no data.
            ''' </summary>
            Private Sub Client_UserModifyUserIdResponse(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    Raise(Me.UserModifyUserIdResponseEvent, Me)
                Catch ex As Exception
                End Try
            End Sub

#End Region

#Region "UserRemoteOfficeModifyRequest16"

            ''' <summary>
            ''' Like the other no-data handlers, any answer routed here counts as done and raises
            ''' the event without reading the nodes.
            ''' </summary>
            Private Sub Client_UserRemoteOfficeModifyResponse(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    Raise(Me.UserRemoteOfficeModifyResponseEvent, Me)
                Catch ex As Exception
                End Try
            End Sub

#End Region

#Region "UserSimultaneousRingPersonalModifyRequest16"
            ''' <summary>
            ''' Raises UserSimultaneousRingPersonalModifyResponse without looking at the answer's
            ''' content.
            ''' </summary>
            Private Sub Client_UserSimultaneousRingPersonalModifyResponse(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    Raise(Me.UserSimultaneousRingPersonalModifyResponseEvent, Me)
                Catch ex As Exception
                End Try
            End Sub
#End Region

#Region "GroupGetListInServiceProviderRequest"

            ''' <summary>
            ''' Requests the group list of one service provider; the table comes back through
            ''' GroupGetListInServiceProviderResponse.
            ''' </summary>
            Public Function GroupGetListInServiceProviderRequest(ByVal serviceProviderId As String) As Boolean
                Dim strCmd As String = XMLResp.OCI.GroupGetListInServiceProviderRequest(serviceProviderId, xmlns)
                If SendData(strCmd) = True Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' Turns a table-shaped answer into a DataTable: each colHeading child adds a column in
            ''' order, and each row child fills a new row by position, so its first cell goes to the
            ''' first heading's column. Headings must come before rows and a row may not have more
            ''' cells than there are columns, or the Item call throws and no event is raised; a
            ''' repeated heading throws too.
            ''' </summary>
            Private Sub Client_GroupGetListInServiceProviderResponse(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    Dim Data As New DataTable("groupTable")
                    For Each mainNode As System.Xml.XmlNode In nodes
                        For i As Integer = 0 To mainNode.ChildNodes.Count - 1
                            Dim childNode As System.Xml.XmlNode = mainNode.ChildNodes.Item(i)
                            If childNode.Name = "colHeading" Then
                                With Data.Columns
                                    .Add(childNode.InnerXml)
                                End With
                            End If
                            If childNode.Name = "row" Then
                                Dim dRow As DataRow = Data.NewRow
                                For d As Integer = 0 To childNode.ChildNodes.Count - 1
                                    ' Cells are matched to columns by position, not by name, so a
                                    ' missing cell shifts the later values one column left.
                                    dRow.Item(d) = childNode.ChildNodes.Item(d).InnerXml
                                Next
                                Data.Rows.Add(dRow)
                            End If
                        Next
                    Next
                    Raise(Me.GroupGetListInServiceProviderResponseEvent, Me, Data)
                Catch ex As Exception
                End Try
            End Sub

#End Region

#Region "UserGetRegistrationListRequest"

            ''' <summary>
            ''' Requests the user's registrations; the answer is handled by
            ''' Client_UserGetRegistrationListResponse.
            ''' </summary>
            Public Function UserGetRegistrationListRequest(ByVal userId As String) As Boolean
                Dim strCmd As String = XMLResp.OCI.UserGetRegistrationListRequest(userId, xmlns)
                If SendData(strCmd) = True Then
                    Return True
                Else
                    Return False
                End If
            End Function

#End Region

#Region "GroupAccessDeviceResetRequest"
            ''' <summary>
            ''' Sends a reset for one device named by service provider, group and device name; the
            ''' result only reflects SendData.
            ''' </summary>
            Public Function GroupAccessDeviceResetRequest(ByVal serviceProviderId As String, ByVal groupId As String, ByVal deviceName As String) As Boolean
                Dim strCmd As String = XMLResp.OCI.GroupAccessDeviceResetRequest(serviceProviderId, groupId, deviceName, xmlns)
                If SendData(strCmd) = True Then
                    Return True
                Else
                    Return False
                End If
            End Function
#End Region

            ''' <summary>
            ''' Parses the registration answer with the same colHeading and row steps as the group
            ''' list handler, with the same ordering and cell-count rules, then raises
            ''' UserGetRegistrationListResponse with the table.
            ''' </summary>
            Private Sub Client_UserGetRegistrationListResponse(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    Dim Data As New DataTable("registrationTable")
                    For Each mainNode As System.Xml.XmlNode In nodes
                        For i As Integer = 0 To mainNode.ChildNodes.Count - 1
                            Dim childNode As System.Xml.XmlNode = mainNode.ChildNodes.Item(i)
                            If childNode.Name = "colHeading" Then
                                With Data.Columns
                                    .Add(childNode.InnerXml)
                                End With
                            End If
                            If childNode.Name = "row" Then
                                Dim dRow As DataRow = Data.NewRow
                                For d As Integer = 0 To childNode.ChildNodes.Count - 1
                                    dRow.Item(d) = childNode.ChildNodes.Item(d).InnerXml
                                Next
                                Data.Rows.Add(dRow)
                            End If
                        Next
                    Next
                    Raise(Me.UserGetRegistrationListResponseEvent, Me, Data)
                Catch ex As Exception
                End Try
            End Sub

#Region "GroupAccessDeviceCustomTag"

#Region "GroupAccessDeviceCustomTagGetListRequest"
            ''' <summary>
            ''' Requests the custom tags of one device; no handler for its answer appears here.
            ''' </summary>
            Public Function GroupAccessDeviceCustomTagGetListRequest(ByVal serviceProviderId As String, ByVal groupId As String, ByVal deviceName As String) As Boolean
                Dim strCmd As String = XMLResp.OCI.GroupAccessDeviceCustomTagGetListRequest(serviceProviderId, groupId, deviceName, xmlns)
                If SendData(strCmd) = True Then
                    Return True
                Else
                    Return False
                End If
            End Function
#End Region

#Region "GroupAccessDeviceCustomTagDeleteListRequest"

            ''' <summary>
            ''' Removes the named tag from one device; completion is signalled by
            ''' GroupAccessDeviceCustomTagDeleteListResponse.
            ''' </summary>
            Public Function GroupAccessDeviceCustomTagDeleteListRequest(ByVal serviceProviderId As String, ByVal groupId As String, ByVal deviceName As String, ByVal tagName As String) As Boolean
                Dim strCmd As String = XMLResp.OCI.GroupAccessDeviceCustomTagDeleteListRequest(serviceProviderId, groupId, deviceName, tagName, xmlns)
                If SendData(strCmd) = True Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' Raises the delete event without reading the answer, so the handler itself does not
            ''' tell a success from an error.
            ''' </summary>
            Private Sub Client_GroupAccessDeviceCustomTagDeleteListResponse(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    Raise(Me.GroupAccessDeviceCustomTagDeleteListResponseEvent, Me)
                Catch ex As Exception
                End Try
            End Sub

#End Region

#Region "GroupAccessDeviceCustomTagAddRequest"
            ''' <summary>
            ''' Adds a tag with its value to one device; the Boolean result only tells whether
            ''' SendData accepted the command.
            ''' </summary>
            Public Function GroupAccessDeviceCustomTagAddRequest(ByVal serviceProviderId As String, ByVal groupId As String, ByVal deviceName As String, ByVal tagName As String, ByVal tagValue As String) As Boolean
                Dim strCmd As String = XMLResp.OCI.GroupAccessDeviceCustomTagAddRequest(serviceProviderId, groupId, deviceName, tagName, tagValue, xmlns)
                If SendData(strCmd) = True Then
                    Return True
                Else
                    Return False
                End If
            End Function
#End Region

#End Region

        End Class
#End Region
    End Class
#End Region

End Class
