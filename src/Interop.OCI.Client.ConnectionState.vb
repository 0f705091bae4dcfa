' Holds the state one client keeps for talking to an OCI server over TCP, and declares the events
' it raises. The connection, read buffer, decoder, byte count, stored exception and connect flags
' are Shared, so every Client instance in the process uses one socket and one set of flags. The
' session table and the events belong to each instance, so every object has its own subscribers.
' Errors, login, logout and a set of OCI responses each get their own event with its own handler
' type.
Partial Public Class Interop
    Partial Public Class OCI
        Partial Public Class Client

            ''' <summary>
            ''' Sets the size of each read chunk; the shared read buffer is sized from this value.
            ''' </summary>
            Private Const BYTES_TO_READ As Integer = 2048
            ''' <summary>
            ''' Shared, so one count is seen by every Client instance rather than one count per
            ''' object.
            ''' </summary>
            Private Shared BytesRead As Integer
            ''' <summary>
            ''' Shared storage for an exception, so a value set by one instance is visible to all.
            ''' </summary>
            Private Shared socketexception As Exception
            ''' <summary>
            ''' There is one TcpClient for the whole process, because the field is Shared and not
            ''' per instance.
            ''' </summary>
            Private Shared tcpConn As System.Net.Sockets.TcpClient
            ''' <summary>
            ''' Decodes the reads of tcpConn, keeping a character split across two reads.
            ''' </summary>
            Private Shared ReadDecoder As System.Text.Decoder
            ''' <summary>
            ''' This is an instance field, unlike the shared connection fields around it, so each
            ''' Client keeps its own session table.
            ''' </summary>
            Private SessionDT As DataTable
            ''' <summary>
            ''' Public and Shared, so any code can read or set this flag for all instances; it
            ''' starts False until set elsewhere.
            ''' </summary>
            Public Shared isConnected As Boolean = False
            ''' <summary>
            ''' A VB array size gives the upper bound, so this buffer has 2049 elements, indexed 0
            ''' through 2048.
            ''' </summary>
            Private Shared byReadBuffer As Byte() = New Byte(BYTES_TO_READ) {}
            ''' <summary>
            ''' Starts False on every load of the class, before any connect attempt has run.
            ''' </summary>
            Private Shared IsConnectionSuccessful As Boolean = False
            ''' <summary>
            ''' Created unsignaled, so a wait on it blocks until Set is called, and stays passable
            ''' after that until Reset.
            ''' </summary>
            Private Shared TimeoutObject As New System.Threading.ManualResetEvent(False)

            ''' <summary>
            ''' Passes the value straight through to m_r17 with no checks or side effects.
            ''' </summary>
            Public Property R17() As Boolean
                Get
                    Return m_r17
                End Get
                Set(ByVal value As Boolean)
                    m_r17 = value
                End Set
            End Property

            ''' <summary>
            ''' These events are per instance, while the connection they report on is shared by all
            ''' instances.
            ''' </summary>
            Public Event AppError As Interop.OCI.Client.AppErrorEventHandler
            Public Event UserLoggedIn As Interop.OCI.Client.UserLoggedInEventHandler
            Public Event UserLoggedOut As Interop.OCI.Client.UserLoggedOutEventHandler

            'OCI Events
            Public Event UserRemoteOfficeGetResponse As Interop.OCI.Client.UserRemoteOfficeGetResponseEventHandler
            ''' <summary>
            ''' Each response event uses its own delegate type, so a handler's signature matches the
            ''' response it receives.
            ''' </summary>
            Public Event UserDoNotDisturbGetResponse As Interop.OCI.Client.UserDoNotDisturbGetResponseEventHandler
            Public Event UserAnonymousCallRejectionGetResponse As Interop.OCI.Client.UserAnonymousCallRejectionGetResponseEventHandler
            Public Event UserCallForwardingAlwaysGetResponse As Interop.OCI.Client.UserCallForwardingAlwaysGetResponseEventHandler
            Public Event UserCallForwardingBusyGetResponse As Interop.OCI.Client.UserCallForwardingBusyGetResponseEventHandler
            Public Event UserCallForwardingNoAnswerGetResponse13mp16 As Interop.OCI.Client.UserCallForwardingNoAnswerGetResponse13mp16EventHandler
            Public Event UserCallForwardingNotReachableGetResponse As Interop.OCI.Client.UserCallForwardingNotReachableGetResponseEventHandler
            Public Event UserCallWaitingGetResponse17sp4 As Interop.OCI.Client.UserCallWaitingGetResponse17sp4EventHandler
            Public Event UserAutomaticCallbackGetResponse As Interop.OCI.Client.UserAutomaticCallbackGetResponseEventHandler
            Public Event UserCallingLineIDDeliveryBlockingGetResponse As Interop.OCI.Client.UserCallingLineIDDeliveryBlockingGetResponseEventHandler
            Public Event UserExternalCallingLineIDDeliveryGetResponse As Interop.OCI.Client.UserExternalCallingLineIDDeliveryGetResponseEventHandler
            Public Event UserGetListInGroupResponse As Interop.OCI.Client.UserGetListInGroupResponseEventHandler
            Public Event GroupAccessDeviceGetListResponse As Interop.OCI.Client.GroupAccessDeviceGetListResponseEventHandler
            Public Event GroupCallCenterGetInstanceListResponse As Interop.OCI.Client.GroupCallCenterGetInstanceListResponseEventHandler
            Public Event GroupCallCenterGetAgentListResponse As Interop.OCI.Client.GroupCallCenterGetAgentListResponseEventHandler
            Public Event GroupCallCenterGetInstanceStatisticsResponse14sp9 As Interop.OCI.Client.GroupCallCenterGetInstanceStatisticsResponse14sp9EventHandler
            Public Event UserInternalCallingLineIDDeliveryGetResponse As Interop.OCI.Client.UserInternalCallingLineIDDeliveryGetResponseEventHandler
            Public Event UserSimultaneousRingPersonalGetResponse17 As Interop.OCI.Client.UserSimultaneousRingPersonalGetResponse17EventHandler
            Public Event UserBroadWorksAnywhereGetResponse As Interop.OCI.Client.UserBroadWorksAnywhereGetResponseEventHandler
            Public Event UserBroadWorksAnywhereGetPhoneNumberResponse As Interop.OCI.Client.UserBroadWorksAnywhereGetPhoneNumberResponseEventHandler
            Public Event UserVoiceMessagingUserGetVoiceManagementResponse17 As Interop.OCI.Client.UserVoiceMessagingUserGetVoiceManagementResponse17EventHandler
            Public Event UserCommPilotExpressGetResponse As Interop.OCI.Client.UserCommPilotExpressGetResponseEventHandler
            Public Event UserCallCenterGetResponse17 As Interop.OCI.Client.UserCallCenterGetResponse17EventHandler
            Public Event UserModifyResponse16 As Interop.OCI.Client.UserModifyResponse16EventHandler
            Public Event GroupGetListInServiceProviderResponse As Interop.OCI.Client.GroupGetListInServiceProviderResponseEventHandler
            Public Event UserGetRegistrationListResponse As Interop.OCI.Client.UserGetRegistrationListResponseEventHandler
            ''' <summary>
            ''' Declared like the Get responses above it, with its own handler type.
            ''' </summary>
            Public Event UserAnonymousCallRejectionModifyRequestResponse As Interop.OCI.Client.UserAnonymousCallRejectionModifyRequestResponseEventHandler

        End Class
    End Class
End Class
