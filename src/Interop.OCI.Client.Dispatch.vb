' Parses XML replies from the server and either reports them as errors or hands each one to a
' handler picked by the name of the request it answers. Input is first stripped of characters that
' XML does not allow. A root carrying protocol "OCI" has its command child checked for an Error or
' Warning type, and if none is found its echo value selects the handler. A timed TCP connect is
' also here: Connect resets shared state, starts an asynchronous connect and waits on
' TimeoutObject, which CallBackMethod always signals after recording the outcome in
' IsConnectionSuccessful and socketexception. The request methods build XML with XMLResp.OCI and
' send it through SendData.
Option Strict Off
Option Explicit On

Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports System.Xml
Partial Public Class Interop
Partial Public Class OCI
	Partial Public Class Client
        ''' <summary>
        ''' Takes one complete reply document as a string and returns nothing. Results leave either
        ''' through a Client_ handler call or through AppErrorEvent, and every exception is caught
        ''' here and reported the same way.
        ''' </summary>
        Private Sub ProcessXML(ByVal xml As String)
            Try

                Dim _XMLDoc As New XMLDocument
                Dim _XMLNode As XmlNode

                ' Stays empty unless the BroadsoftDocument root carries a protocol attribute, and
                ' only the exact value "OCI" leads to any further processing.
                Dim _type As String = ""
                Dim _command As XmlNode = Nothing
                Dim _echo As String = ""
                Dim _attributecount As Integer = 0
                Dim _childnodecount As Integer = 0
                Dim _cnt As Integer = 0
                ' Set once an Error or Warning type attribute is seen, and it then stops the echo
                ' dispatch from running for that reply.
                Dim _hasSummary As Boolean = False
                ' Stays empty when the root has no sessionId child, and handlers then receive an
                ' empty session ID.
                Dim _SessionID As String = ""

                ' With no resolver, LoadXml does not fetch external resources such as DTDs named
                ' in the document.
                _XMLDoc.XmlResolver = Nothing
                ' Malformed input makes LoadXml throw an XmlException, which the first Catch
                ' reports under the code "XMLProcessing". An empty or Nothing input also ends up
                ' there, because the cleaner returns an empty string and LoadXml rejects it.
                _XMLDoc.LoadXml(RemoveIllegalXMLCharacters(xml))

                ' Enumerating the document visits its top-level nodes, such as the declaration and
                ' the root element. Only a node named BroadsoftDocument is examined, and any other
                ' root is ignored with no event raised.
                For Each _XMLNode In _XMLDoc
                    Select Case _XMLNode.Name
                        Case "BroadsoftDocument"
                            For _cnt = 0 To _XMLNode.Attributes.Count - 1
                                Dim _attribute As XmlAttribute = _XMLNode.Attributes.Item(_cnt)
                                Select Case _attribute.Name
                                    Case "protocol"
                                        _type = _attribute.Value
                                End Select
                            Next
                            ' If the root has several command or sessionId children, the last one
                            ' of each kind wins, because each match overwrites the earlier value.
                            For _childnodecount = 0 To _XMLNode.ChildNodes.Count - 1
                                Dim _childnode As XmlNode = _XMLNode.ChildNodes.Item(_childnodecount)
                                Select Case _childnode.Name
                                    Case "command"
                                        _command = _childnode
                                End Select
                                Select Case _childnode.Name
                                    Case "sessionId"
                                        ' InnerXml returns raw markup, so entity-escaped text such
                                        ' as &amp; is passed on still escaped.
                                        _SessionID = _childnode.InnerXml
                                End Select
                            Next
                    End Select
                Next
                ' The comparison is exact and case-sensitive, so "oci" or any other protocol is
                ' dropped silently.
                If _type = "OCI" Then
                    For _attributecount = 0 To _command.Attributes.Count - 1
                        ' A Warning is treated the same as an Error. Both raise AppErrorEvent, and
                        ' both keep the reply from reaching its handler.
                        If _command.Attributes.Item(_attributecount).Name = "type" AndAlso (_command.Attributes.Item(_attributecount).Value = "Error" Or _command.Attributes.Item(_attributecount).Value = "Warning") Then
                            ' The error code is read from the attribute right after type, so this
                            ' relies on the server writing that attribute next. If type is the
                            ' last attribute, the index is out of range and the general handler
                            ' below reports that instead of the error.
                            Dim _errCode As String = _command.Attributes.Item(_attributecount + 1).Value
                            ' Stays empty when the command has no summary child, so the event can
                            ' carry an error code with an empty message.
                            Dim _errSummary As String = ""
                            For _cnt = 0 To _command.ChildNodes.Count - 1
                                If _command.ChildNodes.Item(_cnt).Name = "summary" Then
                                    ' InnerXml keeps entities escaped, so the summary shown to the
                                    ' user may contain &amp; or &lt; as written.
                                    _errSummary = _command.ChildNodes.Item(_cnt).InnerXml
                                End If
                            Next
                            ' Set even when no summary element was found. It marks that the reply
                            ' was an error or warning, not that a summary exists.
                            _hasSummary = True
                            ' Reports the error code taken from the next attribute, together with
                            ' the summary text, to listeners through the Raise helper.
                            Raise(AppErrorEvent, Me, _errCode, _errSummary)
                        End If
                    Next

                    ' Dispatch happens only for replies that did not carry an Error or Warning
                    ' type.
                    If _hasSummary = False Then
                        ' The echo value is compared with request names, and each match calls
                        ' exactly one handler with the session ID and the command's child nodes. A
                        ' reply with an unknown echo value, or with no echo attribute, falls
                        ' through every case and is ignored.
                        For _attributecount = 0 To _command.Attributes.Count - 1
                            If _command.Attributes.Item(_attributecount).Name = "echo" Then
                                _echo = _command.Attributes.Item(_attributecount).Value
                                Select Case _echo
                                    Case "UserGetRequest17"
                                        ' m_r17 picks which of two parsers handles the same
                                        ' UserGetRequest17 reply; the echo value alone does not
                                        ' decide it.
                                        If Not m_r17 Then
                                            Client_UserGetResponse17(_SessionID, _command.ChildNodes)
                                        Else
                                            Client_UserGetResponseR17(_SessionID, _command.ChildNodes)

                                        End If
                                    Case "UserAnonymousCallRejectionGetRequest"
                                        Client_UserAnonymousCallRejectionGetResponse(_SessionID, _command.ChildNodes)
                                    Case "UserCallForwardingAlwaysGetRequest"
                                        Client_UserCallForwardingAlwaysGetResponse(_SessionID, _command.ChildNodes)
                                    Case "UserCallForwardingNoAnswerGetRequest13mp16"
                                        Client_UserCallForwardingNoAnswerGetResponse13mp16(_SessionID, _command.ChildNodes)
                                    Case "UserCallForwardingBusyGetRequest"
                                        Client_UserCallForwardingBusyGetResponse(_SessionID, _command.ChildNodes)
                                    Case "UserDoNotDisturbGetRequest"
                                        Client_UserDoNotDisturbGetResponse(_SessionID, _command.ChildNodes)
                                    Case "UserCommPilotExpressGetRequest"
                                        Client_UserCommPilotExpressGetResponse(_SessionID, _command.ChildNodes)
                                    Case "UserExternalCallingLineIDDeliveryGetRequest"
                                        Client_UserExternalCallingLineIDDeliveryGetResponse(_SessionID, _command.ChildNodes)
                                    Case "UserInternalCallingLineIDDeliveryGetRequest"
                                        Client_UserInternalCallingLineIDDeliveryGetResponse(_SessionID, _command.ChildNodes)
                                    Case "UserSimultaneousRingPersonalGetRequest17"
                                        Client_UserSimultaneousRingPersonalGetResponse17(_SessionID, _command.ChildNodes)
                                    Case "UserAutomaticCallbackGetRequest"
                                        Client_UserAutomaticCallbackGetResponse(_SessionID, _command.ChildNodes)
                                    Case "UserCallingLineIDDeliveryBlockingGetRequest"
                                        Client_UserCallingLineIDDeliveryBlockingGetResponse(_SessionID, _command.ChildNodes)
                                    Case "UserBroadWorksAnywhereGetRequest"
                                        Client_UserBroadWorksAnywhereGetResponse(_SessionID, _command.ChildNodes)
                                    Case "UserBroadWorksAnywhereGetPhoneNumberRequest"
                                        Client_UserBroadWorksAnywhereGetPhoneNumberResponse(_SessionID, _command.ChildNodes)
                                    Case "UserCallWaitingGetRequest"
                                        ' The echo name has no suffix, but the handler it calls is
                                        ' the 17sp4 variant.
                                        Client_UserCallWaitingGetResponse17sp4(_SessionID, _command.ChildNodes)
                                    Case "UserRemoteOfficeGetRequest"
                                        Client_UserRemoteOfficeGetResponse(_SessionID, _command.ChildNodes)
                                    Case "UserVoiceMessagingUserGetVoiceManagementRequest17"
                                        Client_UserVoiceMessagingUserGetVoiceManagementResponse17(_SessionID, _command.ChildNodes)
                                    ' Authentication and login replies go through the same echo
                                    ' dispatch as the service queries. Their handlers also receive
                                    ' the session ID read above.
                                    Case "AuthenticationRequestImpl"
                                        Client_AuthenticationRequestImpl(_SessionID, _command.ChildNodes)
                                    Case "LoginRequest14Sp4Impl"
                                        Client_LoginRequest14Sp4Impl(_SessionID, _command.ChildNodes)
                                    Case "UserCallForwardingNotReachableGetRequest"
                                        Client_UserCallForwardingNotReachableGetResponse(_SessionID, _command.ChildNodes)
                                    Case "UserGetListInGroupRequest"
                                        Client_UserGetListInGroupResponse(_SessionID, _command.ChildNodes)
                                    Case "GroupAccessDeviceGetListRequest"
                                        Client_GroupAccessDeviceGetListResponse(_SessionID, _command.ChildNodes)
                                    Case "GroupAccessDeviceGetUserListRequest"
                                        Client_GroupAccessDeviceGetUserListResponse(_SessionID, _command.ChildNodes)
                                    Case "GroupAccessDeviceGetRequest16"
                                        Client_GroupAccessDeviceGetResponse16(_SessionID, _command.ChildNodes)
                                    Case "GroupAccessDeviceGetEnhancedConfigurationTypeListRequest"
                                        Client_GroupAccessDeviceGetEnhancedConfigurationTypeListResponse(_SessionID, _command.ChildNodes)
                                    Case "SystemAccessDeviceTypeGetListRequest"
                                        Client_SystemAccessDeviceTypeGetListResponse(_SessionID, _command.ChildNodes)
                                    Case "GroupAccessDeviceAddRequest14"
                                        Client_GroupAccessDeviceAddResponse(_SessionID, _command.ChildNodes)
                                    Case "GroupPortalPasscodeRulesGetRequest19"
                                        Client_GroupPortalPasscodeRulesGetResponse19(_SessionID, _command.ChildNodes)
                                    Case "GroupCallCenterGetInstanceListRequest"
                                        ' This handler and the one for the statistics request
                                        ' below are named after the request, not the response, but
                                        ' they are still called with the reply's child nodes.
                                        Client_GroupCallCenterGetInstanceListRequest(_SessionID, _command.ChildNodes)
                                    Case "GroupCallCenterGetAgentListRequest"
                                        Client_GroupCallCenterGetAgentListResponse(_SessionID, _command.ChildNodes)
                                    Case "GroupCallCenterGetInstanceStatisticsRequest14sp9"
                                        Client_GroupCallCenterGetInstanceStatisticsRequest14sp9(_SessionID, _command.ChildNodes)
                                    Case "UserCallCenterGetRequest17"
                                        Client_UserCallCenterGetResponse17(_SessionID, _command.ChildNodes)
                                    Case "UserModifyRequest16"
                                        ' This is the only case that passes the whole raw reply
                                        ' string instead of child nodes. That string is the
                                        ' original parameter, not the copy cleaned by
                                        ' RemoveIllegalXMLCharacters.
                                        Client_UserModifyResponse16(_SessionID, xml)
                                    Case "GroupGetListInServiceProviderRequest"
                                        Client_GroupGetListInServiceProviderResponse(_SessionID, _command.ChildNodes)
                                    Case "UserGetRegistrationListRequest"
                                        Client_UserGetRegistrationListResponse(_SessionID, _command.ChildNodes)
                                    Case "UserSharedCallAppearanceGetRequest14sp2"
                                        Client_UserSharedCallAppearanceGetResponse14sp2(_SessionID, _command.ChildNodes)
                                    Case "UserSharedCallAppearanceDeleteEndpointListRequest14"
                                        Client_UserSharedCallAppearanceDeleteEndpointListResponse(_SessionID, _command.ChildNodes)
                                    Case "UserAnonymousCallRejectionModifyRequest"
                                        Client_UserAnonymousCallRejectionModifyRequest(_SessionID, _command.ChildNodes)
                                    Case "UserCallForwardingAlwaysModifyRequest"
                                        Client_UserCallForwardingAlwaysModifyRequest(_SessionID, _command.ChildNodes)
                                    Case "UserCallForwardingNoAnswerModifyRequest"
                                        Client_UserCallForwardingNoAnswerModifyRequest(_SessionID, _command.ChildNodes)
                                    Case "UserCallForwardingBusyModifyRequest"
                                        Client_UserCallForwardingBusyModifyRequest(_SessionID, _command.ChildNodes)
                                    Case "UserDoNotDisturbModifyRequest"
                                        Client_UserDoNotDisturbModifyRequest(_SessionID, _command.ChildNodes)
                                    Case "UserCallingLineIDDeliveryBlockingModifyRequest"
                                        Client_UserCallingLineIDDeliveryBlockingModifyRequest(_SessionID, _command.ChildNodes)
                                    Case "UserCallWaitingModifyRequest"
                                        Client_UserCallWaitingModifyRequest(_SessionID, _command.ChildNodes)
                                    Case "UserCallForwardingNotReachableModifyRequest"
                                        Client_UserCallForwardingNotReachableModifyRequest(_SessionID, _command.ChildNodes)
                                    Case "UserVoiceMessagingUserModifyVoiceManagementRequest"
                                        Client_UserVoiceMessagingUserModifyVoiceManagementRequest(_SessionID, _command.ChildNodes)
                                    Case "UserVoiceMessagingUserModifyVoicePortalRequest16"
                                        ' Several modify handlers from here on carry a
                                        ' "RequestResponse" suffix, but they are called with the
                                        ' same two arguments as every other case.
                                        Client_UserVoiceMessagingUserModifyVoicePortalRequest16Response(_SessionID, _command.ChildNodes)
                                    Case "UserCallingNameDeliveryModifyRequest"
                                        Client_UserCallingNameDeliveryModifyRequestResponse(_SessionID, _command.ChildNodes)
                                    Case "UserCallingNumberDeliveryModifyRequest"
                                        Client_UserCallingNumberDeliveryModifyRequestResponse(_SessionID, _command.ChildNodes)
                                    Case "UserPortalPasscodeModifyRequest"
                                        Client_UserPortalPasscodeModifyRequestResponse(_SessionID, _command.ChildNodes)
                                    Case "UserCallPoliciesModifyRequest"
                                        Client_UserCallPoliciesModifyRequestResponse(_SessionID, _command.ChildNodes)
                                    Case "UserHotelingHostModifyRequest"
                                        Client_UserHotelingHostModifyRequestResponse(_SessionID, _command.ChildNodes)
                                    Case "UserHotelingGuestModifyRequest"
                                        Client_UserHotelingGuestModifyRequestResponse(_SessionID, _command.ChildNodes)
                                    Case "UserBusyLampFieldModifyRequest"
                                        Client_UserBusyLampFieldModifyRequestResponse(_SessionID, _command.ChildNodes)
                                    Case "GroupAccessDeviceResetRequest"
                                        Client_GroupAccessDeviceResetRequestResponse(_SessionID, _command.ChildNodes)
                                    Case "UserVoiceMessagingUserModifyGreetingRequest16"
                                        Client_UserVoiceMessagingUserModifyGreetingRequest16Response(_SessionID, _command.ChildNodes)
                                    Case "UserServiceGetAssignmentListRequest"
                                        Client_UserServiceGetAssignmentListRequestResponse(_SessionID, _command.ChildNodes)
                                    Case "UserCallPoliciesGetRequest17"
                                        Client_UserCallPoliciesGetRequest17Response(_SessionID, _command.ChildNodes)
                                    Case "GroupDepartmentGetListRequest"
                                        Client_GroupDepartmentGetListRequestResponse(_SessionID, _command.ChildNodes)
                                    Case "GroupAutoAttendantGetInstanceListRequest"
                                        Client_GroupAutoAttendantGetInstanceListRequestResponse(_SessionID, _command.ChildNodes)
                                    Case "GroupHuntGroupGetInstanceListRequest"
                                        Client_GroupHuntGroupGetInstanceListResponse(_SessionID, _command.ChildNodes)
                                    Case "GroupHuntGroupGetInstanceRequest17"
                                        Client_GroupHuntGroupGetInstanceResponse17(_SessionID, _command.ChildNodes)
                                    Case "GroupCallPickupGetInstanceListRequest"
                                        Client_GroupCallPickupGetInstanceListRequestResponse(_SessionID, _command.ChildNodes)
                                    Case "GroupCallPickupGetInstanceRequest"
                                        Client_GroupCallPickupGetInstanceRequestResponse(_SessionID, _command.ChildNodes)
                                    Case "GroupInstantGroupCallGetInstanceListRequest"
                                        Client_GroupInstantGroupCallGetInstanceListResponse(_SessionID, _command.ChildNodes)
                                    Case "GroupScheduleGetListRequest"
                                        Client_GroupScheduleGetListResponse(_SessionID, _command.ChildNodes)
                                    Case "GroupScheduleGetEventListRequest"
                                        Client_GroupScheduleGetEventListResponse(_SessionID, _command.ChildNodes)
                                    Case "GroupScheduleGetEventRequest"
                                        Client_GroupScheduleGetEventResponse(_SessionID, _command.ChildNodes)
                                    Case "UserCallingNameDeliveryGetRequest"
                                        Client_UserCallingNameDeliveryGetResponse(_SessionID, _command.ChildNodes)
                                    Case "UserCallingNumberDeliveryGetRequest"
                                        Client_UserCallingNumberDeliveryGetResponse(_SessionID, _command.ChildNodes)
                                    Case "UserBasicCallLogsGetListRequest"
                                        Client_UserBasicCallLogsGetListResponse(_SessionID, _command.ChildNodes)
                                    Case "UserBroadWorksAnywhereAddPhoneNumberRequest"
                                        Client_UserBroadWorksAnywhereAddPhoneNumberResponse(_SessionID, _command.ChildNodes)
                                    Case "UserServiceAssignListRequest"
                                        Client_UserServiceAssignListResponse(_SessionID, _command.ChildNodes)
                                    Case "GroupAccessDeviceCustomTagAddRequest"
                                        Client_GroupAccessDeviceCustomTagAddResponse(_SessionID, _command.ChildNodes)
                                    Case "GroupAccessDeviceCustomTagGetListRequest"
                                        Client_GroupAccessDeviceCustomTagGetListResponse(_SessionID, _command.ChildNodes)
                                    Case "GroupCPEConfigRebuildDeviceConfigFileRequest"
                                        Client_GroupCPEConfigRebuildDeviceConfigFileResponse(_SessionID, _command.ChildNodes)
                                    Case "UserModifyUserIdRequest"
                                        Client_UserModifyUserIdResponse(_SessionID, _command.ChildNodes)
                                    Case "UserRemoteOfficeModifyRequest"
                                        Client_UserRemoteOfficeModifyResponse(_SessionID, _command.ChildNodes)
                                    Case "UserSimultaneousRingPersonalModifyRequest17"
                                        Client_UserSimultaneousRingPersonalModifyResponse(_SessionID, _command.ChildNodes)
                                    Case "GroupCallCenterGetInstanceRequest17"
                                        Client_GroupCallCenterGetInstanceResponse17(_SessionID, _command.ChildNodes)
                                    Case "GroupCallCenterGetRoutingPolicyRequest"
                                        Client_GroupCallCenterGetRoutingPolicyResponse(_SessionID, _command.ChildNodes)
                                    Case "GroupCallCenterBouncedCallGetRequest17"
                                        Client_GroupCallCenterBouncedCallGetResponse17(_SessionID, _command.ChildNodes)
                                    Case "GroupCallCenterOverflowGetRequest17"
                                        Client_GroupCallCenterOverflowGetResponse17(_SessionID, _command.ChildNodes)
                                    Case "GroupCallCenterStrandedCallGetRequest17"
                                        Client_GroupCallCenterStrandedCallGetResponse17(_SessionID, _command.ChildNodes)
                                    Case "GroupCallCenterNightServiceGetRequest17"
                                        Client_GroupCallCenterNightServiceGetResponse17(_SessionID, _command.ChildNodes)
                                    Case "GroupCallCenterForcedForwardingGetRequest17"
                                        Client_GroupCallCenterForcedForwardingGetResponse17(_SessionID, _command.ChildNodes)
                                    Case "GroupCallCenterGetSupervisorListRequest16"
                                        Client_GroupCallCenterGetSupervisorListResponse16(_SessionID, _command.ChildNodes)
                                    Case "GroupCallCenterGetAnnouncementRequest17"
                                        Client_GroupCallCenterGetAnnouncementResponse17(_SessionID, _command.ChildNodes)
                                    Case "UserAddRequest14sp9"
                                        Client_UserAddRequest14sp9Response(_SessionID, _command.ChildNodes)
                                    Case "GroupGetRequest14sp7"
                                        Client_GroupGetRequest14sp7Response(_SessionID, _command.ChildNodes)
                                    Case "UserSharedCallAppearanceAddEndpointRequest14sp2"
                                        Client_UserSharedCallAppearanceAddEndpointResponse(_SessionID, _command.ChildNodes)
                                    Case "UserSharedCallAppearanceModifyRequest"
                                        Client_UserSharedCallAppearanceModifyResponse(_SessionID, _command.ChildNodes)
                                    Case "GroupAccessDeviceDeleteRequest"
                                        Client_GroupAccessDeviceDeleteResponse(_SessionID, _command.ChildNodes)
                                    Case "GroupAccessDeviceCustomTagDeleteListRequest"
                                        Client_GroupAccessDeviceCustomTagDeleteListResponse(_SessionID, _command.ChildNodes)
                                    Case "GroupMusicOnHoldGetInstanceRequest16"
                                        Client_GroupMusicOnHoldGetInstanceResponse16(_SessionID, _command.ChildNodes)
                                End Select
                            End If
                        Next
                    End If
                End If
            Catch ex As XmlException
                ' Both Catch blocks report under the same "XMLProcessing" code, so listeners can
                ' tell a parse failure from other failures only by the message text.
                Dim _XMLException As XmlException
                _XMLException = ex
                Raise(AppErrorEvent, Me, "XMLProcessing", _XMLException.Message)
            Catch ex As Exception
                ' Any other exception ends up here and is reported the same way. That includes a
                ' NullReferenceException from a missing command child, or one thrown inside a
                ' reply handler.
                Dim _XMLException As Exception
                _XMLException = ex
                Raise(AppErrorEvent, Me, "XMLProcessing", _XMLException.Message)
            End Try
        End Sub
        ''' <summary>
        ''' Copies the string one UTF-16 unit at a time and keeps only units allowed in XML text, so
        ''' the result is never longer than the input. Units that fall through the Select without a
        ''' match are dropped, because there is no Case Else.
        ''' </summary>
        Private Function RemoveIllegalXMLCharacters(ByVal Content As String) As String
            ' Logic
            ' XML supports Unicode.  This means that most Unicode characters will
            ' be valid.  However, certain character values are invalid even in
            ' Unicode.  Those characters fall into these ranges: 0x1 - 0x8, 0xB,
            ' 0xC, 0xE - 0x1F, 0x7F - 0x84, 0x86 - 0x9F, 0xFDD0 - FDDF, 0xFFFE, 
            ' and 0xFFFF.
            Dim sb As New StringBuilder
            ' Used as the loop index, not as a length.
            Dim len As Integer

            ' Nothing or an empty string returns String.Empty. LoadXml then throws on it, and
            ' ProcessXML reports that as "XMLProcessing".
            If Content Is Nothing OrElse Content = String.Empty Then
                Return String.Empty
            End If

            For len = 0 To Content.Length - 1
                Dim c As Char = Content(len)
                Select Case AscW(c)
                    ' Each Char is one UTF-16 code unit, so AscW yields only 0 to &HFFFF and the
                    ' &H10000 To &H10FFFF case never matches. A character above &HFFFF, such as an
                    ' emoji, is a pair of surrogate halves (&HD800-&HDFFF): a half is kept only
                    ' within such a pair. Controls &H7F-&H9F lie inside &H20 To &HD7FF and are
                    ' kept. For example, "A" & ChrW(1) & "B" becomes "AB".
                    Case &H9, &HA, &HD, &H20 To &HD7FF, &HE000 To &HFFFD, &H10000 To &H10FFFF
                        ' Tab, line feed and carriage return are the only units below &H20 that
                        ' are kept. &HFFFE and &HFFFF match no case and are dropped, while &HFFFD
                        ' is kept.
                        sb.Append(c)
                    Case &HD800 To &HDFFF
                        ' A half is kept only when it starts a valid pair or follows a high half.
                        ' For example, "X" & ChrW(&HD800) & "Y" becomes "XY", but a high and low
                        ' half side by side both stay. At the last index, IsSurrogatePair finds no
                        ' following unit and returns False.
                        If Char.IsSurrogatePair(Content, len) OrElse (len > 0 AndAlso Char.IsSurrogatePair(Content, len - 1)) Then sb.Append(c)
                End Select
            Next
            ' Returns the filtered copy, which ProcessXML loads in place of the raw input.
            Return sb.ToString()
        End Function
        ''' <summary>
        ''' Runs when the connect started by Connect completes, usually on another thread. Whatever
        ''' happens, the Finally block signals TimeoutObject so that the wait in Connect can end.
        ''' </summary>
        Private Shared Sub CallBackMethod(ByVal asyncresult As IAsyncResult)
            Dim tcpclient As TcpClient
            Try
                ' Cleared first, so any path that fails before the assignment below leaves the
                ' outcome marked as failed.
                IsConnectionSuccessful = False

                ' The state object is the TcpClient that Connect passed to BeginConnect, so
                ' EndConnect is called on that same client.
                tcpclient = TryCast(asyncresult.AsyncState, TcpClient)

                ' If the client no longer has a socket, EndConnect is skipped and the outcome
                ' stays failed.
                If tcpclient.Client Is Nothing Then
                Else
                    ' EndConnect throws when the connection could not be made, and the Catch then
                    ' records the exception instead of success.
                    tcpclient.EndConnect(asyncresult)
                    IsConnectionSuccessful = True
                End If
            Catch ex As Exception
                IsConnectionSuccessful = False
                ' The exception is stored in shared state so that Connect can rethrow it on the
                ' waiting thread.
                socketexception = ex
            Finally
                TimeoutObject.Set()
            End Try
        End Sub
        ''' <summary>
        ''' Blocks the caller for at most timeoutMSec milliseconds. It returns a connected TcpClient
        ''' or throws. Because Option Strict is off, the string port is converted implicitly, and a
        ''' non-numeric value such as "abc" throws InvalidCastException before any connect starts.
        ''' </summary>
        Private Shared Function Connect(ByVal ip As String, ByVal port As String, ByVal timeoutMSec As Int32) As TcpClient
            ' Resetting before BeginConnect stops a signal left over from an earlier attempt from
            ' ending this wait at once.
            TimeoutObject.Reset()
            ' Cleared so that an exception from an earlier attempt is not rethrown for this one.
            socketexception = Nothing

            Dim _ip As String = ip
            Dim _port As Integer = port
            Dim tcpclient As New TcpClient()
            ' Both timeouts are in milliseconds and apply to blocking sends and reads on the
            ' client that is returned.
            tcpclient.SendTimeout = 10
            tcpclient.ReceiveTimeout = 10

            ' The client itself is passed as the async state, which is how CallBackMethod finds
            ' it.
            tcpclient.BeginConnect(_ip, _port, New AsyncCallback(AddressOf CallBackMethod), tcpclient)

            ' WaitOne returns True only if the callback signalled within timeoutMSec. For example,
            ' with 5000 and a callback after 200 ms, the outcome is checked at once; with no
            ' callback by 5000 ms, the client is closed and a TimeoutException is thrown. A value
            ' of -1 waits without limit.
            If TimeoutObject.WaitOne(timeoutMSec, False) Then
                If IsConnectionSuccessful Then
                    Return tcpclient
                Else
                    ' The stored exception from EndConnect is rethrown to the caller on this
                    ' thread.
                    Throw socketexception
                End If
            Else
                ' The client is closed before the timeout is reported, so the caller never
                ' receives a client whose connect is still pending.
                tcpclient.Close()
                Throw New TimeoutException("TimeOut Exception")
            End If
        End Function
#Region "User Services"
        ''' <summary>
        ''' Builds the request for the client's own Username and the xmlns field, then sends it. The
        ''' result is a Boolean boxed as Object, True only when SendData reports success. A reply
        ''' whose echo is UserAnonymousCallRejectionGetRequest reaches
        ''' Client_UserAnonymousCallRejectionGetResponse later through ProcessXML.
        ''' </summary>
        Public Function UserAnonymousCallRejectionGetRequest() As Object
            Dim RequestXML As String
            RequestXML = XMLResp.OCI.UserAnonymousCallRejectionGetRequest(Username, xmlns)
            If SendData(RequestXML) = True Then
                Return True
            Else
                Return False
            End If
        End Function
        ''' <summary>
        ''' Same as the overload above, except that the request is built for the given user instead
        ''' of the client's Username.
        ''' </summary>
        Public Function UserAnonymousCallRejectionGetRequest(ByVal _Username As String) As Object
            Dim RequestXML As String
            RequestXML = XMLResp.OCI.UserAnonymousCallRejectionGetRequest(_Username, xmlns)
            If SendData(RequestXML) = True Then
                Return True
            Else
                Return False
            End If
        End Function
#End Region
    End Class
End Class
End Class
