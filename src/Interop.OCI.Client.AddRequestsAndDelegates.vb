' Part of the nested Interop.OCI.Client class, it builds request strings through XMLResp.OCI,
' sends them with SendData and turns replies into events for callers. Each request method combines
' the shared xmlns field with its arguments, passes the finished string to SendData and returns
' only whether that send succeeded; nothing here waits for a reply. Reply handlers take a session
' ID and an XmlNodeList, may copy node content into a Group object, and then raise an event whose
' delegate type is declared in the Delegates region. Each handler wraps its work in a Try with an
' empty Catch, so a failure while parsing or inside a subscriber ends the handler quietly. Two
' enums at the end supply the typed values carried by the CommPilot and logout delegates.
Option Explicit On

Imports System.Enum
Imports System.Xml
Imports System.Text
Imports PasscoderesetTool.Schema.R17

Partial Public Class Interop
    Partial Public Class OCI
        Partial Public Class Client
#Region "Client Members"

#Region "Declarations"

            ''' <summary>
            ''' Passed to every XMLResp.OCI builder call in this file, so all requests built here
            ''' share it and a change to it affects each of them. Its position in the argument list
            ''' differs between builders, so check each call rather than copying one.
            ''' </summary>
            Private xmlns As String

#End Region

#Region "Request Methods"

#Region "Call Control"

#End Region

#Region "Calling Line ID Delivery Blocking"

#End Region

#End Region

#End Region

#Region "Response Handlers"

#Region "Unsolicited"

#End Region

#Region "User, Group, Enterprise, Service Provider"

            ''' <summary>
            ''' Ignores both SessionID and nodes, so the reply's content is never examined and the
            ''' event only signals that a reply arrived, with Me as sender. Any exception, including
            ''' one thrown by a subscriber, is swallowed by the empty Catch, and subscribers after
            ''' the one that threw are not called.
            ''' </summary>
            Private Sub Client_UserAddRequest14sp9Response(ByVal SessionID As String, ByVal nodes As XmlNodeList)
                Try
                    RaiseEvent UserAddRequest14sp9Response(Me)
                Catch ex As Exception
                End Try
            End Sub

            ''' <summary>
            ''' xmlns goes first here, as in GroupAddRequest, whereas GroupGetRequest14sp7 and the
            ''' music-on-hold builder take it last. The result is SendData's result unchanged: True
            ''' means the send call reported success, not that the server accepted the user.
            ''' </summary>
            Public Function UserAddRequest17sp4(ByVal user As User) As Boolean
                Dim req As String = XMLResp.OCI.UserAddRequest17sp4(xmlns, user)
                If SendData(req) Then
                    Return True
                End If
                Return False
            End Function

            ''' <summary>
            ''' Raises UserAddRequest14sp9Response, the same event the 14sp9 handler raises, so one
            ''' subscription is notified for replies routed to either handler. The event carries
            ''' only Me, so subscribers cannot tell from the arguments which handler raised it.
            ''' </summary>
            Private Sub Client_UserAddRequest17sp4Response(ByVal SessionID As String, ByVal nodes As XmlNodeList)
                Try
                    RaiseEvent UserAddRequest14sp9Response(Me)
                Catch ex As Exception
                End Try
            End Sub

#End Region

#End Region

            ''' <summary>
            ''' serviceProviderId and groupId come before xmlns in this builder call. Parsed group
            ''' data is delivered later by the GroupGetRequest14sp7Response event raised in
            ''' Client_GroupGetRequest14sp7Response; this return value reflects only SendData.
            ''' </summary>
            Public Function GroupGetRequest14sp7(ByVal serviceProviderId As String, ByVal groupId As String) As Boolean
                Dim req As String = XMLResp.OCI.GroupGetRequest14sp7(serviceProviderId, groupId, xmlns)
                If SendData(req) Then
                    Return True
                End If
                Return False
            End Function
            ''' <summary>
            ''' Takes a whole Group object, so the builder decides which of its properties go into
            ''' the request; xmlns is the first argument.
            ''' </summary>
            Public Function GroupAddRequest(ByVal group As Group) As Boolean
                Dim req As String = XMLResp.OCI.GroupAddRequest(xmlns, group)
                If SendData(req) Then
                    Return True
                End If
                Return False
            End Function
            ''' <summary>
            ''' department, description and audiofilebytes are forwarded as given, with no checks on
            ''' them here, and xmlns is the last argument to the builder.
            ''' </summary>
            Public Function GroupMusicOnHoldModifyInstanceRequest16(ByVal serviceProviderId As String, ByVal groupId As String, ByVal department As String, ByVal isActiveDuringCallHold As Boolean, ByVal isActiveDuringCallPark As Boolean, ByVal isActiveDuringBusyCampOn As Boolean, ByVal description As String, ByVal audiofilebytes As String) As Boolean
                ' Only isActiveDuringCallHold is converted with CStr, which yields "True" or
                ' "False"; isActiveDuringCallPark and isActiveDuringBusyCampOn go through as
                ' Boolean. For example, True, False, True reaches the builder as "True", False,
                ' True.
                Dim req As String = XMLResp.OCI.GroupMusicOnHoldModifyInstanceRequest16(serviceProviderId, groupId, department, CStr(isActiveDuringCallHold), isActiveDuringCallPark, isActiveDuringBusyCampOn, description, audiofilebytes, xmlns)
                If SendData(req) Then
                    Return True
                End If
                Return False
            End Function

#Region "Response Handlers"

#Region "Other"

            ''' <summary>
            ''' A new Group is created for each reply, so no values carry over between calls, and
            ''' properties whose elements are absent keep whatever the Group constructor gives them.
            ''' </summary>
            Private Sub Client_GroupGetRequest14sp7Response(ByVal SessionID As String, ByVal nodes As XmlNodeList)
                Try
                    Dim data As New Group
                    ' Walks only the nodes in the list and, for contact and address, their direct
                    ' children; any name not matched by a Case is skipped. If an element name
                    ' appears twice, the later node overwrites the value taken from the earlier
                    ' one.
                    For Each node As XmlNode In nodes
                        Select Case node.Name
                            ' InnerXml returns markup, not decoded text, so escaped characters
                            ' stay escaped. For example, a group name "A & B" is stored here
                            ' as "A &amp; B". Switching to InnerText would decode it.
                            Case "defaultDomain" : data.DefaultDomain = node.InnerXml
                            ' userLimit and userCount are copied as raw markup like every other
                            ' field; no numeric parsing or range check is done at this point.
                            Case "userLimit" : data.UserLimit = node.InnerXml
                            Case "userCount" : data.UserCount = node.InnerXml
                            Case "groupName" : data.GroupName = node.InnerXml
                            Case "callingLineIdName" : data.CallingLineIdName = node.InnerXml
                            Case "callingLineIdPhoneNumber" : data.CallingLineIdPhoneNumber = node.InnerXml
                            Case "callingLineIdDisplayPhoneNumber" : data.CallingLineIdDisplayPhoneNumber = node.InnerXml
                            Case "timeZone" : data.TimeZone = node.InnerXml
                            Case "timeZoneDisplayName" : data.TimeZoneDisplayName = node.InnerXml
                            ' contact is a container whose children fill the three contact
                            ' properties by name; a contact element with no matching children
                            ' leaves those properties untouched.
                            Case "contact"
                                For Each sub_Node As XmlNode In node
                                    Select Case sub_Node.Name
                                        Case "contactName" : data.ContactName = sub_Node.InnerXml
                                        Case "contactNumber" : data.ContactNumber = sub_Node.InnerXml
                                        Case "contactEmail" : data.ContactEmail = sub_Node.InnerXml
                                    End Select
                                Next
                            ' address works the same way and fills six flat properties from its
                            ' children; anything nested below those children stays in the stored
                            ' value as markup, because InnerXml is used.
                            Case "address"
                                For Each sub_Node As XmlNode In node
                                    Select Case sub_Node.Name
                                        Case "addressLine1" : data.AddressLine1 = sub_Node.InnerXml
                                        Case "addressLine2" : data.AddressLine2 = sub_Node.InnerXml
                                        Case "city" : data.City = sub_Node.InnerXml
                                        Case "stateOrProvince" : data.StateOrProvince = sub_Node.InnerXml
                                        Case "zipOrPostalCode" : data.ZipOrPostalCode = sub_Node.InnerXml
                                        Case "country" : data.Country = sub_Node.InnerXml
                                    End Select
                                Next
                        End Select
                    Next
                    ' Raised only after the whole loop finishes. An exception during parsing jumps
                    ' straight to the empty Catch, so no event is raised and a subscriber waiting
                    ' for this reply receives nothing.
                    RaiseEvent GroupGetRequest14sp7Response(Me, data)
                Catch ex As Exception
                End Try
            End Sub

#End Region

#End Region

#Region "Delegates"

            ''' <summary>
            ''' Errors are passed as two strings, a type and a reason, rather than as an exception
            ''' object.
            ''' </summary>
            Public Delegate Sub AppErrorEventHandler(ByVal sender As Object, ByVal strType As String, ByVal strReason As String)
            Public Delegate Sub GroupAccessDeviceAddResponseEventHandler(ByVal sender As Object)
            Public Delegate Sub GroupAccessDeviceCustomTagAddResponseEventHandler(ByVal sender As Object)
            Public Delegate Sub GroupAccessDeviceCustomTagDeleteListResponseEventHandler(ByVal sender As Object)
            ''' <summary>
            ''' Reply delegates for list-style data pass a DataTable; its column names and types are
            ''' fixed where the table is built, not by this signature.
            ''' </summary>
            Public Delegate Sub GroupAccessDeviceCustomTagGetListResponseEventHandler(ByVal sender As Object, ByVal tagsTable As DataTable)
            Public Delegate Sub GroupAccessDeviceDeleteResponseEventHandler(ByVal sender As Object)
            Public Delegate Sub GroupAccessDeviceGetEnhancedConfigurationTypeListResponseEventHandler(ByVal sender As Object, ByVal deviceType As List(Of String))
            Public Delegate Sub GroupAccessDeviceGetListResponseEventHandler(ByVal sender As Object, ByVal userTable As DataTable)
            ''' <summary>
            ''' Every field of the device reply is a separate String in a fixed order. Because they
            ''' share one type, swapping two arguments at a RaiseEvent still compiles, so the order
            ''' must be kept matched to this signature by hand.
            ''' </summary>
            Public Delegate Sub GroupAccessDeviceGetResponse16EventHandler(ByVal sender As Object, ByVal deviceType As String, ByVal protocol As String, ByVal netAddress As String, ByVal port As String, ByVal outboundProxyServerNetAddress As String, ByVal stunServerNetAddress As String, ByVal macAddress As String, ByVal serialNumber As String, ByVal description As String, ByVal numberOfPorts As String, ByVal numberOfAssignedPorts As String, ByVal status As String, ByVal configurationMode As String, ByVal configurationFileName As String, ByVal physicalLocation As String, ByVal transportProtocol As String, ByVal mobilityManagerProvisioningURL As String, ByVal mobilityManagerProvisioningUserName As String, ByVal mobilityManagerDefaultOriginatingServiceKey As String, ByVal mobilityManagerDefaultTerminatingServiceKey As String, ByVal useCustomUserNamePassword As String, ByVal deviceUserName As String)
            Public Delegate Sub GroupAccessDeviceGetUserListResponseEventHandler(ByVal sender As Object, ByVal deviceUserTable As DataTable)
            Public Delegate Sub GroupAccessDeviceResetRequestResponseEventHandler(ByVal sender As Object)
            Public Delegate Sub GroupAutoAttendantGetInstanceListRequestResponseEventHandler(ByVal sender As Object, ByVal autoAttendantTable As DataTable)
            Public Delegate Sub GroupCPEConfigRebuildDeviceConfigFileResponseEventHandler(ByVal sender As Object)
            ''' <summary>
            ''' Counts and seconds values such as numberOfRingsBeforeBouncingCall are typed as
            ''' String, leaving any parsing to subscribers.
            ''' </summary>
            Public Delegate Sub GroupCallCenterBouncedCallGetResponse17EventHandler(ByVal sender As Object, ByVal isActive As String, ByVal numberOfRingsBeforeBouncingCall As String, ByVal enableTransfer As String, ByVal transferPhoneNumber As String, ByVal bounceCallWhenAgentUnavailable As String, ByVal alertCallCenterCallOnHold As String, ByVal alertCallCenterCallOnHoldSeconds As String, ByVal bounceCallCenterCallOnHold As String, ByVal bounceCallCenterCallOnHoldSeconds As String)
            Public Delegate Sub GroupCallCenterGetAgentListResponseEventHandler(ByVal sender As Object, ByVal agentTable As DataTable)
            Public Delegate Sub GroupCallCenterGetAnnouncementResponse17EventHandler(ByVal sender As Object, ByVal playEntranceMessage As String, ByVal mandatoryEntranceMessage As String, ByVal entranceAudioMessageSelection As String)
            Public Delegate Sub GroupCallCenterGetInstanceListResponseEventHandler(ByVal sender As Object, ByVal callCenterTable As DataTable)
            Public Delegate Sub GroupCallCenterGetInstanceResponse17EventHandler(ByVal sender As Object, ByVal serviceInstanceProfile As String, ByVal type As String, ByVal policy As String, ByVal enableVideo As String, ByVal queueLength As String, ByVal reportingServerName As String, ByVal allowCallerToDialEscapeDigit As String, ByVal escapeDigit As String, ByVal resetCallStatisticsUponEntryInQueue As String, ByVal allowAgentLogoff As String, ByVal allowCallWaitingForAgents As String, ByVal allowCallsToAgentsInWrapUp As String, ByVal overrideAgentWrapUpTime As String, ByVal wrapUpSeconds As String, ByVal forceDeliveryOfCalls As String, ByVal forceDeliveryWaitTimeSeconds As String, ByVal enableAutomaticStateChangeForAgents As String, ByVal agentStateAfterCall As String, ByVal agentUnavailableCode As String, ByVal externalPreferredAudioCodec As String, ByVal internalPreferredAudioCodec As String, ByVal playRingingWhenOfferingCall As String)
            ''' <summary>
            ''' Nine String counters and averages come first, then a DataTable of per-agent
            ''' statistics; subscribers must convert the strings before doing arithmetic with them.
            ''' </summary>
            Public Delegate Sub GroupCallCenterGetInstanceStatisticsResponse14sp9EventHandler(ByVal sender As Object, ByVal numberOfBusyOverflows As String, ByVal numberOfCallsAnswered As String, ByVal numberOfCallsAbandoned As String, ByVal numberOfCallsTransferred As String, ByVal numberOfCallsTimedout As String, ByVal averageNumberOfAgentsTalking As String, ByVal averageNumberOfAgentsStaffed As String, ByVal averageWaitSeconds As String, ByVal averageAbandonmentSeconds As String, ByVal agentStatistics As DataTable)
            Public Delegate Sub GroupCallCenterGetRoutingPolicyResponseEventHandler(ByVal sender As Object, ByVal routingPolicy As String, ByVal callCenterTable As DataTable)
            Public Delegate Sub GroupCallCenterGetSupervisorListResponse16EventHandler(ByVal sender As Object, ByVal supervisorTable As DataTable)
            Public Delegate Sub GroupCallCenterOverflowGetResponse17EventHandler(ByVal sender As Object, ByVal action As String, ByVal transferPhoneNumber As String, ByVal overflowAfterTimeout As String, ByVal timeoutSeconds As String, ByVal playAnnouncementBeforeOverflowProcessing As String, ByVal audioMessageSelection As String)
            Public Delegate Sub GroupCallCenterStrandedCallGetResponse17EventHandler(ByVal sender As Object, ByVal action As String, ByVal transferPhoneNumber As String)
            Public Delegate Sub GroupCallCenterForcedForwardingGetResponse17EventHandler(ByVal sender As Object, ByVal action As String, ByVal transferPhoneNumber As String)
            Public Delegate Sub GroupCallPickupGetInstancResponseEventHandler(ByVal sender As Object, ByVal userTable As DataTable)
            Public Delegate Sub GroupCallPickupGetInstanceListResponseEventHandler(ByVal sender As Object, ByVal names As ArrayList)
            Public Delegate Sub GroupDepartmentGetListRequestResponseEventHandler(ByVal sender As Object, ByVal departments As ArrayList)
            Public Delegate Sub GroupGetListInServiceProviderResponseEventHandler(ByVal sender As Object, ByVal groupTable As DataTable)
            ''' <summary>
            ''' The parameter is named user but is typed Group; it carries the Group built in
            ''' Client_GroupGetRequest14sp7Response.
            ''' </summary>
            Public Delegate Sub GroupGetRequest14sp7ResponseEventHandler(ByVal sender As Object, ByVal user As Group)
            Public Delegate Sub GroupHuntGroupGetInstanceListResponseEventHandler(ByVal sender As Object, ByVal huntGroupTable As DataTable)
            Public Delegate Sub GroupHuntGroupGetInstanceResponse17EventHandler(ByVal sender As Object, ByVal policy As String, ByVal huntAfterNoAnswer As String, ByVal noAnswerNumberOfRings As String, ByVal forwardAfterTimeout As String, ByVal forwardTimeoutSeconds As String, ByVal forwardToPhoneNumber As String, ByVal allowCallWaitingForAgents As String, ByVal name As String, ByVal callingLineIdLastName As String, ByVal callingLineIdFirstName As String, ByVal hiraganaLastName As String, ByVal hiraganaFirstName As String, ByVal phoneNumber As String, ByVal extension As String, ByVal timeZone As String, ByVal timeZoneDisplayName As String, ByVal agentUserTable As DataTable)
            Public Delegate Sub GroupInstantGroupCallGetInstanceListResponseEventHandler(ByVal sender As Object, ByVal instantGroupCallTable As DataTable)
            Public Delegate Sub GroupMusicOnHoldGetInstanceResponse16EventHandler(ByVal sender As Object, ByVal serviceUserId As String, ByVal isActiveDuringCallHold As String, ByVal isActiveDuringCallPark As String, ByVal isActiveDuringBusyCampOn As String, ByVal enableVideo As String, ByVal source As String, ByVal useAlternateSourceForInternalCalls As String, ByVal internalSource As String)
            ''' <summary>
            ''' Unlike most reply delegates here, the passcode length limits are typed Integer, so
            ''' whatever raises this event must convert the reply text before raising it.
            ''' </summary>
            Public Delegate Sub GroupPortalPasscodeRulesGetResponse19EventHandler(ByVal sender As Object, ByVal minCodeLength As Integer, ByVal maxCodeLength As Integer)
            Public Delegate Sub GroupScheduleGetEventListResponseEventHandler(ByVal sender As Object, ByVal events As ArrayList)
            Public Delegate Sub GroupScheduleGetEventResponseEventHandler(ByVal sender As Object, ByVal startDate As String, ByVal startTimeHour As String, ByVal startTimeMinute As String, ByVal endDate As String, ByVal endTimeHour As String, ByVal endTimeMinute As String, ByVal recurType As String, ByVal recurForEver As String, ByVal recurData As ArrayList)
            Public Delegate Sub GroupScheduleGetListResponseEventHandler(ByVal sender As Object, ByVal schedules As DataTable)
            Public Delegate Sub SystemAccessDeviceTypeGetListResponseEventHandler(ByVal sender As Object, ByVal deviceType As List(Of String))
            ''' <summary>
            ''' Carries only the sender; both user-add handlers in this file raise the matching
            ''' event with Me.
            ''' </summary>
            Public Delegate Sub UserAddRequest14sp9ResponseEventHandler(ByVal sender As Object)
            Public Delegate Sub UserAnonymousCallRejectionGetResponseEventHandler(ByVal sender As Object, ByVal isActive As Boolean)
            Public Delegate Sub UserAnonymousCallRejectionModifyRequestResponseEventHandler(ByVal sender As Object)
            Public Delegate Sub UserAutomaticCallbackGetResponseEventHandler(ByVal sender As Object, ByVal isActive As Boolean)
            ''' <summary>
            ''' Call logs arrive as three separate tables, in the order placed, received, missed.
            ''' </summary>
            Public Delegate Sub UserBasicCallLogsGetListResponseEventHandler(ByVal sender As Object, ByVal placedCalls As DataTable, ByVal receivedCalls As DataTable, ByVal missedCalls As DataTable)
            Public Delegate Sub UserBroadWorksAnywhereAddPhoneNumberResponseEventHandler(ByVal sender As Object)
            Public Delegate Sub UserBroadWorksAnywhereGetPhoneNumberResponseEventHandler(ByVal sender As Object, ByVal description As String, ByVal outboundAlternateNumber As String, ByVal isActive As Boolean, ByVal broadworksCallControl As Boolean, ByVal useDiversionInhibitor As Boolean, ByVal answerConfirmationRequired As Boolean)
            Public Delegate Sub UserBroadWorksAnywhereGetResponseEventHandler(ByVal sender As Object, ByVal alertAllLocationsForClickToDialCalls As Boolean, ByVal phoneNumberTable As DataTable)
            Public Delegate Sub UserBusyLampFieldModifyRequestResponseEventHandler(ByVal sender As Object)
            Public Delegate Sub UserCallCenterGetResponse17EventHandler(ByVal sender As Object, ByVal agentACDState As String)
            Public Delegate Sub UserCallForwardingAlwaysGetResponseEventHandler(ByVal sender As Object, ByVal isActive As Boolean, ByVal forwardToPhoneNumber As String, ByVal isRingSplashActive As Boolean)
            Public Delegate Sub UserCallForwardingAlwaysModifyRequestResponseEventHandler(ByVal sender As Object)
            Public Delegate Sub UserCallForwardingBusyGetResponseEventHandler(ByVal sender As Object, ByVal isActive As Boolean, ByVal forwardToPhoneNumber As String)
            Public Delegate Sub UserCallForwardingBusyModifyRequestResponseEventHandler(ByVal sender As Object)
            Public Delegate Sub UserCallForwardingNoAnswerGetResponse13mp16EventHandler(ByVal sender As Object, ByVal isActive As Boolean, ByVal forwardToPhoneNumber As String, ByVal numberOfRings As String)
            Public Delegate Sub UserCallForwardingNoAnswerModifyRequestResponseEventHandler(ByVal sender As Object)
            Public Delegate Sub UserCallForwardingNotReachableGetResponseEventHandler(ByVal sender As Object, ByVal isActive As Boolean, ByVal forwardToPhoneNumber As String)
            Public Delegate Sub UserCallForwardingNotReachableModifyRequestResponseEventHandler(ByVal sender As Object)
            Public Delegate Sub UserCallPoliciesGetRequest17ResponseEventHandler(ByVal sender As Object, ByVal redirectedCallsCOLPPrivacy As String, ByVal callBeingForwardedResponseCallType As String)
            Public Delegate Sub UserCallPoliciesModifyRequestResponseEventHandler(ByVal sender As Object)
            Public Delegate Sub UserCallWaitingGetResponse17sp4EventHandler(ByVal sender As Object, ByVal isActive As Boolean)
            Public Delegate Sub UserCallWaitingModifyRequestResponseEventHandler(ByVal sender As Object)
            Public Delegate Sub UserCallingLineIDDeliveryBlockingGetResponseEventHandler(ByVal sender As Object, ByVal isActive As Boolean)
            Public Delegate Sub UserCallingLineIDDeliveryBlockingModifyRequestResponseEventHandler(ByVal sender As Object)
            Public Delegate Sub UserCallingNameDeliveryGetResponseEventHandler(ByVal sender As Object, ByVal isActiveForExternalCalls As String, ByVal isActiveForInternalCalls As String)
            Public Delegate Sub UserCallingNameDeliveryModifyRequestResponseEventHandler(ByVal sender As Object)
            Public Delegate Sub UserCallingNumberDeliveryGetResponseEventHandler(ByVal sender As Object, ByVal isActiveForExternalCalls As String, ByVal isActiveForInternalCalls As String)
            Public Delegate Sub UserCallingNumberDeliveryModifyRequestResponseEventHandler(ByVal sender As Object)
            ''' <summary>
            ''' profile is typed as IncomingCallsCommPilotProfile, and the remaining arguments are
            ''' grouped by name prefixes such as aio_, aooo_, bs_ and una_. The excluded numbers are
            ''' passed as three fixed String parameters per group, so a fourth number would need a
            ''' new parameter.
            ''' </summary>
            Public Delegate Sub UserCommPilotExpressGetResponseEventHandler(ByVal sender As Object, ByVal profile As IncomingCallsCommPilotProfile, ByVal additionalPhoneNumberToRing As String, ByVal aio_bs_action As String, ByVal aio_bs_forwardingPhoneNumber As String, ByVal aio_nas_action As String, ByVal aio_nas_forwardingPhoneNumber As String, ByVal aooo_ic_action As String, ByVal aooo_ic_forwardingPhoneNumber As String, ByVal aooo_icn_sendEmail As Boolean, ByVal aooo_icn_emailAddress As String, ByVal bs_ic_sendCallsToVoiceMailExceptExcludedNumbers As Boolean, ByVal bs_ic_excludedPhoneNumber01 As String, ByVal bs_ic_excludedPhoneNumber02 As String, ByVal bs_ic_excludedPhoneNumber03 As String, ByVal bs_ic_forwardExcludedNumbersTo As String, ByVal bs_vmn_sendEmail As Boolean, ByVal bs_vmn_emailAddress As String, ByVal una_ic_sendCallsToVoiceMailExceptExcludedNumbers As Boolean, ByVal una_ic_excludedPhoneNumber01 As String, ByVal una_ic_excludedPhoneNumber02 As String, ByVal una_ic_excludedPhoneNumber03 As String, ByVal una_ic_forwardExcludedNumbersTo As String, ByVal una_voiceMailGreeting As String)
            Public Delegate Sub UserDoNotDisturbGetResponseEventHandler(ByVal sender As Object, ByVal isActive As Boolean, ByVal ringSplash As Boolean)
            Public Delegate Sub UserDoNotDisturbModifyRequestResponseEventHandler(ByVal sender As Object)
            Public Delegate Sub UserExternalCallingLineIDDeliveryGetResponseEventHandler(ByVal sender As Object, ByVal isActive As Boolean)
            Public Delegate Sub UserGetListInGroupResponseEventHandler(ByVal sender As Object, ByVal userTable As DataTable)
            Public Delegate Sub UserGetRegistrationListResponseEventHandler(ByVal sender As Object, ByVal groupTable As DataTable)
            ''' <summary>
            ''' All thirty-six fields after sender are String. _alias has a leading underscore
            ''' because Alias is a reserved word in Visual Basic.
            ''' </summary>
            Public Delegate Sub UserGetResponse17EventHandler(ByVal sender As Object, ByVal serviceProviderId As String, ByVal groupId As String, ByVal lastName As String, ByVal firstName As String, ByVal callingLineIdLastName As String, ByVal callingLineIdFirstName As String, ByVal hiraganaLastName As String, ByVal hiraganaFirstName As String, ByVal phoneNumber As String, ByVal extension As String, ByVal callingLineIdPhoneNumber As String, ByVal department As String, ByVal departmentFullPath As String, ByVal language As String, ByVal timeZone As String, ByVal timeZoneDisplayName As String, ByVal defaultAlias As String, ByVal _alias As String, ByVal accessDeviceEndpointDeviceLevel As String, ByVal accessDeviceEndpointDeviceName As String, ByVal accessDeviceEndpointLinePort As String, ByVal accessDeviceEndpointStaticRegistrationCapable As String, ByVal accessDeviceEndpointUseDomain As String, ByVal trunkAddressing As String, ByVal title As String, ByVal pagerPhoneNumber As String, ByVal mobilePhoneNumber As String, ByVal emailAddress As String, ByVal yahooId As String, ByVal addressLocation As String, ByVal address As String, ByVal countryCode As String, ByVal nationalPrefix As String, ByVal networkClassOfService As String, ByVal officeZoneName As String, ByVal primaryZoneName As String)
            ''' <summary>
            ''' Passes a single User object instead of separate fields.
            ''' </summary>
            Public Delegate Sub UserGetResponseR17EventHandler(ByVal sender As Object, ByVal user As User)
            Public Delegate Sub UserHotelingGuestModifyRequestResponseEventHandler(ByVal sender As Object)
            Public Delegate Sub UserHotelingHostModifyRequestResponseEventHandler(ByVal sender As Object)
            Public Delegate Sub UserInternalCallingLineIDDeliveryGetResponseEventHandler(ByVal sender As Object, ByVal isActive As Boolean)
            ''' <summary>
            ''' Every login detail except isEnterprise is a String; passwordExpiryDays in particular
            ''' must be parsed before any numeric comparison.
            ''' </summary>
            Public Delegate Sub UserLoggedInEventHandler(ByVal sender As Object, ByVal SessionID As String, ByVal logintype As String, ByVal locale As String, ByVal encoding As String, ByVal groupID As String, ByVal serviceProviderID As String, ByVal isEnterprise As Boolean, ByVal passwordExpiryDays As String, ByVal userDomain As String)
            ''' <summary>
            ''' reason is typed as LogoutReason.
            ''' </summary>
            Public Delegate Sub UserLoggedOutEventHandler(ByVal sender As Object, ByVal userID As String, ByVal UID As String, ByVal reason As LogoutReason)
            Public Delegate Sub UserModifyResponse16EventHandler(ByVal sender As Object)
            Public Delegate Sub UserModifyUserIdResponseEventHandler(ByVal sender As Object)
            Public Delegate Sub UserPortalPasscodeModifyRequestResponseEventHandler(ByVal sender As Object)
            Public Delegate Sub UserRemoteOfficeGetResponseEventHandler(ByVal sender As Object, ByVal isActive As Boolean, ByVal remoteOfficePhoneNumber As String)
            Public Delegate Sub UserRemoteOfficeModifyResponseEventHandler(ByVal sender As Object)
            Public Delegate Sub UserServiceAssignListResponseEventHandler(ByVal sender As Object)
            Public Delegate Sub UserServiceGetAssignmentListRequestResponseEventHandler(ByVal sender As Object, ByVal servicePacksAssignmentTable As DataTable, ByVal userServicesAssignmentTable As DataTable)
            Public Delegate Sub UserSharedCallAppearanceAddEndpointResponseEventHandler(ByVal sender As Object)
            Public Delegate Sub UserSharedCallAppearanceDeleteEndpointListResponseEventHandler(ByVal sender As Object)
            ''' <summary>
            ''' maxAppearances is a String while the flags are Boolean, and the endpoint DataTable
            ''' sits in the middle of the list, followed by two more fields, so positional calls
            ''' must keep this exact order.
            ''' </summary>
            Public Delegate Sub UserSharedCallAppearanceGetResponse14sp2EventHandler(ByVal sender As Object, ByVal alertAllAppearancesForClickToDialCalls As Boolean, ByVal maxAppearances As String, ByVal allowSCACallRetrieve As Boolean, ByVal enableMultipleCallArrangement As Boolean, ByVal multipleCallArrangementIsActive As Boolean, ByVal endpointTable As DataTable, ByVal allowBridgingBetweenLocations As Boolean, ByVal bridgeWarningTone As String)
            Public Delegate Sub UserSharedCallAppearanceModifyResponseEventHandler(ByVal sender As Object)
            Public Delegate Sub UserSimultaneousRingPersonalGetResponse17EventHandler(ByVal sender As Object, ByVal isActive As Boolean, ByVal doNotRingIfOnCall As Boolean, ByVal numbers As DataTable)
            Public Delegate Sub UserSimultaneousRingPersonalModifyResponseEventHandler(ByVal sender As Object)
            Public Delegate Sub UserVoiceMessagingUserGetVoiceManagementResponse17EventHandler(ByVal sender As Object, ByVal isActive As Boolean, ByVal processing As String, ByVal voiceMessageDeliveryEmailAddress As String, ByVal usePhoneMessageWaitingIndicator As Boolean, ByVal sendVoiceMessageNotifyEmail As Boolean, ByVal voiceMessageNotifyEmailAddress As String, ByVal sendCarbonCopyVoiceMessage As Boolean, ByVal voiceMessageCarbonCopyEmailAddress As String, ByVal transferOnZeroToPhoneNumber As Boolean, ByVal transferPhoneNumber As String, ByVal alwaysRedirectToVoiceMail As Boolean, ByVal busyRedirectToVoiceMail As Boolean, ByVal noAnswerRedirectToVoiceMail As Boolean, ByVal outOfPrimaryZoneRedirectToVoiceMail As Boolean)
            Public Delegate Sub UserVoiceMessagingUserModifyGreetingRequest16ResponseEventHandler(ByVal sender As Object)
            Public Delegate Sub UserVoiceMessagingUserModifyVoiceManagementRequestResponseEventHandler(ByVal sender As Object)
            Public Delegate Sub UserVoiceMessagingUserModifyVoicePortalRequest16ResponseEventHandler(ByVal sender As Object)

#End Region

        End Class

        ''' <summary>
        ''' Each member has an explicit value from 0 to 4, so reordering members does not change
        ''' what a stored number means. The Description attributes hold display text with spaces,
        ''' readable through reflection, and NONE, value 0, is what an unset variable of this type
        ''' holds.
        ''' </summary>
        Public Enum IncomingCallsCommPilotProfile As Integer
            <System.ComponentModel.Description("None")>
            NONE = 0
            <System.ComponentModel.Description("Available In Office")>
            Available_In_Office = 1
            <System.ComponentModel.Description("Available Out Of Office")>
            Available_Out_Of_Office = 2
            <System.ComponentModel.Description("Busy")>
            Busy = 3
            <System.ComponentModel.Description("Unavailable")>
            Unavailable = 4
        End Enum

        ''' <summary>
        ''' There are no Description attributes here, so the text form is just the member name; for
        ''' example, ConnectionDrop.ToString() gives "ConnectionDrop". None is 0 and is therefore
        ''' the value of an unset LogoutReason.
        ''' </summary>
        Public Enum LogoutReason As Integer
            None = 0
            Forced = 1
            Requested = 2
            ConnectionDrop = 3
        End Enum
    End Class
End Class
