' Sends user call-feature requests and turns the matching replies into events. The features
' covered are anonymous call rejection, forwarding (always, no answer, busy), do-not-disturb and
' CommPilot Express. Each public method asks XMLResp.OCI to build a request string from a user id,
' the shared xmlns value and the feature settings, then passes it to SendData and returns True or
' False from that result. Overloads without a user argument act on the client's own Username, and
' the others act on the user named by the caller. Each private Client_ handler copies the
' recognised child elements of a reply's XmlNodeList into locals, then hands them, after the
' client itself, to Raise for the matching event.
Imports System.Net.Sockets
Imports System.Xml

Partial Public Class Interop
    Partial Public Class OCI

        Partial Public Class Client

            ''' <summary>
            ''' Acts on the client's own Username. The function has no As clause, so callers receive
            ''' an Object holding the Boolean, which is True only when SendData's result compares
            ''' equal to True.
            ''' </summary>
            Public Function UserAnonymousCallRejectionModifyRequest(ByVal isActive As Boolean)
                Dim request As String = XMLResp.OCI.UserAnonymousCallRejectionModifyRequest(Username, xmlns, isActive)
                If SendData(request) = True Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' Builds the same request as the overload above, but for the user passed in _Username
            ''' instead of the client's Username field.
            ''' </summary>
            Public Function UserAnonymousCallRejectionModifyRequest(ByVal _Username As String, ByVal isActive As Boolean)
                Dim request As String = XMLResp.OCI.UserAnonymousCallRejectionModifyRequest(_Username, xmlns, isActive)
                If SendData(request) = True Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' Starts from isActive = False, so a reply with no isActive element still raises the
            ''' event and reports the feature as off.
            ''' </summary>
            Private Sub Client_UserAnonymousCallRejectionGetResponse(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    Dim l_isActive As Boolean = False

                    Dim myNode As System.Xml.XmlNode
                    ' Elements other than isActive are skipped, and if isActive appears twice the
                    ' last one wins.
                    For Each myNode In nodes
                        Select Case myNode.Name
                            Case "isActive"
                                ' InnerXml is converted to Boolean implicitly, so "true" gives
                                ' True and "false" gives False. Text that does not convert throws,
                                ' the Catch below absorbs it, and no event is raised for that
                                ' reply.
                                l_isActive = myNode.InnerXml
                        End Select
                    Next
                    ' The argument array order (client first, then isActive) is what event
                    ' handlers receive, so it must stay in step with them.
                    Raise(UserAnonymousCallRejectionGetResponseEvent, New Object() {Me, l_isActive})
                Catch ex As Exception
                End Try
            End Sub

            ''' <summary>
            ''' A modify reply carries no values worth parsing here, so only the client is passed
            ''' on. Subscribers learn that a reply arrived, not what it contained.
            ''' </summary>
            Private Sub Client_UserAnonymousCallRejectionModifyRequest(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    Raise(UserAnonymousCallRejectionModifyRequestResponseEvent, New Object() {Me})
                Catch ex As Exception
                End Try
            End Sub

            ''' <summary>
            ''' Asks for the always-forward settings of the client's own Username. The values come
            ''' back later through Client_UserCallForwardingAlwaysGetResponse, not through this
            ''' return value.
            ''' </summary>
            Public Function UserCallForwardingAlwaysGetRequest()
                Dim request As String = XMLResp.OCI.UserCallForwardingAlwaysGetRequest(Username, xmlns)
                If SendData(request) = True Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' Same request as above, built for the user given in _Username.
            ''' </summary>
            Public Function UserCallForwardingAlwaysGetRequest(ByVal _Username As String)
                Dim request As String = XMLResp.OCI.UserCallForwardingAlwaysGetRequest(_Username, xmlns)
                If SendData(request) = True Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' Sends all three always-forward settings together for the client's Username. The
            ''' builder receives them in the order isActive, forwardToPhoneNumber,
            ''' isRingSplashActive.
            ''' </summary>
            Public Function UserCallForwardingAlwaysModifyRequest(ByVal isActive As Boolean, ByVal forwardToPhoneNumber As String, ByVal isRingSplashActive As Boolean)
                Dim request As String = XMLResp.OCI.UserCallForwardingAlwaysModifyRequest(Username, xmlns, isActive, forwardToPhoneNumber, isRingSplashActive)
                If SendData(request) = True Then
                    Return True
                Else
                    Return False
                End If
            End Function
            ''' <summary>
            ''' Targets the user in userid with the same three settings as the overload above.
            ''' </summary>
            Public Function UserCallForwardingAlwaysModifyRequest(ByVal userid As String, ByVal isActive As Boolean, ByVal forwardToPhoneNumber As String, ByVal isRingSplashActive As Boolean)
                Dim request As String = XMLResp.OCI.UserCallForwardingAlwaysModifyRequest(userid, xmlns, isActive, forwardToPhoneNumber, isRingSplashActive)
                If SendData(request) = True Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' Builds and sends exactly the request the four-argument
            ''' UserCallForwardingAlwaysModifyRequest overload sends, with the same arguments in the
            ''' same order.
            ''' </summary>
            Public Function new_UserCallForwardingAlwaysModifyRequest(ByVal userid As String, ByVal isActive As Boolean, ByVal forwardToPhoneNumber As String, ByVal isRingSplashActive As Boolean)
                Dim request As String = XMLResp.OCI.UserCallForwardingAlwaysModifyRequest(userid, xmlns, isActive, forwardToPhoneNumber, isRingSplashActive)
                If SendData(request) = True Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' Defaults (False, "", False) stand for any element missing from the reply. For
            ''' example, a reply with only isActive "true" raises {client, True, "", False}.
            ''' </summary>
            Private Sub Client_UserCallForwardingAlwaysGetResponse(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    Dim l_isActive As Boolean = False
                    ' Kept as the raw InnerXml string. Any characters the XML escapes, such as &,
                    ' arrive still escaped here, because InnerXml returns markup rather than plain
                    ' text.
                    Dim l_forwardToPhoneNumber As String = ""
                    Dim l_isRingSplashActive As Boolean = False

                    Dim myNode As System.Xml.XmlNode
                    For Each myNode In nodes
                        Select Case myNode.Name
                            Case "isActive"
                                l_isActive = myNode.InnerXml
                            Case "forwardToPhoneNumber"
                                l_forwardToPhoneNumber = myNode.InnerXml
                            Case "isRingSplashActive"
                                ' Converted to Boolean the same way as isActive. A value that
                                ' fails conversion aborts the whole handler, even when the other
                                ' fields parsed.
                                l_isRingSplashActive = myNode.InnerXml
                        End Select
                    Next
                    ' Handlers expect the order client, isActive, forwardToPhoneNumber,
                    ' isRingSplashActive.
                    Raise(UserCallForwardingAlwaysGetResponseEvent, New Object() {Me, l_isActive, l_forwardToPhoneNumber, l_isRingSplashActive})
                Catch ex As Exception
                End Try
            End Sub

            ''' <summary>
            ''' Raises the always-forward modify event with the client as its only argument.
            ''' </summary>
            Private Sub Client_UserCallForwardingAlwaysModifyRequest(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    Raise(UserCallForwardingAlwaysModifyRequestResponseEvent, New Object() {Me})
                Catch ex As Exception
                End Try
            End Sub
            ''' <summary>
            ''' Acts on the client's Username. The reply is handled by
            ''' Client_UserCallForwardingNoAnswerGetResponse13mp16.
            ''' </summary>
            Public Function UserCallForwardingNoAnswerGetRequest13mp16()
                Dim request As String = XMLResp.OCI.UserCallForwardingNoAnswerGetRequest13mp16(Username, xmlns)
                If SendData(request) = True Then
                    Return True
                Else
                    Return False
                End If
            End Function

            Public Function UserCallForwardingNoAnswerGetRequest13mp16(ByVal _Username As String)
                Dim request As String = XMLResp.OCI.UserCallForwardingNoAnswerGetRequest13mp16(_Username, xmlns)
                If SendData(request) = True Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' Sends only a ring count for the user in userid. The isActive and
            ''' forwardToPhoneNumber values are not passed to the builder.
            ''' </summary>
            Public Function UserCallForwardingNoAnswerModifyRequest(ByVal userid As String, ByVal numberOfRings As Integer)
                Dim request As String = XMLResp.OCI.UserCallForwardingNoAnswerModifyRequest(userid, xmlns, numberOfRings)
                If SendData(request) = True Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' Sends only the active flag and forward-to number for userid, with no ring count.
            ''' </summary>
            Public Function UserCallForwardingNoAnswerModifyRequest(ByVal userid As String, ByVal isActive As Boolean, ByVal forwardToPhoneNumber As String)
                Dim request As String = XMLResp.OCI.UserCallForwardingNoAnswerModifyRequest(userid, xmlns, isActive, forwardToPhoneNumber)
                If SendData(request) = True Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' Sends all three no-answer settings for the client's own Username. The user is taken
            ''' from the Username field, not from an argument.
            ''' </summary>
            Public Function UserCallForwardingNoAnswerModifyRequest(ByVal isActive As Boolean, ByVal forwardToPhoneNumber As String, ByVal numberOfRings As Integer)
                Dim request As String = XMLResp.OCI.UserCallForwardingNoAnswerModifyRequest(Username, xmlns, isActive, forwardToPhoneNumber, numberOfRings)
                If SendData(request) = True Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' Builds the same full three-setting request as the overload above, but for the user
            ''' passed in userid.
            ''' </summary>
            Public Function new_UserCallForwardingNoAnswerModifyRequest(ByVal userid As String, ByVal isActive As Boolean, ByVal forwardToPhoneNumber As String, ByVal numberOfRings As Integer)
                Dim request As String = XMLResp.OCI.UserCallForwardingNoAnswerModifyRequest(userid, xmlns, isActive, forwardToPhoneNumber, numberOfRings)
                If SendData(request) = True Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' Unlike the other Get handlers, this one keeps numberOfRings as text, so only
            ''' isActive can fail conversion here.
            ''' </summary>
            Private Sub Client_UserCallForwardingNoAnswerGetResponse13mp16(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    Dim l_isActive As Boolean = False
                    Dim l_forwardToPhoneNumber As String = ""
                    ' Stays a String. For example, a reply with numberOfRings "4" passes "4" to
                    ' handlers, and a reply without that element passes "".
                    Dim l_numberOfRings As String = ""

                    Dim myNode As System.Xml.XmlNode
                    For Each myNode In nodes
                        Select Case myNode.Name
                            Case "isActive"
                                l_isActive = myNode.InnerXml
                            Case "forwardToPhoneNumber"
                                l_forwardToPhoneNumber = myNode.InnerXml
                            Case "numberOfRings"
                                l_numberOfRings = myNode.InnerXml
                        End Select
                    Next
                    ' Handlers receive client, isActive, forwardToPhoneNumber, then numberOfRings
                    ' as a String, and must convert it themselves if they need a number.
                    Raise(UserCallForwardingNoAnswerGetResponse13mp16Event, New Object() {Me, l_isActive, l_forwardToPhoneNumber, l_numberOfRings})
                Catch ex As Exception
                End Try
            End Sub

            ''' <summary>
            ''' Signals that a no-answer modify reply arrived. Nothing from the nodes is forwarded.
            ''' </summary>
            Private Sub Client_UserCallForwardingNoAnswerModifyRequest(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    Raise(UserCallForwardingNoAnswerModifyRequestResponseEvent, New Object() {Me})
                Catch ex As Exception
                End Try
            End Sub


            ''' <summary>
            ''' Requests busy-forward settings for the client's Username. The overload below does
            ''' the same for a named user.
            ''' </summary>
            Public Function UserCallForwardingBusyGetRequest()
                Dim request As String = XMLResp.OCI.UserCallForwardingBusyGetRequest(Username, xmlns)
                If SendData(request) = True Then
                    Return True
                Else
                    Return False
                End If
            End Function

            Public Function UserCallForwardingBusyGetRequest(ByVal _Username As String)
                Dim request As String = XMLResp.OCI.UserCallForwardingBusyGetRequest(_Username, xmlns)
                If SendData(request) = True Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' The busy feature has no ring-splash setting, so the request carries only the active
            ''' flag and the forward-to number.
            ''' </summary>
            Public Function UserCallForwardingBusyModifyRequest(ByVal isActive As Boolean, ByVal forwardToPhoneNumber As String)
                Dim request As String = XMLResp.OCI.UserCallForwardingBusyModifyRequest(Username, xmlns, isActive, forwardToPhoneNumber)
                If SendData(request) = True Then
                    Return True
                Else
                    Return False
                End If
            End Function

            Public Function UserCallForwardingBusyModifyRequest(ByVal userid As String, ByVal isActive As Boolean, ByVal forwardToPhoneNumber As String)
                Dim request As String = XMLResp.OCI.UserCallForwardingBusyModifyRequest(userid, xmlns, isActive, forwardToPhoneNumber)
                If SendData(request) = True Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' Same parsing pattern as the always-forward handler, limited to isActive and
            ''' forwardToPhoneNumber. A missing element leaves False or "" in place.
            ''' </summary>
            Private Sub Client_UserCallForwardingBusyGetResponse(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    Dim l_isActive As Boolean = False
                    Dim l_forwardToPhoneNumber As String = ""

                    Dim myNode As System.Xml.XmlNode
                    For Each myNode In nodes
                        Select Case myNode.Name
                            Case "isActive"
                                l_isActive = myNode.InnerXml
                            Case "forwardToPhoneNumber"
                                l_forwardToPhoneNumber = myNode.InnerXml
                        End Select
                    Next
                    ' Argument order for handlers is client, isActive, forwardToPhoneNumber.
                    Raise(UserCallForwardingBusyGetResponseEvent, New Object() {Me, l_isActive, l_forwardToPhoneNumber})
                Catch ex As Exception
                End Try
            End Sub

            ''' <summary>
            ''' Raises the busy-forward modify event with only the client as its argument.
            ''' </summary>
            Private Sub Client_UserCallForwardingBusyModifyRequest(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    Raise(UserCallForwardingBusyModifyRequestResponseEvent, New Object() {Me})
                Catch ex As Exception
                End Try
            End Sub

            ''' <summary>
            ''' Requests do-not-disturb state for the client's Username. The reply arrives through
            ''' Client_UserDoNotDisturbGetResponse.
            ''' </summary>
            Public Function UserDoNotDisturbGetRequest()
                Dim request As String = XMLResp.OCI.UserDoNotDisturbGetRequest(Username, xmlns)
                If SendData(request) = True Then
                    Return True
                Else
                    Return False
                End If
            End Function

            Public Function UserDoNotDisturbGetRequest(ByVal _Username As String)
                Dim request As String = XMLResp.OCI.UserDoNotDisturbGetRequest(_Username, xmlns)
                If SendData(request) = True Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' Sends both do-not-disturb flags for the client's Username, in the order isActive,
            ''' isRingSplashActive.
            ''' </summary>
            Public Function UserDoNotDisturbModifyRequest(ByVal isActive As Boolean, ByVal isRingSplashActive As Boolean)
                Dim request As String = XMLResp.OCI.UserDoNotDisturbModifyRequest(Username, xmlns, isActive, isRingSplashActive)
                If SendData(request) = True Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' Same request as above, addressed to the user in _username.
            ''' </summary>
            Public Function UserDoNotDisturbModifyRequest(ByVal _username As String, ByVal isActive As Boolean, ByVal isRingSplashActive As Boolean)
                Dim request As String = XMLResp.OCI.UserDoNotDisturbModifyRequest(_username, xmlns, isActive, isRingSplashActive)
                If SendData(request) = True Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' Both values default to False, so a reply carrying neither element is reported as
            ''' {client, False, False}.
            ''' </summary>
            Private Sub Client_UserDoNotDisturbGetResponse(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    Dim l_isActive As Boolean = False
                    Dim l_ringSplash As Boolean = False

                    Dim myNode As System.Xml.XmlNode
                    For Each myNode In nodes
                        Select Case myNode.Name
                            Case "isActive"
                                l_isActive = myNode.InnerXml
                            ' Matches an element named exactly ringSplash. Element names are
                            ' compared case-sensitively by Select Case on strings here, so any
                            ' other spelling is ignored and the default False stays.
                            Case "ringSplash"
                                l_ringSplash = myNode.InnerXml
                        End Select
                    Next
                    ' Handlers receive client, isActive, then the ring-splash flag.
                    Raise(UserDoNotDisturbGetResponseEvent, New Object() {Me, l_isActive, l_ringSplash})
                Catch ex As Exception
                End Try
            End Sub

            ''' <summary>
            ''' Raises the do-not-disturb modify event with only the client as its argument.
            ''' </summary>
            Private Sub Client_UserDoNotDisturbModifyRequest(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    Raise(UserDoNotDisturbModifyRequestResponseEvent, New Object() {Me})
                Catch ex As Exception
                End Try
            End Sub

            ''' <summary>
            ''' Exists only for the client's own Username. No overload here takes another user.
            ''' </summary>
            Public Function UserCommPilotExpressGetRequest()
                Dim request As String = XMLResp.OCI.UserCommPilotExpressGetRequest(Username, xmlns)
                If SendData(request) = True Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' Every argument is forwarded positionally to
            ''' XMLResp.OCI.UserCommPilotExpressModifyRequest after Username and xmlns. Adding,
            ''' removing or reordering a parameter here must be matched there, or values will land
            ''' in the wrong request fields without any compile error whenever the swapped types are
            ''' the same (most are String).
            ''' </summary>
            Public Function UserCommPilotExpressModifyRequest(ByVal profile As IncomingCallsCommPilotProfile, ByVal aio_additionalPhoneNumberToRing As String, ByVal aio_bs_action As String, ByVal aio_bs_forwardingPhoneNumber As String, ByVal aio_nas_action As String, ByVal aio_nas_forwardingPhoneNumber As String, ByVal aooo_ic_action As String, ByVal aooo_ic_forwardingPhoneNumber As String, ByVal aooo_icn_sendEmail As Boolean, ByVal aooo_icn_emailAddress As String, ByVal bs_ic_sendCallsToVoiceMailExceptExcludedNumbers As Boolean, ByVal bs_ic_excludedPhoneNumber01 As String, ByVal bs_ic_excludedPhoneNumber02 As String, ByVal bs_ic_excludedPhoneNumber03 As String, ByVal bs_ic_forwardExcludedNumbersTo As String, ByVal bs_vmn_sendEmail As Boolean, ByVal bs_vmn_emailAddress As String, ByVal una_ic_sendCallsToVoiceMailExceptExcludedNumbers As Boolean, ByVal una_ic_excludedPhoneNumber01 As String, ByVal una_ic_excludedPhoneNumber02 As String, ByVal una_ic_excludedPhoneNumber03 As String, ByVal una_ic_forwardExcludedNumbersTo As String, ByVal una_voiceMailGreeting As String)
                Dim request As String = XMLResp.OCI.UserCommPilotExpressModifyRequest(Username, xmlns, profile, aio_additionalPhoneNumberToRing, aio_bs_action, aio_bs_forwardingPhoneNumber, aio_nas_action, aio_nas_forwardingPhoneNumber, aooo_ic_action, aooo_ic_forwardingPhoneNumber, aooo_icn_sendEmail, aooo_icn_emailAddress, bs_ic_sendCallsToVoiceMailExceptExcludedNumbers, bs_ic_excludedPhoneNumber01, bs_ic_excludedPhoneNumber02, bs_ic_excludedPhoneNumber03, bs_ic_forwardExcludedNumbersTo, bs_vmn_sendEmail, bs_vmn_emailAddress, una_ic_sendCallsToVoiceMailExceptExcludedNumbers, una_ic_excludedPhoneNumber01, una_ic_excludedPhoneNumber02, una_ic_excludedPhoneNumber03, una_ic_forwardExcludedNumbersTo, una_voiceMailGreeting)
                ' Like the other senders, this reports only SendData's outcome. No reply handler
                ' for CommPilot Express appears here, so any result has to be observed elsewhere.
                If SendData(request) = True Then
                    Return True
                Else
                    Return False
                End If
            End Function

        End Class

    End Class


End Class
