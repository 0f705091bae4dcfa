Partial Public Class Interop
	Partial Public Class OCI
		Partial Public Class Client
#Region "OCI Events"

			''' <summary>
			''' Each response kind has its own event typed by its own delegate, so a handler must
			''' match that delegate's signature exactly. Changing a delegate's parameters breaks
			''' every subscriber to that event.
			''' </summary>
			Public Event UserCallForwardingAlwaysModifyRequestResponse As UserCallForwardingAlwaysModifyRequestResponseEventHandler

			Public Event UserCallForwardingNoAnswerModifyRequestResponse As UserCallForwardingNoAnswerModifyRequestResponseEventHandler

			Public Event UserCallForwardingBusyModifyRequestResponse As UserCallForwardingBusyModifyRequestResponseEventHandler

			Public Event UserDoNotDisturbModifyRequestResponse As UserDoNotDisturbModifyRequestResponseEventHandler

			Public Event UserCallingLineIDDeliveryBlockingModifyRequestResponse As UserCallingLineIDDeliveryBlockingModifyRequestResponseEventHandler

			Public Event UserCallWaitingModifyRequestResponse As UserCallWaitingModifyRequestResponseEventHandler

			Public Event UserVoiceMessagingUserModifyVoicePortalRequest16Response As UserVoiceMessagingUserModifyVoicePortalRequest16ResponseEventHandler

			Public Event UserCallingNameDeliveryModifyRequestResponse As UserCallingNameDeliveryModifyRequestResponseEventHandler

			Public Event UserCallingNumberDeliveryModifyRequestResponse As UserCallingNumberDeliveryModifyRequestResponseEventHandler

			''' <summary>
			''' Screens that reset a portal passcode react to the server's answer through this
			''' event.
			''' </summary>
			Public Event UserPortalPasscodeModifyRequestResponse As UserPortalPasscodeModifyRequestResponseEventHandler

			Public Event UserCallPoliciesModifyRequestResponse As UserCallPoliciesModifyRequestResponseEventHandler

			Public Event UserHotelingHostModifyRequestResponse As UserHotelingHostModifyRequestResponseEventHandler

			Public Event UserHotelingGuestModifyRequestResponse As UserHotelingGuestModifyRequestResponseEventHandler

			Public Event UserBusyLampFieldModifyRequestResponse As UserBusyLampFieldModifyRequestResponseEventHandler

			Public Event UserVoiceMessagingUserModifyVoiceManagementRequestResponse As UserVoiceMessagingUserModifyVoiceManagementRequestResponseEventHandler

			Public Event UserCallForwardingNotReachableModifyRequestResponse As UserCallForwardingNotReachableModifyRequestResponseEventHandler

			''' <summary>
			''' Suffixes such as 17, 16, 14sp2 and 19 are part of the event names. Handles clauses
			''' and AddHandler calls bind by name, so renaming any public event here breaks every
			''' subscriber to it.
			''' </summary>
			Public Event UserGetResponse17 As UserGetResponse17EventHandler

			Public Event GroupAccessDeviceResetRequestResponse As GroupAccessDeviceResetRequestResponseEventHandler

			Public Event UserVoiceMessagingUserModifyGreetingRequest16Response As UserVoiceMessagingUserModifyGreetingRequest16ResponseEventHandler

			Public Event GroupAccessDeviceGetResponse16 As GroupAccessDeviceGetResponse16EventHandler

			Public Event UserServiceGetAssignmentListRequestResponse As UserServiceGetAssignmentListRequestResponseEventHandler

			Public Event GroupAccessDeviceGetEnhancedConfigurationTypeListResponse As GroupAccessDeviceGetEnhancedConfigurationTypeListResponseEventHandler

			Public Event UserCallPoliciesGetRequest17Response As UserCallPoliciesGetRequest17ResponseEventHandler

			Public Event SystemAccessDeviceTypeGetListResponse As SystemAccessDeviceTypeGetListResponseEventHandler

			Public Event GroupAccessDeviceGetUserListResponse As GroupAccessDeviceGetUserListResponseEventHandler

			Public Event GroupDepartmentGetListRequestResponse As GroupDepartmentGetListRequestResponseEventHandler

			Public Event GroupAutoAttendantGetInstanceListRequestResponse As GroupAutoAttendantGetInstanceListRequestResponseEventHandler

			''' <summary>
			''' Raised with the client and one DataTable. Its columns are named by the reply's
			''' colHeading texts and every cell holds a string. For example, headings name and phone
			''' followed by two rows give a table of two columns and two rows.
			''' </summary>
			Public Event GroupHuntGroupGetInstanceListResponse As GroupHuntGroupGetInstanceListResponseEventHandler

			''' <summary>
			''' Raised with the client, sixteen strings and the agent DataTable. The name, calling
			''' line ID, phone, extension and time zone strings are taken apart from
			''' serviceInstanceProfile. If parsing fails, this event is not raised, but
			''' AppErrorEvent is raised with "XMLProcessing" and the exception message, so listeners
			''' still learn of the failure.
			''' </summary>
			Public Event GroupHuntGroupGetInstanceResponse17 As GroupHuntGroupGetInstanceResponse17EventHandler

			''' <summary>
			''' Raised by Client_GroupCallPickupGetInstanceListRequestResponse with an ArrayList of
			''' instance name strings in reply order. Any of those names can be passed to
			''' GroupCallPickupGetInstanceRequest, whose members then arrive through
			''' GroupCallPickupGetInstancResponse.
			''' </summary>
			Public Event GroupCallPickupGetInstanceListResponse As GroupCallPickupGetInstanceListResponseEventHandler

			''' <summary>
			''' Subscribers must refer to this event by exactly this name, spelling included.
			''' </summary>
			Public Event GroupCallPickupGetInstancResponse As GroupCallPickupGetInstancResponseEventHandler

			''' <summary>
			''' Carries a DataTable named instantGroupCallTable, built by the same heading-then-row
			''' parsing as the hunt group list. The pickup list event carries a plain ArrayList
			''' instead.
			''' </summary>
			Public Event GroupInstantGroupCallGetInstanceListResponse As GroupInstantGroupCallGetInstanceListResponseEventHandler

			''' <summary>
			''' Carries an unnamed DataTable with the fixed columns scheduleName, scheduleType and
			''' scheduleLevel. For example, names A and B, then types T1 and T2, then levels L1 and
			''' L2 give the rows (A, T1, L1) and (B, T2, L2).
			''' </summary>
			Public Event GroupScheduleGetListResponse As GroupScheduleGetListResponseEventHandler

			''' <summary>
			''' Carries an ArrayList of event name strings. Passing one of them, together with the
			''' schedule's name and type, to GroupScheduleGetEventRequest leads to
			''' GroupScheduleGetEventResponse.
			''' </summary>
			Public Event GroupScheduleGetEventListResponse As GroupScheduleGetEventListResponseEventHandler

			''' <summary>
			''' Raised with the client, eight strings and an ArrayList. The recurrence string is the
			''' pattern element's name. For a recurWeekly reply that lists recurInterval and all
			''' seven days, the list holds eight entries, in the order the reply gives them.
			''' </summary>
			Public Event GroupScheduleGetEventResponse As GroupScheduleGetEventResponseEventHandler

			Public Event UserCallingNameDeliveryGetResponse As UserCallingNameDeliveryGetResponseEventHandler

			Public Event UserCallingNumberDeliveryGetResponse As UserCallingNumberDeliveryGetResponseEventHandler

			Public Event UserSharedCallAppearanceGetResponse14sp2 As UserSharedCallAppearanceGetResponse14sp2EventHandler

			Public Event UserBasicCallLogsGetListResponse As UserBasicCallLogsGetListResponseEventHandler

			Public Event UserBroadWorksAnywhereAddPhoneNumberResponse As UserBroadWorksAnywhereAddPhoneNumberResponseEventHandler

			Public Event UserServiceAssignListResponse As UserServiceAssignListResponseEventHandler

			Public Event GroupAccessDeviceCustomTagGetListResponse As GroupAccessDeviceCustomTagGetListResponseEventHandler

			Public Event GroupAccessDeviceCustomTagAddResponse As GroupAccessDeviceCustomTagAddResponseEventHandler

			Public Event GroupCPEConfigRebuildDeviceConfigFileResponse As GroupCPEConfigRebuildDeviceConfigFileResponseEventHandler

			Public Event UserModifyUserIdResponse As UserModifyUserIdResponseEventHandler

			Public Event UserRemoteOfficeModifyResponse As UserRemoteOfficeModifyResponseEventHandler

			Public Event UserSimultaneousRingPersonalModifyResponse As UserSimultaneousRingPersonalModifyResponseEventHandler

			Public Event GroupPortalPasscodeRulesGetResponse19 As GroupPortalPasscodeRulesGetResponse19EventHandler

			''' <summary>
			''' Raised with the client and twenty-two strings, starting with the
			''' serviceInstanceProfile markup. It follows GroupCallCenterGetInstanceRequest17, which
			''' returns a typed Boolean. A parse failure here only reaches Debug.Print and raises no
			''' AppErrorEvent, unlike the hunt group instance reply.
			''' </summary>
			Public Event GroupCallCenterGetInstanceResponse17 As GroupCallCenterGetInstanceResponse17EventHandler

			Public Event GroupCallCenterGetRoutingPolicyResponse As GroupCallCenterGetRoutingPolicyResponseEventHandler

			Public Event GroupCallCenterBouncedCallGetResponse17 As GroupCallCenterBouncedCallGetResponse17EventHandler

			Public Event GroupCallCenterOverflowGetResponse17 As GroupCallCenterOverflowGetResponse17EventHandler

			Public Event GroupCallCenterStrandedCallGetResponse17 As GroupCallCenterStrandedCallGetResponse17EventHandler

			Public Event GroupCallCenterForcedForwardingGetResponse17 As GroupCallCenterForcedForwardingGetResponse17EventHandler
#End Region
		End Class
	End Class
End Class
