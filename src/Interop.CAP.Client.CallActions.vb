Partial Public Class Interop

    Partial Public Class CAP
        Partial Public Class Client

            ''' <summary>
            ''' This is Shared: all Client instances send over one connection.
            ''' </summary>
            Private Shared tcpConn As System.Net.Sockets.TcpClient

            ''' <summary>
            ''' SessionDT holds one row per user, keyed by UserName. The login handlers read
            ''' Password from it and write EncryptPass, UserType, SessionKey and UID back.
            ''' </summary>
            Private SessionDT As DataTable
            Public Event UserLoggedIn As UserLoggedInEventHandler
            Public Event UserLoggedOut As UserLoggedOutEventHandler

            'Outbound Commands

            ''' <summary>Redial the last dialed number.</summary>
            Public Function Redial() As Object
                Dim params As New ArrayList
                Dim Stream As String
                ' Redial acts on the user's last dialed number, so it sends no parameter and
                ' an empty value.
                Stream = XMLResp.CAP.CallAction(Username, ActionType.Redial, ActionParamName.None, "", False, params)
                If SendData(Stream) = True Then
                    ' True only means SendData accepted the request. The server's reply is not
                    ' checked, and the Boolean comes back boxed in an Object. Every command
                    ' method below returns this way.
                    Return True
                End If
                Return False
            End Function

            ''' <summary>Put a client's call on hold.</summary>
            ''' <param name="CallID">The associated call's ID of the call to be put on hold.</param>
            Public Function Hold(ByVal CallID As String) As Object
                Dim params As New ArrayList
                Dim Stream As String
                Stream = XMLResp.CAP.CallAction(Username, ActionType.Hold, ActionParamName.CallID, CallID, False, params)
                If SendData(Stream) = True Then
                    Return True
                End If
                Return False
            End Function

            ''' <summary>Release a client's current call.</summary>
            ''' <param name="CallID">The associated call's ID of the call to be released.</param>
            Public Function Release(ByVal CallID As String) As Object
                Dim params As New ArrayList
                Dim Stream As String
                Stream = XMLResp.CAP.CallAction(Username, ActionType.Release, ActionParamName.CallID, CallID, False, params)
                If SendData(Stream) = True Then
                    Return True
                End If
                Return False
            End Function

            ''' <summary>Answer a client's current call.</summary>
            ''' <param name="CallID">The associated call's ID of the call to be answered.</param>
            Public Function Answer(ByVal CallID As String) As Object
                Dim params As New ArrayList
                Dim Stream As String
                Stream = XMLResp.CAP.CallAction(Username, ActionType.Answer, ActionParamName.CallID, CallID, False, params)
                If SendData(Stream) = True Then
                    Return True
                End If
                Return False
            End Function

            ''' <summary>Blindly transfer a client's call.</summary>
            ''' <param name="CallID">The associated call's ID of the call to be transferred.</param>
            ''' <param name="Number">The number the call is to be transferred to.</param>
            Public Function BlindTransfer(ByVal CallID As String, ByVal Number As String) As Object
                Dim params As New ArrayList
                Dim Stream As String
                ' The call ID goes both into the action's CallID value and first into params,
                ' with the target number after it.
                params.Add(CallID)
                params.Add(Number)
                Stream = XMLResp.CAP.CallAction(Username, ActionType.Xfer, ActionParamName.CallID, CallID, False, params)
                If SendData(Stream) = True Then
                    Return True
                End If
                Return False
            End Function

            Public Function BlindTransferCC(ByVal CallID As String, ByVal Number As String) As Object
                Dim params As New ArrayList
                Dim Stream As String
                params.Add(CallID)
                params.Add(Number)
                Stream = XMLResp.CAP.CallAction(Username, ActionType.XferCC, ActionParamName.CallID, CallID, False, params)
                If SendData(Stream) = True Then
                    Return True
                End If
                Return False
            End Function

            ''' <summary>Transfer a prior consulted call.</summary>
            ''' <param name="CallID1">The call ID of the active or waiting party's call.</param>
            ''' <param name="CallID2">The call ID of the on hold third party's call.</param>
            Public Function ConsultedTransfer(ByVal CallID1 As String, ByVal CallID2 As String) As Object
                Dim params As New ArrayList
                Dim Stream As String
                params.Add(CallID1)
                params.Add(CallID2)
                ' The named value is empty. Both call IDs travel in params, CallID1 first and
                ' then CallID2, in the order the parameter docs describe.
                Stream = XMLResp.CAP.CallAction(Username, ActionType.XferConsult, ActionParamName.CallID, "", False, params)
                If SendData(Stream) = True Then
                    Return True
                End If
                Return False
            End Function

            ''' <summary>Transfers the caller to a voice mail box.</summary>
            ''' <param name="CallID">The Call ID of the call to be transferred to voicemail.</param>
            ''' <param name="Extension">The extension or number of the mailbox.</param>
            Public Function TransferVM(ByVal CallID As String, ByVal Extension As String) As Object
                Dim params As New ArrayList
                Dim Stream As String
                params.Add(CallID)
                params.Add(Extension)
                ' As with the consulted transfer, the call ID and mailbox go only in params,
                ' in that order.
                Stream = XMLResp.CAP.CallAction(Username, ActionType.XferVM, ActionParamName.CallID, "", False, params)
                If SendData(Stream) = True Then
                    Return True
                End If
                Return False
            End Function

            ''' <summary>Conference party calls together.</summary>
            ''' <param name="CallID1">The call ID of the active call between the client and a third party.</param>
            ''' <param name="CallID2">The call ID of the held call between the client and a third party.</param>
            Public Function ConfStart(ByVal CallID1 As String, ByVal CallID2 As String) As Object
                Dim params As New ArrayList
                Dim Stream As String
                params.Add(CallID1)
                params.Add(CallID2)
                ' params holds the active call first and the held call second, in the same
                ' shape that ConferenceStart builds from ActiveCalls.
                Stream = XMLResp.CAP.CallAction(Username, ActionType.ConfStart, ActionParamName.CallID, "", False, params)
                If SendData(Stream) = True Then
                    Return True
                End If
                Return False
            End Function

            ''' <summary>Start a conference for the client.</summary>
            Public Function ConferenceStart() As Object
                Dim params As New ArrayList
                Dim i As Integer
                Dim Calls() As DataRow
                Calls = ActiveCalls.Select
                Dim Stream As String = ""
                ' A conference needs two calls, so with no calls or a single call the method
                ' returns False without sending anything.
                If Calls.Length = 0 Or Calls.Length = 1 Then Return False
                If Calls.Length = 2 Then
                    For i = 0 To Calls.Length - 1
                        ' CallIDs are added in the row order of ActiveCalls.
                        params.Add(Calls(i).Item("CallID"))
                    Next
                    Stream = XMLResp.CAP.CallAction(Username, ActionType.ConfStart, ActionParamName.CallID, "", False, params)
                End If
                ' With more than two calls no request is built, and nothing is sent.
                If Stream <> "" AndAlso SendData(Stream) = True Then
                    Return True
                End If
                Return False
            End Function

            ''' <summary>Put the conference on hold.</summary>
            Public Function ConfHold() As Object
                Dim params As New ArrayList
                Dim Stream As String
                ' No call ID is sent; the request names only the user. ConfAnswer and
                ' ConfRelease follow the same pattern.
                Stream = XMLResp.CAP.CallAction(Username, ActionType.ConfHold, ActionParamName.CallID, "", False, params)
                If SendData(Stream) = True Then
                    Return True
                End If
                Return False
            End Function

            ''' <summary>Answer a conference provided that the conference is in the on hold state.</summary>
            Public Function ConfAnswer() As Object
                Dim params As New ArrayList
                Dim Stream As String
                Stream = XMLResp.CAP.CallAction(Username, ActionType.ConfAnswer, ActionParamName.CallID, "", False, params)
                If SendData(Stream) = True Then
                    Return True
                End If
                Return False
            End Function

            ''' <summary>Release the conference call.</summary>
            Public Function ConfRelease() As Object
                Dim params As New ArrayList
                Dim Stream As String
                Stream = XMLResp.CAP.CallAction(Username, ActionType.ConfRelease, ActionParamName.CallID, "", False, params)
                If SendData(Stream) = True Then
                    Return True
                End If
                Return False
            End Function

            ''' <summary>Add a party to the conference.</summary>
            ''' <param name="CallID">The call ID of the wanted call.</param>
            Public Function ConfAdd(ByVal CallID As String) As Object
                Dim params As New ArrayList
                Dim Stream As String
                Stream = XMLResp.CAP.CallAction(Username, ActionType.ConfAdd, ActionParamName.CallID, CallID, False, params)
                If SendData(Stream) = True Then
                    Return True
                End If
                Return False
            End Function

            ''' <summary>Parks a call in a group call park.</summary>
            ''' <param name="CallID">The call ID of the call to be parked.</param>
            ''' <param name="ParkNumber">The number of the park the caller will be placed on.</param>
            Public Function CallPark(ByVal CallID As String, ByVal ParkNumber As String) As Object
                Dim params As New ArrayList
                Dim Stream As String
                params.Add(CallID)
                params.Add(ParkNumber)
                ' Both the call ID and the park number go in params, with the call ID first.
                Stream = XMLResp.CAP.CallAction(Username, ActionType.CallPark, ActionParamName.CallID, "", False, params)
                If SendData(Stream) = True Then
                    Return True
                End If
                Return False
            End Function

            Public Function GroupCallPark(ByVal CallID As String) As Object
                Dim params As New ArrayList
                Dim Stream As String
                Stream = XMLResp.CAP.CallAction(Username, ActionType.GroupCallPark, ActionParamName.CallID, CallID, False, params)
                If SendData(Stream) = True Then
                    Return True
                End If
                Return False
            End Function

            ''' <summary>Retrieves a call parked in a call park.</summary>
            ''' <param name="ParkNumber">The number of the park of the stranded caller.</param>
            Public Function CallParkRetrieve(ByVal ParkNumber As String) As Object
                Dim params As New ArrayList
                Dim Stream As String
                Stream = XMLResp.CAP.CallAction(Username, ActionType.CallParkRetrieve, ActionParamName.CallID, ParkNumber, False, params)
                If SendData(Stream) = True Then
                    Return True
                End If
                Return False
            End Function

            ''' <summary>Make an outbound call as the call center.</summary>
            ''' <param name="Number">The number to be called.</param>
            ''' <param name="DNISNumber">The DNIS number to be presented as the caller.</param>
            Public Function MakeCallAsCC(ByVal Number As String, ByVal DNISNumber As String) As Object
                Dim params As New ArrayList
                Dim Stream As String
                params.Add(Number)
                params.Add(DNISNumber)
                ' The number to dial comes first in params and the DNIS to present comes
                ' second.
                Stream = XMLResp.CAP.CallAction(Username, ActionType.MakeCallAsCC, ActionParamName.CallID, "", False, params)
                If SendData(Stream) = True Then
                    Return True
                End If
                Return False
            End Function

            ''' <summary>Make an outbound cal as the client's extension.</summary>
            ''' <param name="Number">The number to be called.</param>
            Public Function MakePersonalCall(ByVal Number As String) As Object
                Dim params As New ArrayList
                Dim Stream As String
                Stream = XMLResp.CAP.CallAction(Username, ActionType.MakePersonalCall, ActionParamName.Number, Number, False, params)
                If SendData(Stream) = True Then
                    Return True
                End If
                Return False
            End Function

            ''' <summary>Make an outbound cal to escalate a matter within the call center.</summary>
            ''' <param name="Number">The number to be called.</param>
            Public Function MakeAgentEscalationCall(ByVal Number As String) As Object
                Dim params As New ArrayList
                Dim Stream As String
                Stream = XMLResp.CAP.CallAction(Username, ActionType.MakeAgentEscalationCall, ActionParamName.Number, Number, False, params)
                If SendData(Stream) = True Then
                    Return True
                End If
                Return False
            End Function

            ''' <summary>Make an outbound cal in case of an emergency.</summary>
            ''' <param name="Number">The number to be called.</param>
            ''' <param name="CallID">The call ID of the emergency call that may need a warm transfer.</param>
            Public Function MakeAgentEmergencyCall(ByVal Number As String, ByVal CallID As String) As Object
                Dim params As New ArrayList
                Dim Stream As String
                ' Number is sent both as the named Number value and first in params, followed
                ' by the call ID.
                params.Add(Number)
                params.Add(CallID)
                Stream = XMLResp.CAP.CallAction(Username, ActionType.MakeAgentEmergencyCall, ActionParamName.Number, Number, False, params)
                If SendData(Stream) = True Then
                    Return True
                End If
                Return False
            End Function

            ''' <summary>Silent monitor another extension.</summary>
            ''' <param name="Number">The number to be cmonitored.</param>
            Public Function SilentMonitorCall(ByVal Number As String) As Object
                Dim params As New ArrayList
                Dim Stream As String
                Stream = XMLResp.CAP.CallAction(Username, ActionType.SilentMonitorCall, ActionParamName.Number, Number, False, params)
                If SendData(Stream) = True Then
                    Return True
                End If
                Return False
            End Function

            ''' <summary>Interject in a silently monitored call.</summary>
            Public Function SilentMonitorBargeIn() As Object
                'Makes a call to the system to unmute the conference and allow speech
                'between the barging party and his or her expert.
                Dim params As New ArrayList
                Dim Stream As String
                Stream = XMLResp.CAP.CallAction(Username, ActionType.ConferenceUnMute, ActionParamName.CallID, "", False, params)
                If SendData(Stream) = True Then
                    Return True
                End If
                Return False
            End Function

            ''' <summary>Tag the call with a general disposition code.</summary>
            ''' <param name="CallID">The call ID of the associated call.</param>
            ''' <param name="DispositionCode">A single character which is a flag to describe the caller.</param>
            ''' <param name="ResponseRequested">A Boolean which indicates whether or not the Call ID should be returned to the calling parties ActiveX control.</param>
            Public Function TagCallWithDispositionCode(ByVal CallID As String, ByVal DispositionCode As String, ByVal ResponseRequested As Boolean) As Object
                Dim params As New ArrayList
                Dim Stream As String
                params.Add(CallID)
                params.Add(DispositionCode)
                ' ResponseRequested is passed through to the request unchanged. The call ID
                ' and the disposition code go in params, in that order.
                Stream = XMLResp.CAP.CallAction(Username, ActionType.TagCallWithDispositionCode, ActionParamName.CallID, "", ResponseRequested, params)
                If SendData(Stream) = True Then
                    Return True
                End If
                Return False
            End Function

            ''' <summary>Customer originated call trace.</summary>
            ''' <param name="CallID">The call ID of the active call within which a trace is to be entiated.</param>
            ''' <param name="ResponseRequested">A Boolean which indicates whether or not the Call ID should be returned to the calling parties ActiveX control.</param>
            Public Function CustOriginatedTraceCall(ByVal CallID As String, ByVal ResponseRequested As Boolean) As Object
                Dim params As New ArrayList
                Dim Stream As String
                params.Add(CallID)
                Stream = XMLResp.CAP.CallAction(Username, ActionType.CustOriginatedTraceCall, ActionParamName.Number, CallID, ResponseRequested, params)
                If SendData(Stream) = True Then
                    Return True
                End If
                Return False
            End Function

            ''' <summary>Activate a message waiting indicator on the clients extension.</summary>
            ''' <param name="MsgWaitingState">A boolean with a value of true to set on and false to set off.</param>
            ''' <returns>
            ''' <para>False if something went wrong.</para>
            ''' <para>True if everything went ok.</para>
            ''' </returns>
            ''' <remarks>Voicemail waiting indicators will be set automatically by the system using this command.</remarks>
            Public Function MsgWaitingIndicator(ByVal MsgWaitingState As Boolean, ByVal ClearMsgWaiting As Boolean) As Object
                Dim Stream As String = ""
                If MsgWaitingState = True Then
                    ' The Boolean state is sent as the literal "on" or "off". ClearMsgWaiting
                    ' is passed through unchanged in both branches.
                    Stream = XMLResp.CAP.externalNotify(Username, "on", ClearMsgWaiting)
                Else
                    Stream = XMLResp.CAP.externalNotify(Username, "off", ClearMsgWaiting)
                End If
                If SendData(Stream) = True Then
                    Return True
                End If
                Return False
            End Function

            ''' <summary>Log the user out of the system.</summary>
            ''' <return>
            ''' <para>True if the user is successully logged out of the system.</para>
            ''' <para>False if the user is still logged in and receiving data from the server.</para>
            ''' </return>
            Public Function Logout() As Object
                Dim Stream As String
                ' The unregister request must be sent before the socket is closed.
                Stream = XMLResp.CAP.unRegister(Username)
                If SendData(Stream) = True Then
                    ' tcpConn and isConnected are Shared, so a logout closes the connection
                    ' and clears the flag for every Client instance. Both are reset before the
                    ' event fires, so handlers already see the disconnected state.
                    SessionTimer.Stop()
                    tcpConn.Close()
                    isConnected = False
                    Raise(UserLoggedOutEvent, Me, Username, UID, Interop.CAP.LogoutReason.Requested)
                    Return True
                End If
                ' If sending the unregister request fails, the connection stays open and no
                ' logout event is raised.
                Return False
            End Function

            Public Sub VersionInfoRequest()
                Dim Stream As String = XMLResp.CAP.infoRequest
                SendData(Stream)
            End Sub

            ''' <summary>
            ''' Returns a value from minValue up to but not including maxValue, drawn from the
            ''' cryptographic generator. maxValue must be greater than minValue: equal bounds
            ''' make range zero and the division below fails, and a lower maxValue makes the
            ''' difference negative, which CUInt rejects.
            ''' </summary>
            Private Shared Function NextRandomInRange(ByVal minValue As Integer, ByVal maxValue As Integer) As Integer
                Dim range As UInteger = CUInt(maxValue - minValue)
                ' limit is the largest multiple of range that fits in a UInteger. Rejecting
                ' values at or above it keeps the final Mod from favouring low results. For
                ' 7000 and 8000, range is 1000 and limit is 4294967 * 1000 = 4294967000, so
                ' only the top 296 of the 2^32 possible values are drawn again.
                Dim limit As UInteger = (UInteger.MaxValue \ range) * range
                ' An upper bound of 3 gives four bytes, exactly enough for one UInt32.
                Dim buffer(3) As Byte
                Dim value As UInteger
                Using rng As New System.Security.Cryptography.RNGCryptoServiceProvider()
                    Do
                        rng.GetBytes(buffer)
                        value = BitConverter.ToUInt32(buffer, 0)
                    Loop While value >= limit
                End Using
                ' The remainder is below range, so the result never reaches maxValue. The call
                ' with 7000 and 8000 yields 7000 to 7999.
                Return minValue + CInt(value Mod range)
            End Function

            'Inbound Calls
            Private Sub Client_responseAuthentication(ByVal xml As System.Xml.XmlDocument)
                Try
                    Dim x As Integer = 0
                    Dim errExist As Boolean = False
                    ' These paths start at the document root. If nothing matches, SelectNodes
                    ' returns an empty list and the loops simply do not run.
                    Dim Nodes As System.Xml.XmlNodeList = xml.SelectNodes("/BroadsoftDocument/command/commandData")
                    Dim vNodes As System.Xml.XmlNodeList = xml.SelectNodes("/BroadsoftDocument/command/commandData/user")
                    Dim eNodes As System.Xml.XmlNodeList
                    Dim Key As Integer
                    Dim sessionNonce As String = ""
                    ' This local Username hides the field of the same name. The name used here
                    ' and in the events comes from the server's XML, not from the client's own
                    ' state.
                    Dim Username As String = ""
                    Dim strUserType As String = ""
                    For Each Node As System.Xml.XmlNode In Nodes
                        For x = 0 To Node.ChildNodes.Count - 1
                            ' If there is more than one nonce element, the last one read wins.
                            ' The same applies to the id and userType values below.
                            If Node.ChildNodes.Item(x).Name = "nonce" Then sessionNonce = Node.ChildNodes.Item(x).InnerXml
                        Next
                    Next
                    For Each uNode As System.Xml.XmlNode In vNodes
                        For x = 0 To uNode.Attributes.Count - 1
                            If uNode.Attributes.Item(x).Name = "userType" Then strUserType = uNode.Attributes.Item(x).Value
                        Next
                        For x = 0 To uNode.ChildNodes.Count - 1
                            If uNode.ChildNodes.Item(x).Name = "id" Then Username = uNode.ChildNodes.Item(x).InnerXml
                        Next
                    Next
                    ' User nodes are read before failures so that the AppError event can
                    ' report the user name. Every failureCause raises its own event.
                    eNodes = xml.SelectNodes("/BroadsoftDocument/command/commandData/user/failure")
                    For Each Node As System.Xml.XmlNode In eNodes
                        For x = 0 To Node.Attributes.Count - 1
                            If Node.Attributes.Item(x).Name = "failureCause" Then
                                errExist = True
                                Raise(AppErrorEvent, Me, Username, Node.Attributes.Item(x).Value)
                            End If
                        Next
                    Next
                    ' Registration goes ahead only if the response has no failureCause and
                    ' both the user id and the userType attribute were found. An empty or
                    ' unmatched document leaves both strings empty, so nothing is sent.
                    If errExist = False AndAlso (Username <> "" And strUserType <> "") Then
                        Dim Password As String
                        ' The key is stored on the session row before the register request is
                        ' sent. The register response handler reads SessionKey back from that
                        ' row to build the acknowledgement, so this order must hold.
                        Key = NextRandomInRange(7000, 8000)
                        ' Single quotes are doubled so that a quote in the name cannot end the
                        ' DataTable.Select string literal early. A row for this user must
                        ' already exist in SessionDT, because index 0 is read without a check.
                        Dim oneSessionRow As DataRow() = SessionDT.Select("UserName = '" & Username.Replace("'", "''") & "'")
                        Password = oneSessionRow(0).Item("Password")
                        ' The stored password is combined with the nonce from this same
                        ' response, so the value is only good for the current login attempt.
                        oneSessionRow(0).Item("EncryptPass") = Encryption.encryptpassword(sessionNonce, Password)
                        oneSessionRow(0).Item("UserType") = strUserType
                        oneSessionRow(0).Item("SessionKey") = Key
                        ' This is the second step of login. The first response supplied the
                        ' nonce, this request answers it, and Client_registerResponse finishes
                        ' the exchange.
                        SendData(XMLResp.CAP.RegisterRequest(Username, Encryption.encryptpassword(sessionNonce, Password), CStr(Key)))
                    End If
                Catch varE As ConstraintException
                    Raise(AppErrorEvent, Me, Username, varE.ToString)
                Catch ex As Exception
                    Raise(AppErrorEvent, Me, Username, ex.ToString)
                End Try

            End Sub

            Private Sub Client_registerResponse(ByVal xml As System.Xml.XmlDocument)
                Try
                    Dim x As Integer = 0
                    Dim errExist As Boolean = False
                    Dim vNodes As System.Xml.XmlNodeList = xml.SelectNodes("/BroadsoftDocument/command/commandData/user")
                    Dim eNodes As System.Xml.XmlNodeList
                    Dim Username As String = ""
                    Dim UserUID As String = ""
                    For Each Node As System.Xml.XmlNode In vNodes
                        For x = 0 To Node.ChildNodes.Count - 1
                            If Node.ChildNodes.Item(x).Name = "id" Then Username = Node.ChildNodes.Item(x).InnerXml
                        Next
                        For x = 0 To Node.Attributes.Count - 1
                            If Node.Attributes.Item(x).Name = "userUid" Then UserUID = Node.Attributes.Item(x).InnerXml
                        Next
                    Next
                    eNodes = xml.SelectNodes("/BroadsoftDocument/command/commandData/user/failure")
                    For Each Node As System.Xml.XmlNode In eNodes
                        For x = 0 To Node.Attributes.Count - 1
                            If Node.Attributes.Item(x).Name = "failureCause" Then
                                errExist = True
                                Raise(AppErrorEvent, Me, Username, Node.Attributes.Item(x).Value)
                            End If
                        Next
                    Next
                    ' Login completes only when there is no failure and both the id and the
                    ' userUid attribute are present. Otherwise no acknowledgement is sent and
                    ' UserLoggedIn is not raised.
                    If errExist = False AndAlso (Username <> "" And UserUID <> "") Then
                        Dim oneSessionRow As DataRow() = SessionDT.Select("UserName = '" & Username.Replace("'", "''") & "'")
                        oneSessionRow(0).Item("UID") = UserUID
                        ' The field UID is set here and later included in the UserLoggedOut
                        ' event that Logout raises.
                        UID = UserUID
                        ' The acknowledgement repeats the SessionKey that
                        ' Client_responseAuthentication stored for this user. A row must
                        ' therefore exist, and it must have gone through that handler first.
                        SendData(XMLResp.CAP.RegisterAcknowledgement(Username, UserUID, CStr(oneSessionRow(0).Item("SessionKey"))))
                        ' The logged-in event is raised only after the acknowledgement has
                        ' been handed to SendData.
                        Raise(UserLoggedInEvent, Me, Username, UserUID)
                    End If
                Catch varE As ConstraintException
                End Try
            End Sub

        End Class
    End Class
End Class
