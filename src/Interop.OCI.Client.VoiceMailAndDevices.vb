' Builds and sends user-level OCI requests for BroadWorks Anywhere numbers, call waiting, remote
' office and voice management, plus group access device requests, and turns the matching replies
' into events. Each request method gets the request XML from XMLResp.OCI, passing either the
' Username member or a caller-given user together with xmlns. It hands that text to SendData and
' returns True or False to match SendData's result. Replies come into the private Client_ handlers
' as an XmlNodeList; each handler reads the child elements by name, converts flags with CBool or
' builds a DataTable, and raises one event through Me.Raise. Every handler wraps its work in a Try
' with an empty Catch, so a value that fails to parse stops that reply's event without any error
' reaching the caller.
Option Strict Off
Option Explicit On

Imports System.Xml

Partial Public Class Interop
	Partial Public Class OCI
		Partial Public Class Client

            ''' <summary>
            ''' Gathers the six fields of one BroadWorks Anywhere phone number from the reply's
            ''' child elements and raises them in a single event. Elements may arrive in any order,
            ''' and each name sets only its own local; if a name appears twice, the last one wins.
            ''' An absent element keeps its default of an empty string or False, so a listener
            ''' cannot tell a missing flag from a false one. SessionID is not read here.
            ''' </summary>
            Private Sub Client_UserBroadWorksAnywhereGetPhoneNumberResponse(ByVal SessionID As String, ByVal nodes As XmlNodeList)

                Try
                    Dim description As String = ""
                    Dim outboundAlternateNumber As String = ""
                    Dim isActive As Boolean = False
                    Dim broadworksCallControl As Boolean = False
                    Dim useDiversionInhibitor As Boolean = False
                    Dim answerConfirmationRequired As Boolean = False
                    For Each node As XmlNode In nodes
                        Select Case node.Name
                            Case "description"
                                ' InnerText returns decoded text, so a description containing an
                                ' ampersand arrives as "&".
                                description = node.InnerText
                            Case "outboundAlternateNumber"
                                ' InnerXml returns raw markup, unlike the InnerText used for the
                                ' description, so an escaped character stays escaped: "&amp;"
                                ' reaches the event as five characters.
                                outboundAlternateNumber = node.InnerXml
                            Case "isActive"
                                ' CBool accepts "true" and "false" in any case, and also numeric
                                ' text such as "1". Any other text, including an empty element,
                                ' throws InvalidCastException, which falls into the empty Catch,
                                ' so no event is raised for this reply.
                                isActive = CBool(node.InnerXml)
                            Case "broadworksCallControl"
                                broadworksCallControl = CBool(node.InnerXml)
                            Case "useDiversionInhibitor"
                                useDiversionInhibitor = CBool(node.InnerXml)
                            Case "answerConfirmationRequired"
                                answerConfirmationRequired = CBool(node.InnerXml)
                        End Select
                    Next
                    ' Values are passed by position, so their order must match what listeners of
                    ' this event expect. Swapping two of the Boolean arguments would not be caught
                    ' at compile time.
                    Me.Raise(UserBroadWorksAnywhereGetPhoneNumberResponseEvent, Me, description, outboundAlternateNumber, isActive, broadworksCallControl, useDiversionInhibitor, answerConfirmationRequired)
                Catch ex As Exception

                End Try
            End Sub

            ''' <summary>
            ''' Acknowledges an add. The reply body is not read, and the event carries only the
            ''' client itself.
            ''' </summary>
            Function Client_UserBroadWorksAnywhereAddPhoneNumberResponse(ByVal SessionID As String, ByVal nodes As XmlNodeList)
                Try
                    Me.Raise(UserBroadWorksAnywhereAddPhoneNumberResponseEvent, Me)
                Catch ex As Exception

                End Try
            End Function
            ''' <summary>
            ''' This method, like every request method below it, returns SendData's outcome
            ''' unchanged. With no As clause and Option Strict Off, the declared return type is
            ''' Object, so callers receive a boxed Boolean. This overload targets the Username
            ''' member's account.
            ''' </summary>
            Function UserBroadWorksAnywhereDeletePhoneNumberRequest(ByVal phoneNumber As String)
                Dim request As String = XMLResp.OCI.UserBroadWorksAnywhereDeletePhoneNumberRequest(Username, xmlns, phoneNumber)
                If SendData(request) Then
                    Return True
                Else
                    Return False
                End If
            End Function
            ''' <summary>
            ''' Arguments go to XMLResp.OCI in the same order, after Username and xmlns. Here
            ''' isActive comes before outboundAlternateNumber, which is the reverse of the order the
            ''' get response event uses, so a caller copying values from one to the other must
            ''' reorder them.
            ''' </summary>
            Function UserBroadWorksAnywhereAddPhoneNumberRequest(ByVal phoneNumber As String, ByVal description As String, ByVal isActive As Boolean, ByVal outboundAlternateNumber As String, ByVal broadworksCallControl As Boolean, ByVal useDiversionInhibitor As Boolean, ByVal answerConfirmationRequired As Boolean)
                Dim request As String = XMLResp.OCI.UserBroadWorksAnywhereAddPhoneNumberRequest(Username, xmlns, phoneNumber, description, isActive, outboundAlternateNumber, broadworksCallControl, useDiversionInhibitor, answerConfirmationRequired)
                If SendData(request) Then
                    Return True
                Else
                    Return False
                End If
            End Function
            ''' <summary>
            ''' Identical to the previous overload except that _Username replaces the Username
            ''' member, so the request can address another user's account.
            ''' </summary>
            Function UserBroadWorksAnywhereAddPhoneNumberRequest(ByVal _Username As String, ByVal phoneNumber As String, ByVal description As String, ByVal isActive As Boolean, ByVal outboundAlternateNumber As String, ByVal broadworksCallControl As Boolean, ByVal useDiversionInhibitor As Boolean, ByVal answerConfirmationRequired As Boolean)
                Dim request As String = XMLResp.OCI.UserBroadWorksAnywhereAddPhoneNumberRequest(_Username, xmlns, phoneNumber, description, isActive, outboundAlternateNumber, broadworksCallControl, useDiversionInhibitor, answerConfirmationRequired)
                If SendData(request) Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' Asks for the call waiting state of the Username member's account. The parameterless
            ''' signature is what separates this overload from the _Username one below.
            ''' </summary>
            Function UserCallWaitingGetRequest17sp4()
                Dim request As String = XMLResp.OCI.UserCallWaitingGetRequest17sp4(Username, xmlns)
                If SendData(request) Then
                    Return True
                Else
                    Return False
                End If
            End Function
            Function UserCallWaitingGetRequest17sp4(ByVal _Username As String)
                Dim request As String = XMLResp.OCI.UserCallWaitingGetRequest17sp4(_Username, xmlns)
                If SendData(request) Then
                    Return True
                Else
                    Return False
                End If
            End Function
            ''' <summary>
            ''' Only the isActive flag is sent, so this call turns call waiting on or off and
            ''' carries no other settings.
            ''' </summary>
            Function UserCallWaitingModifyRequest(ByVal isActive As Boolean)
                Dim request As String = XMLResp.OCI.UserCallWaitingModifyRequest(Username, xmlns, isActive)
                If SendData(request) Then
                    Return True
                Else
                    Return False
                End If
            End Function
            Function UserCallWaitingModifyRequest(ByVal _Username As String, ByVal isActive As Boolean)
                Dim request As String = XMLResp.OCI.UserCallWaitingModifyRequest(_Username, xmlns, isActive)
                If SendData(request) Then
                    Return True
                Else
                    Return False
                End If
            End Function
            ''' <summary>
            ''' Reads only the isActive element and ignores every other child. A reply without that
            ''' element reports False.
            ''' </summary>
            Private Sub Client_UserCallWaitingGetResponse17sp4(ByVal SessionID As String, ByVal nodes As XmlNodeList)

                Try
                    Dim isActive As Boolean = False
                    For Each node As XmlNode In nodes
                        Select Case node.Name
                            Case "isActive"
                                isActive = CBool(node.InnerXml)
                        End Select
                    Next
                    Me.Raise(UserCallWaitingGetResponse17sp4Event, Me, isActive)
                Catch ex As Exception

                End Try
            End Sub
            ''' <summary>
            ''' Handles the acknowledgement of a call waiting change. It reads nothing from nodes
            ''' and raises the response event with only the client.
            ''' </summary>
            Private Sub Client_UserCallWaitingModifyRequest(ByVal SessionID As String, ByVal nodes As XmlNodeList)
                Try
                    Me.Raise(UserCallWaitingModifyRequestResponseEvent, Me)
                Catch ex As Exception

                End Try
            End Sub

            ''' <summary>
            ''' Requests the remote office settings of the Username member's account.
            ''' </summary>
            Function UserRemoteOfficeGetRequest()
                Dim request As String = XMLResp.OCI.UserRemoteOfficeGetRequest(Username, xmlns)
                If SendData(request) Then
                    Return True
                Else
                    Return False
                End If
            End Function
            ''' <summary>
            ''' The builder receives both the flag and the number on every call, even when the
            ''' caller only means to change one of them.
            ''' </summary>
            Function UserRemoteOfficeModifyRequest(ByVal isActive As Boolean, ByVal PhoneNumber As String)
                Dim request As String = XMLResp.OCI.UserRemoteOfficeModifyRequest(Username, xmlns, isActive, PhoneNumber)
                If SendData(request) Then
                    Return True
                Else
                    Return False
                End If
            End Function
            Function UserRemoteOfficeModifyRequest(ByVal _Username As String, ByVal isActive As Boolean, ByVal PhoneNumber As String)
                Dim request As String = XMLResp.OCI.UserRemoteOfficeModifyRequest(_Username, xmlns, isActive, PhoneNumber)
                If SendData(request) Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' Reports the remote office state and number. The number is read with InnerXml, so
            ''' escaped characters stay escaped, and if the element is missing the event carries an
            ''' empty string.
            ''' </summary>
            Private Sub Client_UserRemoteOfficeGetResponse(ByVal SessionID As String, ByVal nodes As XmlNodeList)

                Try
                    Dim isActive As Boolean = False
                    Dim remoteOfficePhoneNumber As String = ""

                    For Each node As XmlNode In nodes
                        Select Case node.Name
                            Case "isActive"
                                isActive = CBool(node.InnerXml)
                            Case "remoteOfficePhoneNumber"
                                remoteOfficePhoneNumber = node.InnerXml
                        End Select
                    Next
                    Me.Raise(UserRemoteOfficeGetResponseEvent, Me, isActive, remoteOfficePhoneNumber)
                Catch ex As Exception

                End Try
            End Sub

            ''' <summary>
            ''' Requests the voice management settings for the Username member. The reply's fourteen
            ''' fields are unpacked by the handler further down.
            ''' </summary>
            Function UserVoiceMessagingUserGetVoiceManagementRequest17()
                Dim request As String = XMLResp.OCI.UserVoiceMessagingUserGetVoiceManagementRequest17(Username, xmlns)
                If SendData(request) Then
                    Return True
                Else
                    Return False
                End If
            End Function
            Function UserVoiceMessagingUserGetVoiceManagementRequest17(ByVal _Username As String)
                Dim request As String = XMLResp.OCI.UserVoiceMessagingUserGetVoiceManagementRequest17(_Username, xmlns)
                If SendData(request) Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' The first argument, userID, takes the place of the Username member, and only
            ''' transfer and redirect settings are sent, with none of the processing or e-mail
            ''' fields. Overload resolution tells it apart from the other two by argument count:
            ''' seven here, against fourteen and fifteen.
            ''' </summary>
            Function UserVoiceMessagingUserModifyVoiceManagementRequest(ByVal userID As String, ByVal isActive As Boolean, ByVal transferOnZeroToPhoneNumber As Boolean, ByVal transferPhoneNumber As String, ByVal alwaysRedirectToVoiceMail As Boolean, ByVal busyRedirectToVoiceMail As Boolean, ByVal noAnswerRedirectToVoiceMail As Boolean)
                Dim request As String = XMLResp.OCI.UserVoiceMessagingUserModifyVoiceManagementRequest(userID, xmlns, isActive, transferOnZeroToPhoneNumber, transferPhoneNumber, alwaysRedirectToVoiceMail, busyRedirectToVoiceMail, noAnswerRedirectToVoiceMail)
                If SendData(request) Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' The parameter list matches the fourteen values raised by the get response handler,
            ''' in the same order, so values read there can be passed back here position for
            ''' position.
            ''' </summary>
            Function UserVoiceMessagingUserModifyVoiceManagementRequest(ByVal isActive As Boolean, ByVal processing As String, ByVal voiceMessageDeliveryEmailAddress As String, ByVal usePhoneMessageWaitingIndicator As Boolean, ByVal sendVoiceMessageNotifyEmail As Boolean, ByVal voiceMessageNotifyEmailAddress As String, ByVal sendCarbonCopyVoiceMessage As Boolean, ByVal voiceMessageCarbonCopyEmailAddress As String, ByVal transferOnZeroToPhoneNumber As Boolean, ByVal transferPhoneNumber As String, ByVal alwaysRedirectToVoiceMail As Boolean, ByVal busyRedirectToVoiceMail As Boolean, ByVal noAnswerRedirectToVoiceMail As Boolean, ByVal outOfPrimaryZoneRedirectToVoiceMail As Boolean)
                Dim request As String = XMLResp.OCI.UserVoiceMessagingUserModifyVoiceManagementRequest(Username, xmlns, isActive, processing, voiceMessageDeliveryEmailAddress, usePhoneMessageWaitingIndicator, sendVoiceMessageNotifyEmail, voiceMessageNotifyEmailAddress, sendCarbonCopyVoiceMessage, voiceMessageCarbonCopyEmailAddress, transferOnZeroToPhoneNumber, transferPhoneNumber, alwaysRedirectToVoiceMail, busyRedirectToVoiceMail, noAnswerRedirectToVoiceMail, outOfPrimaryZoneRedirectToVoiceMail)
                If SendData(request) Then
                    Return True
                Else
                    Return False
                End If
            End Function
            ''' <summary>
            ''' The same fifteen values, but sent for the user named by _Username rather than the
            ''' Username member.
            ''' </summary>
            Function UserVoiceMessagingUserModifyVoiceManagementRequest(ByVal _Username As String, ByVal isActive As Boolean, ByVal processing As String, ByVal voiceMessageDeliveryEmailAddress As String, ByVal usePhoneMessageWaitingIndicator As Boolean, ByVal sendVoiceMessageNotifyEmail As Boolean, ByVal voiceMessageNotifyEmailAddress As String, ByVal sendCarbonCopyVoiceMessage As Boolean, ByVal voiceMessageCarbonCopyEmailAddress As String, ByVal transferOnZeroToPhoneNumber As Boolean, ByVal transferPhoneNumber As String, ByVal alwaysRedirectToVoiceMail As Boolean, ByVal busyRedirectToVoiceMail As Boolean, ByVal noAnswerRedirectToVoiceMail As Boolean, ByVal outOfPrimaryZoneRedirectToVoiceMail As Boolean)
                Dim request As String = XMLResp.OCI.UserVoiceMessagingUserModifyVoiceManagementRequest(_Username, xmlns, isActive, processing, voiceMessageDeliveryEmailAddress, usePhoneMessageWaitingIndicator, sendVoiceMessageNotifyEmail, voiceMessageNotifyEmailAddress, sendCarbonCopyVoiceMessage, voiceMessageCarbonCopyEmailAddress, transferOnZeroToPhoneNumber, transferPhoneNumber, alwaysRedirectToVoiceMail, busyRedirectToVoiceMail, noAnswerRedirectToVoiceMail, outOfPrimaryZoneRedirectToVoiceMail)
                If SendData(request) Then
                    Return True
                Else
                    Return False
                End If
            End Function


            ''' <summary>
            ''' Collects fourteen voice management settings into locals and raises them together. A
            ''' single flag that CBool cannot read aborts the whole event, even when every other
            ''' field has already parsed. String fields keep their escaping: an address containing
            ''' an ampersand arrives as "&amp;amp;".
            ''' </summary>
            Private Sub Client_UserVoiceMessagingUserGetVoiceManagementResponse17(ByVal SessionID As String, ByVal nodes As XmlNodeList)

                Try
                    Dim isActive As Boolean = False
                    Dim processing As String = ""
                    Dim voiceMessageDeliveryEmailAddress As String = ""
                    Dim usePhoneMessageWaitingIndicator As Boolean = False
                    Dim sendVoiceMessageNotifyEmail As Boolean = False
                    Dim voiceMessageNotifyEmailAddress As String = ""
                    Dim sendCarbonCopyVoiceMessage As Boolean = False
                    Dim voiceMessageCarbonCopyEmailAddress As String = ""
                    Dim transferOnZeroToPhoneNumber As Boolean = False
                    Dim transferPhoneNumber As String = ""
                    Dim alwaysRedirectToVoiceMail As Boolean = False
                    Dim busyRedirectToVoiceMail As Boolean = False
                    Dim noAnswerRedirectToVoiceMail As Boolean = False
                    Dim outOfPrimaryZoneRedirectToVoiceMail As Boolean = False

                    For Each node As XmlNode In nodes
                        Select Case node.Name
                            Case "isActive"
                                isActive = CBool(node.InnerXml)
                            Case "processing"
                                ' The processing value is passed on as raw text, and no check is
                                ' made that it is one of the values the server allows.
                                processing = node.InnerXml
                            Case "voiceMessageDeliveryEmailAddress"
                                voiceMessageDeliveryEmailAddress = node.InnerXml
                            Case "usePhoneMessageWaitingIndicator"
                                usePhoneMessageWaitingIndicator = CBool(node.InnerXml)
                            Case "sendVoiceMessageNotifyEmail"
                                sendVoiceMessageNotifyEmail = CBool(node.InnerXml)
                            Case "voiceMessageNotifyEmailAddress"
                                voiceMessageNotifyEmailAddress = node.InnerXml
                            Case "sendCarbonCopyVoiceMessage"
                                sendCarbonCopyVoiceMessage = CBool(node.InnerXml)
                            Case "voiceMessageCarbonCopyEmailAddress"
                                voiceMessageCarbonCopyEmailAddress = node.InnerXml
                            Case "transferOnZeroToPhoneNumber"
                                transferOnZeroToPhoneNumber = CBool(node.InnerXml)
                            Case "transferPhoneNumber"
                                transferPhoneNumber = node.InnerXml
                            Case "alwaysRedirectToVoiceMail"
                                alwaysRedirectToVoiceMail = CBool(node.InnerXml)
                            Case "busyRedirectToVoiceMail"
                                busyRedirectToVoiceMail = CBool(node.InnerXml)
                            Case "noAnswerRedirectToVoiceMail"
                                noAnswerRedirectToVoiceMail = CBool(node.InnerXml)
                            Case "outOfPrimaryZoneRedirectToVoiceMail"
                                outOfPrimaryZoneRedirectToVoiceMail = CBool(node.InnerXml)
                        End Select
                    Next
                    ' The argument order matches the modify overloads' parameters, from isActive
                    ' through outOfPrimaryZoneRedirectToVoiceMail.
                    Me.Raise(UserVoiceMessagingUserGetVoiceManagementResponse17Event, Me, isActive, processing, voiceMessageDeliveryEmailAddress, usePhoneMessageWaitingIndicator, sendVoiceMessageNotifyEmail, voiceMessageNotifyEmailAddress, sendCarbonCopyVoiceMessage, voiceMessageCarbonCopyEmailAddress, transferOnZeroToPhoneNumber, transferPhoneNumber, alwaysRedirectToVoiceMail, busyRedirectToVoiceMail, noAnswerRedirectToVoiceMail, outOfPrimaryZoneRedirectToVoiceMail)
                Catch ex As Exception

                End Try
            End Sub
            ''' <summary>
            ''' Acknowledges a voice management change without reading the reply body.
            ''' </summary>
            Private Sub Client_UserVoiceMessagingUserModifyVoiceManagementRequest(ByVal SessionID As String, ByVal nodes As XmlNodeList)
                Try
                    Me.Raise(UserVoiceMessagingUserModifyVoiceManagementRequestResponseEvent, Me)
                Catch ex As Exception

                End Try
            End Sub
            ''' <summary>
            ''' Sends only the no-answer redirect flag for the given user. The flag is forwarded as
            ''' the caller gives it and is not forced to False in this method.
            ''' </summary>
            Function VoiceMail_DisableNoAnswer(ByVal _Username As String, ByVal noAnswerRedirectToVoiceMail As Boolean)
                Dim request As String = XMLResp.OCI.VoiceMail_DisableNoAnswer(_Username, xmlns, noAnswerRedirectToVoiceMail)
                If SendData(request) Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' Unlike the user methods, the group device methods declare As Boolean, identify the
            ''' target by service provider and group rather than by user, and pass xmlns to the
            ''' builder last. The custom credentials are forwarded exactly as given.
            ''' </summary>
            Function GroupAccessDeviceAddRequest14(ByVal serviceProviderId As String, ByVal GroupId As String, ByVal deviceName As String, ByVal deviceType As String, ByVal macAddress As String, ByVal customUsername As String, ByVal customPassword As String) As Boolean
                Dim request As String = XMLResp.OCI.GroupAccessDeviceAddRequest14(serviceProviderId, GroupId, deviceName, deviceType, macAddress, customUsername, customPassword, xmlns)
                If SendData(request) Then
                    Return True
                Else
                    Return False
                End If
            End Function
            ''' <summary>
            ''' Acknowledges a device add; the event carries only the client.
            ''' </summary>
            Private Sub Client_GroupAccessDeviceAddResponse(ByVal SessionID As String, ByVal nodes As XmlNodeList)
                Try
                    Me.Raise(GroupAccessDeviceAddResponseEvent, Me)
                Catch ex As Exception

                End Try
            End Sub
            ''' <summary>
            ''' Removes the named device from the given service provider and group.
            ''' </summary>
            Function GroupAccessDeviceDeleteRequest(ByVal serviceProviderId As String, ByVal GroupId As String, ByVal deviceName As String) As Boolean
                Dim request As String = XMLResp.OCI.GroupAccessDeviceDeleteRequest(serviceProviderId, GroupId, deviceName, xmlns)
                If SendData(request) Then
                    Return True
                Else
                    Return False
                End If
            End Function
            Private Sub Client_GroupAccessDeviceDeleteResponse(ByVal SessionID As String, ByVal nodes As XmlNodeList)
                Try
                    Me.Raise(GroupAccessDeviceDeleteResponseEvent, Me)
                Catch ex As Exception

                End Try
            End Sub

            ''' <summary>
            ''' Asks which users are on one device. The handler below turns the reply into a
            ''' DataTable.
            ''' </summary>
            Function GroupAccessDeviceGetUserListRequest(ByVal serviceProviderId As String, ByVal GroupId As String, ByVal deviceName As String) As Boolean
                Dim request As String = XMLResp.OCI.GroupAccessDeviceGetUserListRequest(serviceProviderId, GroupId, deviceName, xmlns)
                If SendData(request) Then
                    Return True
                Else
                    Return False
                End If
            End Function
            ''' <summary>
            ''' Turns a table-shaped reply into a DataTable. Each colHeading child adds a column
            ''' named by its text, and each row child adds a row whose cells are filled by position.
            ''' For example, two headings followed by a row with two cells give a table of two
            ''' columns and one row. A row with three cells throws at the third assignment; the
            ''' empty Catch swallows it and no event is raised.
            ''' </summary>
            Private Sub Client_GroupAccessDeviceGetUserListResponse(ByVal SessionID As String, ByVal nodes As XmlNodeList)

                Try
                    Dim deviceUserTable As DataTable = New DataTable("deviceUserTable")
                    For Each node As XmlNode In nodes
                        Dim i As Integer

                        ' Children are handled in document order, so a row that comes before the
                        ' headings has no columns to fill and fails.
                        For i = 0 To node.ChildNodes.Count - 1
                            Dim colNode As XmlNode = node.ChildNodes.Item(i)
                            If colNode.Name = "colHeading" Then
                                ' Add with only a name creates a String column. If a heading name
                                ' repeats, Add throws DuplicateNameException and the event is
                                ' skipped.
                                deviceUserTable.Columns.Add(colNode.InnerXml)
                            End If
                            If colNode.Name = "row" Then
                                Dim r As DataRow
                                Dim j As Integer
                                r = deviceUserTable.NewRow
                                For j = 0 To colNode.ChildNodes.Count - 1
                                    ' Cells are matched to columns by index, not by name, and keep
                                    ' their XML escaping. If a row is shorter than the header, the
                                    ' cells left over stay DBNull.
                                    r.Item(j) = colNode.ChildNodes.Item(j).InnerXml
                                Next
                                deviceUserTable.Rows.Add(r)
                            End If
                        Next

                    Next
                    ' If the reply has no headings or rows, listeners still receive a table, with
                    ' zero columns and zero rows.
                    Me.Raise(GroupAccessDeviceGetUserListResponseEvent, Me, deviceUserTable)
                Catch ex As Exception

                End Try
            End Sub
            ''' <summary>
            ''' Acknowledges a device reset; nothing is read from the reply.
            ''' </summary>
            Private Sub Client_GroupAccessDeviceResetRequestResponse(ByVal SessionID As String, ByVal nodes As XmlNodeList)
                Try
                    Me.Raise(GroupAccessDeviceResetRequestResponseEvent, Me)
                Catch ex As Exception

                End Try
            End Sub
            ''' <summary>
            ''' Uses the same parsing as the user-list handler but fills a table named
            ''' "deviceTable". The same failures apply: a row wider than the header, a heading name
            ''' used twice, or a row that comes before the headings.
            ''' </summary>
            Private Sub Client_GroupAccessDeviceGetListResponse(ByVal SessionID As String, ByVal nodes As XmlNodeList)
                Try
                    Dim deviceTable As DataTable = New DataTable("deviceTable")
                    For Each node As XmlNode In nodes
                        Dim i As Integer

                        For i = 0 To node.ChildNodes.Count - 1
                            Dim colNode As XmlNode = node.ChildNodes.Item(i)
                            If colNode.Name = "colHeading" Then
                                deviceTable.Columns.Add(colNode.InnerXml)
                            End If
                            If colNode.Name = "row" Then
                                Dim r As DataRow
                                Dim j As Integer
                                r = deviceTable.NewRow
                                For j = 0 To colNode.ChildNodes.Count - 1
                                    r.Item(j) = colNode.ChildNodes.Item(j).InnerXml
                                Next
                                deviceTable.Rows.Add(r)
                            End If
                        Next

                    Next
                    Me.Raise(GroupAccessDeviceGetListResponseEvent, Me, deviceTable)
                Catch ex As Exception

                End Try
            End Sub
            ''' <summary>
            ''' Requests the enhanced configuration types for the given service provider and group;
            ''' no user is involved.
            ''' </summary>
            Function GroupAccessDeviceGetEnhancedConfigurationTypeListRequest(ByVal serviceProviderId As String, ByVal GroupId As String) As Boolean
                Dim request As String = XMLResp.OCI.GroupAccessDeviceGetEnhancedConfigurationTypeListRequest(serviceProviderId, GroupId, xmlns)
                If SendData(request) Then
                    Return True
                Else
                    Return False
                End If
            End Function

        End Class
	End Class
End Class
