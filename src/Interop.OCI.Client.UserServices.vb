' Sends user-level service requests and decodes their replies for the Client part of the OCI
' interop class. Each request function asks XMLResp.OCI to build the request XML from the client's
' Username and xmlns, or from an explicit user name in the overloads. It hands that text to
' SendData and returns True or False from SendData's result. Each Client_ response sub reads the
' named child nodes of a reply into local defaults, then passes the results to Me.Raise with the
' client itself first, so callers get reply data only through raised events. Option Strict Off is
' required because the functions declare no return type, and so return Object, and because several
' handlers assign InnerXml strings straight to Boolean variables.
Option Strict Off

Imports System
Imports System.xml
Imports System.Data


Partial Public Class Interop
    Partial Public Class OCI
        Partial Public Class Client


            '****************************************************************************
            '* UserCommPilotExpressGetRequest (SERVICE PACK: 14.sp2, 15.sp1)
            '* Submit a request to get Communication Pilot Express Profile
            '****************************************************************************

            Private Sub Client_UserCommPilotExpressGetResponse(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                ' Reads a CommPilot Express profile reply into 23 local values and raises
                ' UserCommPilotExpressGetResponseEvent with them. The Try covers the whole body,
                ' so any parse or conversion failure ends the sub silently and no event is raised
                ' for that reply.
                Try
                    ' NONE is kept when no profile element arrives, or when its text matches none
                    ' of the four profiles tested below.
                    Dim profile As OCI.IncomingCallsCommPilotProfile = IncomingCallsCommPilotProfile.NONE
                    ' Every setting starts as an empty string or False, so an element missing from
                    ' the reply reaches the event as "" or False rather than Nothing. Subscribers
                    ' therefore cannot tell an absent setting from a blank one.
                    Dim availableInOffice_additionalPhoneNumberToRing As String = ""
                    Dim availableInOffice_busySetting_action As String = ""
                    Dim availableInOffice_busySetting_forwardingPhoneNumber As String = ""
                    Dim availableInOffice_noAnswerSetting_action As String = ""
                    Dim availableInOffice_noAnswerSetting_forwardingPhoneNumber As String = ""
                    Dim availableOutOfOffice_incomingCalls_action As String = ""
                    Dim availableOutOfOffice_incomingCalls_forwardingPhoneNumber As String = ""
                    ' The Boolean values here and below are filled by assigning InnerXml directly,
                    ' which Option Strict Off turns into a String to Boolean conversion. "true" or
                    ' "false" in any letter case convert, a numeric string gives True unless it is
                    ' zero, and any other text throws, which the Catch swallows so no event is
                    ' raised.
                    Dim availableOutOfOffice_incomingCallNotify_sendEmail As Boolean = False
                    Dim availableOutOfOffice_incomingCallNotify_emailAddress As String = ""
                    Dim busy_incomingCalls_sendCallsToVoiceMailExceptExcludedNumbers As Boolean = False
                    Dim busy_incomingCalls_excludedPhoneNumber01 As String = ""
                    Dim busy_incomingCalls_excludedPhoneNumber02 As String = ""
                    Dim busy_incomingCalls_excludedPhoneNumber03 As String = ""
                    Dim busy_incomingCalls_forwardExcludedNumbersTo As String = ""
                    Dim busy_voiceMailNotify_sendEmail As Boolean = False
                    Dim busy_voiceMailNotify_emailAddress As String = ""
                    Dim unavailable_incomingCalls_sendCallsToVoiceMailExceptExcludedNumbers As Boolean = False
                    Dim unavailable_incomingCalls_excludedPhoneNumber01 As String = ""
                    Dim unavailable_incomingCalls_excludedPhoneNumber02 As String = ""
                    Dim unavailable_incomingCalls_excludedPhoneNumber03 As String = ""
                    Dim unavailable_incomingCalls_forwardExcludedNumbersTo As String = ""
                    Dim unavailable_voiceMailGreeting As String = ""

                    ' Only the direct members of the list are matched by name, and the comparison
                    ' is case-sensitive. If an element appears twice, the later one overwrites
                    ' what the earlier one set, because each case assigns rather than appends.
                    For Each n As System.Xml.XmlNode In nodes
                        Select Case n.Name
                            Case "profile"
                                ' Both sides are upper-cased and the reply text is trimmed, so the
                                ' match ignores letter case and surrounding white space. For
                                ' example, " busy " matches the string form of Busy whatever case
                                ' stringValueOf returns for it.
                                Dim value As String = n.InnerXml.Trim()
                                Select Case value.ToUpper
                                    ' VB allows non-constant Case expressions, so each enum's
                                    ' string form is computed again on every reply. The first
                                    ' equal case wins, and a value equal to none of them leaves
                                    ' profile at NONE.
                                    Case EnumUtils.stringValueOf(IncomingCallsCommPilotProfile.Available_In_Office).ToUpper()
                                        profile = IncomingCallsCommPilotProfile.Available_In_Office
                                    Case EnumUtils.stringValueOf(IncomingCallsCommPilotProfile.Available_Out_Of_Office).ToUpper()
                                        profile = IncomingCallsCommPilotProfile.Available_Out_Of_Office

                                    Case EnumUtils.stringValueOf(IncomingCallsCommPilotProfile.Busy).ToUpper()
                                        profile = IncomingCallsCommPilotProfile.Busy

                                    Case EnumUtils.stringValueOf(IncomingCallsCommPilotProfile.Unavailable).ToUpper()
                                        profile = IncomingCallsCommPilotProfile.Unavailable
                                End Select

                            ' The section is walked one child at a time and each child is matched
                            ' by name. Children with names not listed here are skipped without
                            ' error.
                            Case "availableInOffice"
                                Dim xnlAvailableInOffice As System.Xml.XmlNodeList = n.ChildNodes
                                For Each nAvailableInOffice As System.Xml.XmlNode In xnlAvailableInOffice
                                    Select Case nAvailableInOffice.Name
                                        Case "additionalPhoneNumberToRing"
                                            ' InnerXml returns markup, not plain text, so an
                                            ' escaped character such as & arrives as "&amp;", and
                                            ' any child elements arrive as their tags. The same
                                            ' holds for every value read in this file.
                                            availableInOffice_additionalPhoneNumberToRing = nAvailableInOffice.InnerXml

                                        Case "busySetting"
                                            ' SelectSingleNode with a bare name looks only at
                                            ' direct children with that name and returns Nothing
                                            ' when there is none, which is why each result is
                                            ' tested before use. If several children share the
                                            ' name, the first one in document order is used.
                                            Dim nBusySetting As System.Xml.XmlNode = nAvailableInOffice.SelectSingleNode("action")
                                            If Not nBusySetting Is Nothing Then
                                                availableInOffice_busySetting_action = nBusySetting.InnerXml
                                            End If

                                            ' The variable is reused for the second lookup and
                                            ' must be tested again, since action may be present
                                            ' while forwardingPhoneNumber is not.
                                            nBusySetting = nAvailableInOffice.SelectSingleNode("forwardingPhoneNumber")
                                            If Not nBusySetting Is Nothing Then
                                                availableInOffice_busySetting_forwardingPhoneNumber = nBusySetting.InnerXml
                                            End If

                                        Case "noAnswerSetting"
                                            ' Same layout as busySetting, but the results go into
                                            ' the noAnswerSetting values. Only the local variable
                                            ' name is shared with the branch above, not any data.
                                            Dim nBusySetting As System.Xml.XmlNode = nAvailableInOffice.SelectSingleNode("action")
                                            If Not nBusySetting Is Nothing Then
                                                availableInOffice_noAnswerSetting_action = nBusySetting.InnerXml
                                            End If

                                            nBusySetting = nAvailableInOffice.SelectSingleNode("forwardingPhoneNumber")
                                            If Not nBusySetting Is Nothing Then
                                                availableInOffice_noAnswerSetting_forwardingPhoneNumber = nBusySetting.InnerXml
                                            End If
                                    End Select
                                Next

                            ' The out-of-office section holds two groups: incomingCalls with an
                            ' action and forwarding number, and incomingCallNotify with an email
                            ' flag and address.
                            Case "availableOutOfOffice"
                                Dim xnlAvailableOutOfOffice As System.Xml.XmlNodeList = n.ChildNodes
                                For Each nAvailableOutOfOffice As System.Xml.XmlNode In xnlAvailableOutOfOffice
                                    Select Case nAvailableOutOfOffice.Name
                                        Case "incomingCalls"

                                            ' Both children of incomingCalls are optional; a
                                            ' missing one leaves its value at the empty default
                                            ' from the declarations.
                                            Dim nIncomingCalls As System.Xml.XmlNode = nAvailableOutOfOffice.SelectSingleNode("action")
                                            If Not nIncomingCalls Is Nothing Then
                                                availableOutOfOffice_incomingCalls_action = nIncomingCalls.InnerXml
                                            End If

                                            nIncomingCalls = nAvailableOutOfOffice.SelectSingleNode("forwardingPhoneNumber")
                                            If Not nIncomingCalls Is Nothing Then
                                                availableOutOfOffice_incomingCalls_forwardingPhoneNumber = nIncomingCalls.InnerXml
                                            End If

                                        Case "incomingCallNotify"
                                            Dim nIncomingCallNotify As System.Xml.XmlNode = nAvailableOutOfOffice.SelectSingleNode("sendEmail")
                                            If Not nIncomingCallNotify Is Nothing Then
                                                ' The email flag text becomes a Boolean by implicit
                                                ' conversion, under the rules noted at the
                                                ' declarations, and an unconvertible value aborts
                                                ' the whole handler.
                                                availableOutOfOffice_incomingCallNotify_sendEmail = nIncomingCallNotify.InnerXml
                                            End If

                                            nIncomingCallNotify = nAvailableOutOfOffice.SelectSingleNode("emailAddress")
                                            If Not nIncomingCallNotify Is Nothing Then
                                                availableOutOfOffice_incomingCallNotify_emailAddress = nIncomingCallNotify.InnerXml
                                            End If

                                    End Select
                                Next

                            ' busy and unavailable share one incomingCalls layout: a voicemail
                            ' flag, three fixed excluded-number slots and a forwarding target.
                            ' Each is looked up on its own, so any subset may be present.
                            Case "busy"
                                Dim xnlBusy As System.Xml.XmlNodeList = n.ChildNodes
                                For Each nBusy As System.Xml.XmlNode In xnlBusy
                                    Select Case nBusy.Name
                                        Case "incomingCalls"
                                            Dim nBusyIncomingCalls As System.Xml.XmlNode = nBusy.SelectSingleNode("sendCallsToVoiceMailExceptExcludedNumbers")
                                            If Not nBusyIncomingCalls Is Nothing Then
                                                busy_incomingCalls_sendCallsToVoiceMailExceptExcludedNumbers = nBusyIncomingCalls.InnerXml
                                            End If

                                            ' Slots are found by exact name from 01 to 03. An
                                            ' element with any other number in its name matches no
                                            ' lookup and is ignored.
                                            nBusyIncomingCalls = nBusy.SelectSingleNode("excludedPhoneNumber01")
                                            If Not nBusyIncomingCalls Is Nothing Then
                                                busy_incomingCalls_excludedPhoneNumber01 = nBusyIncomingCalls.InnerXml
                                            End If

                                            nBusyIncomingCalls = nBusy.SelectSingleNode("excludedPhoneNumber02")
                                            If Not nBusyIncomingCalls Is Nothing Then
                                                busy_incomingCalls_excludedPhoneNumber02 = nBusyIncomingCalls.InnerXml
                                            End If

                                            nBusyIncomingCalls = nBusy.SelectSingleNode("excludedPhoneNumber03")
                                            If Not nBusyIncomingCalls Is Nothing Then
                                                busy_incomingCalls_excludedPhoneNumber03 = nBusyIncomingCalls.InnerXml
                                            End If

                                            nBusyIncomingCalls = nBusy.SelectSingleNode("forwardExcludedNumbersTo")
                                            If Not nBusyIncomingCalls Is Nothing Then
                                                busy_incomingCalls_forwardExcludedNumbersTo = nBusyIncomingCalls.InnerXml
                                            End If

                                        ' voiceMailNotify pairs a send-email flag with the address
                                        ' to notify, both read from direct children and both
                                        ' optional.
                                        Case "voiceMailNotify"
                                            Dim nBusyVoiceMailNotify As System.Xml.XmlNode = nBusy.SelectSingleNode("sendEmail")
                                            If Not nBusyVoiceMailNotify Is Nothing Then
                                                busy_voiceMailNotify_sendEmail = nBusyVoiceMailNotify.InnerXml
                                            End If

                                            nBusyVoiceMailNotify = nBusy.SelectSingleNode("emailAddress")
                                            If Not nBusyVoiceMailNotify Is Nothing Then
                                                busy_voiceMailNotify_emailAddress = nBusyVoiceMailNotify.InnerXml
                                            End If

                                    End Select
                                Next

                            ' Mirrors the busy branch but fills its own separate set of values,
                            ' and adds a voiceMailGreeting read directly from a child of
                            ' unavailable.
                            Case "unavailable"
                                Dim xnlUnavailable As System.Xml.XmlNodeList = n.ChildNodes
                                For Each nUnavailable As System.Xml.XmlNode In xnlUnavailable
                                    Select Case nUnavailable.Name
                                        Case "incomingCalls"
                                            ' As in the busy branch, an unconvertible flag text
                                            ' throws here and the Catch drops the whole reply,
                                            ' including values already parsed.
                                            Dim nUnavailableIncomingCalls As System.Xml.XmlNode = nUnavailable.SelectSingleNode("sendCallsToVoiceMailExceptExcludedNumbers")
                                            If Not nUnavailableIncomingCalls Is Nothing Then
                                                unavailable_incomingCalls_sendCallsToVoiceMailExceptExcludedNumbers = nUnavailableIncomingCalls.InnerXml
                                            End If

                                            nUnavailableIncomingCalls = nUnavailable.SelectSingleNode("excludedPhoneNumber01")
                                            If Not nUnavailableIncomingCalls Is Nothing Then
                                                unavailable_incomingCalls_excludedPhoneNumber01 = nUnavailableIncomingCalls.InnerXml
                                            End If

                                            nUnavailableIncomingCalls = nUnavailable.SelectSingleNode("excludedPhoneNumber02")
                                            If Not nUnavailableIncomingCalls Is Nothing Then
                                                unavailable_incomingCalls_excludedPhoneNumber02 = nUnavailableIncomingCalls.InnerXml
                                            End If

                                            nUnavailableIncomingCalls = nUnavailable.SelectSingleNode("excludedPhoneNumber03")
                                            If Not nUnavailableIncomingCalls Is Nothing Then
                                                unavailable_incomingCalls_excludedPhoneNumber03 = nUnavailableIncomingCalls.InnerXml
                                            End If

                                            nUnavailableIncomingCalls = nUnavailable.SelectSingleNode("forwardExcludedNumbersTo")
                                            If Not nUnavailableIncomingCalls Is Nothing Then
                                                unavailable_incomingCalls_forwardExcludedNumbersTo = nUnavailableIncomingCalls.InnerXml
                                            End If

                                        ' Unlike the other settings, the greeting is a direct
                                        ' child of unavailable, so its InnerXml is taken without a
                                        ' further SelectSingleNode lookup.
                                        Case "voiceMailGreeting"
                                            unavailable_voiceMailGreeting = nUnavailable.InnerXml

                                    End Select
                                Next

                        End Select
                    Next

                    ' The array is positional, so its order carries the meaning: Me at index 0,
                    ' profile at index 1, then the 22 settings in declaration order. Any change to
                    ' this order must be matched wherever the event's arguments are unpacked. The
                    ' event is raised only once every node has been parsed.
                    Me.Raise(UserCommPilotExpressGetResponseEvent, New Object() {Me, _
                        profile, _
                        availableInOffice_additionalPhoneNumberToRing, _
                        availableInOffice_busySetting_action, _
                        availableInOffice_busySetting_forwardingPhoneNumber, _
                        availableInOffice_noAnswerSetting_action, _
                        availableInOffice_noAnswerSetting_forwardingPhoneNumber, _
                        availableOutOfOffice_incomingCalls_action, _
                        availableOutOfOffice_incomingCalls_forwardingPhoneNumber, _
                        availableOutOfOffice_incomingCallNotify_sendEmail, _
                        availableOutOfOffice_incomingCallNotify_emailAddress, _
                        busy_incomingCalls_sendCallsToVoiceMailExceptExcludedNumbers, _
                        busy_incomingCalls_excludedPhoneNumber01, _
                        busy_incomingCalls_excludedPhoneNumber02, _
                        busy_incomingCalls_excludedPhoneNumber03, _
                        busy_incomingCalls_forwardExcludedNumbersTo, _
                        busy_voiceMailNotify_sendEmail, _
                        busy_voiceMailNotify_emailAddress, _
                        unavailable_incomingCalls_sendCallsToVoiceMailExceptExcludedNumbers, _
                        unavailable_incomingCalls_excludedPhoneNumber01, _
                        unavailable_incomingCalls_excludedPhoneNumber02, _
                        unavailable_incomingCalls_excludedPhoneNumber03, _
                        unavailable_incomingCalls_forwardExcludedNumbersTo, _
                        unavailable_voiceMailGreeting})
                Catch e As Exception
                End Try
            End Sub

            '****************************************************************************
            '* UserExternalCallingLineIDDeliveryGetRequest (SERVICE PACK: 9.sp5, 12.sp1, 13.sp1, 14.sp1, 14.sp2, 15.sp1)
            '* Submit a request to retrieve a User's External Calling Line ID Delivery service status.
            '****************************************************************************

            Public Function UserExternalCallingLineIDDeliveryGetRequest()
                ' Builds the request text for the client's own Username and sends it. The function
                ' has no declared type, so it returns a boxed True when SendData reports success
                ' and a boxed False otherwise. The requested settings themselves are not returned
                ' here.
                Dim FullRequest As String = XMLResp.OCI.UserExternalCallingLineIDDeliveryGetRequest(Username, xmlns)


                'Send the content to the server  
                If (SendData(FullRequest)) Then
                    Return True
                Else
                    Return False
                End If
            End Function

            '****************************************************************************
            '* UserExternalCallingLineIDDeliveryModifyRequest (SERVICE PACK: 9.sp5, 12.sp1, 13.sp1, 14.sp1, 14.sp2, 15.sp1)
            '* Submit a request to modify the External Calling Line ID Delivery Settings.
            '****************************************************************************
            Public Function UserExternalCallingLineIDDeliveryModifyRequest(ByVal isActive As Boolean)
                ' isActive is passed through to XMLResp.OCI to be written into the request. This
                ' function does not wait for or read any reply.
                Dim FullRequest As String = XMLResp.OCI.UserExternalCallingLineIDDeliveryModifyRequest(Username, xmlns, isActive)


                'Send the content to the server  
                If (SendData(FullRequest)) Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' Reads the isActive flag from the reply and raises
            ''' UserExternalCallingLineIDDeliveryGetResponseEvent with the client and that flag.
            ''' SessionID is not used, and a reply without an isActive element raises False.
            ''' </summary>
            Private Sub Client_UserExternalCallingLineIDDeliveryGetResponse(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    Dim isActive As Boolean = False

                    For Each n As System.Xml.XmlNode In nodes
                        Select Case n.Name
                            Case "isActive"
                                ' Plain assignment relies on Option Strict Off for the String to
                                ' Boolean conversion and behaves like the CBool used by the
                                ' sibling handlers. Text that is neither a Boolean word nor a
                                ' number throws, and the event is skipped.
                                isActive = n.InnerXml
                        End Select
                    Next

                    Me.Raise(UserExternalCallingLineIDDeliveryGetResponseEvent, New Object() {Me, isActive})
                Catch e As Exception
                End Try
            End Sub

            '****************************************************************************
            '* UserInternalCallingLineIDDeliveryGetRequest (SERVICE PACK: 9.sp5, 12.sp1, 13.sp1, 14.sp1, 14.sp2, 15.sp1)
            '* Submit a request to retrieve a User's Internal Calling Line ID Delivery service status.
            '****************************************************************************

            Public Function UserInternalCallingLineIDDeliveryGetRequest()
                ' Same pattern as the external variant: the request is built for the client's
                ' Username, and the result reflects only whether SendData succeeded.
                Dim FullRequest As String = XMLResp.OCI.UserInternalCallingLineIDDeliveryGetRequest(Username, xmlns)


                'Send the content to the server  
                If (SendData(FullRequest)) Then
                    Return True
                Else
                    Return False
                End If
            End Function

            '****************************************************************************
            '* UserInternalCallingLineIDDeliveryModifyRequest (SERVICE PACK: 9.sp5, 12.sp1, 13.sp1, 14.sp1, 14.sp2, 15.sp1)
            '* Submit a request to modify the Internal Calling Line ID Delivery Settings.
            '****************************************************************************
            Public Function UserInternalCallingLineIDDeliveryModifyRequest(ByVal isActive As Boolean)
                ' isActive is passed into the request text; the result says only whether sending
                ' succeeded, not whether the server applied the change.
                Dim FullRequest As String = XMLResp.OCI.UserInternalCallingLineIDDeliveryModifyRequest(Username, xmlns, isActive)


                'Send the content to the server  
                If (SendData(FullRequest)) Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' Same parsing as the external handler, but it raises
            ''' UserInternalCallingLineIDDeliveryGetResponseEvent, so the two replies must be routed
            ''' to the right handler to reach the right event.
            ''' </summary>
            Private Sub Client_UserInternalCallingLineIDDeliveryGetResponse(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    Dim isActive As Boolean = False

                    For Each n As System.Xml.XmlNode In nodes
                        Select Case n.Name
                            Case "isActive"
                                ' CBool("true") and CBool("1") give True and CBool("0") gives
                                ' False. Any other text throws, so the reply is dropped without an
                                ' event.
                                isActive = CBool(n.InnerXml)
                        End Select
                    Next

                    Me.Raise(UserInternalCallingLineIDDeliveryGetResponseEvent, New Object() {Me, isActive})
                Catch e As Exception
                End Try
            End Sub


            '****************************************************************************
            '* UserSimultaneousRingPersonalGetRequest17 (SERVICE PACK: 14.sp2, 15.sp1, DU 1.1.914.2.sp4, DU 1.1.943.7, DU 1.1.1222.1)
            '* Submit a request to retrieve a User's Personal Simultaneous Ring data.
            '* Replaced by: UserSimultaneousRingPersonalGetRequest18sp2, UserSimultaneousRingPersonalGetRequest19
            '****************************************************************************

            Public Function UserSimultaneousRingPersonalGetRequest17()
                ' Requests the Personal Simultaneous Ring data for the client's Username using the
                ' request format named with 17.
                Dim FullRequest As String = XMLResp.OCI.UserSimultaneousRingPersonalGetRequest17(Username, xmlns)


                'Send the content to the server  
                If (SendData(FullRequest)) Then
                    Return True
                Else
                    Return False
                End If
            End Function

            '****************************************************************************
            '* UserSimultaneousRingPersonalModifyRequest17 (SERVICE PACK: 14.sp2, 15.sp1, DU 1.1.914.2.sp4, DU 1.1.943.7, DU 1.1.1222.1)
            '* Submit a request to modify the User Personal Simultaneous Ring settings.
            '* Replaced by: UserSimultaneousRingPersonalModifyRequest18sp2
            '****************************************************************************
            Public Function UserSimultaneousRingPersonalModifyRequest17(ByVal isActive As Boolean, ByVal doNotRingIfOnCall As Boolean, ByVal numbers As DataTable)
                ' numbers is handed to XMLResp.OCI as it is. The columns it must contain are
                ' decided by that builder; nothing here inspects or validates the table.
                Dim FullRequest As String = XMLResp.OCI.UserSimultaneousRingPersonalModifyRequest17(Username, xmlns, isActive, doNotRingIfOnCall, numbers)


                'Send the content to the server  
                If (SendData(FullRequest)) Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' Overload that builds the same request for the given _Username instead of the
            ''' client's own Username. Both the client Username and the sending path are otherwise
            ''' used the same way as in the version above.
            ''' </summary>
            Public Function UserSimultaneousRingPersonalModifyRequest17(ByVal _Username As String, ByVal isActive As Boolean, ByVal doNotRingIfOnCall As Boolean, ByVal numbers As DataTable)
                Dim FullRequest As String = XMLResp.OCI.UserSimultaneousRingPersonalModifyRequest17(_Username, xmlns, isActive, doNotRingIfOnCall, numbers)


                'Send the content to the server  
                If (SendData(FullRequest)) Then
                    Return True
                Else
                    Return False
                End If
            End Function

            '****************************************************************************
            '* ____________________________________________________________________________
            '* Submit a request to delete phone numbers in the Simultaneous Ring
            '* Personal numbers.
            '****************************************************************************
            Public Function UserSimultaneousRingPersonalDeletePhoneNumberRequest(ByVal numbers_deleted As ArrayList)
                ' The ArrayList of numbers to delete is passed as it is to XMLResp.OCI; this
                ' function adds no checks on its entries.
                Dim FullRequest As String = XMLResp.OCI.UserSimultaneousRingPersonalDeletePhoneNumberRequest(Username, xmlns, numbers_deleted)


                'Send the content to the server  
                If (SendData(FullRequest)) Then
                    Return True
                Else
                    Return False
                End If
            End Function


            ''' <summary>
            ''' Builds a two-column table of simultaneous ring numbers from the reply and raises it
            ''' with isActive and doNotRingIfOnCall. A new table is created on every reply, so the
            ''' event receives an object that no other call shares.
            ''' </summary>
            Private Sub Client_UserSimultaneousRingPersonalGetResponse17(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    Dim isActive As Boolean = False
                    Dim doNotRingIfOnCall As Boolean = False

                    'init data table 
                    Dim tbl As DataTable = New DataTable()
                    ' Columns added by name alone have type String, so the Boolean later stored in
                    ' answerConfirmationRequired is held as the text "True" or "False".
                    tbl.Columns.Add("phoneNumber")
                    tbl.Columns.Add("answerConfirmationRequired")

                    For Each n As System.Xml.XmlNode In nodes
                        Select Case n.Name

                            ' Both flags use CBool, so either one with unconvertible text aborts
                            ' the handler and loses the whole table.
                            Case "isActive"
                                isActive = CBool(n.InnerXml)

                            Case "doNotRingIfOnCall"
                                doNotRingIfOnCall = CBool(n.InnerXml)


                            ' Each simultaneousRingNumber element gives at most one row. Its
                            ' phoneNumber and answerConfirmationRequired children are both
                            ' optional, and a missing flag counts as False.
                            Case "simultaneousRingNumber"
                                Dim tmpPhone As String = ""
                                Dim tmpRequired As Boolean = False

                                Dim tmpNode As System.Xml.XmlNode = n.SelectSingleNode("phoneNumber")
                                If Not tmpNode Is Nothing Then
                                    tmpPhone = tmpNode.InnerXml
                                End If

                                tmpNode = n.SelectSingleNode("answerConfirmationRequired")
                                If Not tmpNode Is Nothing Then
                                    tmpRequired = CBool(tmpNode.InnerXml)
                                End If

                                ' Entries with no phoneNumber, or an empty one, are dropped rather
                                ' than kept as blank rows. For example, an entry holding only
                                ' answerConfirmationRequired set to true adds nothing to the
                                ' table.
                                If tmpPhone.Length > 0 Then
                                    Dim r As DataRow = tbl.NewRow()
                                    ' Cells are set by index, so column 0 must stay phoneNumber
                                    ' and column 1 answerConfirmationRequired, in the order the
                                    ' columns were added above.
                                    r(0) = tmpPhone
                                    r(1) = tmpRequired
                                    tbl.Rows.Add(r)
                                End If

                        End Select
                    Next

                    Me.Raise(UserSimultaneousRingPersonalGetResponse17Event, New Object() {Me, isActive, doNotRingIfOnCall, tbl})
                Catch e As Exception
                End Try
            End Sub

            '****************************************************************************
            '* UserAutomaticCallbackGetRequest (SERVICE PACK: 9.sp5, 13.sp1, 13.sp2, 14.sp2)
            '* Submit a request to retrieve a User's Automatic Callback service status.
            '****************************************************************************

            Public Function UserAutomaticCallbackGetRequest()
                ' Requests the Automatic Callback status for the client's Username and returns
                ' SendData's result as True or False.
                Dim FullRequest As String = XMLResp.OCI.UserAutomaticCallbackGetRequest(Username, xmlns)


                'Send the content to the server  
                If (SendData(FullRequest)) Then
                    Return True
                Else
                    Return False
                End If
            End Function

            '****************************************************************************
            '* UserAutomaticCallbackModifyRequest (SERVICE PACK: 9.sp5, 13.sp1, 13.sp2, 14.sp2)
            '* Submit a request to modify the Automatic Callback Settings.
            '****************************************************************************
            Public Function UserAutomaticCallbackModifyRequest(ByVal isActive As Boolean)
                ' isActive is written into the modify request; the function returns as soon as
                ' SendData does.
                Dim FullRequest As String = XMLResp.OCI.UserAutomaticCallbackModifyRequest(Username, xmlns, isActive)


                'Send the content to the server  
                If (SendData(FullRequest)) Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' Raises UserAutomaticCallbackGetResponseEvent with the isActive flag from the reply,
            ''' or False when the reply has none. A failed conversion raises nothing.
            ''' </summary>
            Private Sub Client_UserAutomaticCallbackGetResponse(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    Dim isActive As Boolean = False

                    For Each n As System.Xml.XmlNode In nodes
                        Select Case n.Name
                            Case "isActive"
                                isActive = CBool(n.InnerXml)
                        End Select
                    Next

                    Me.Raise(UserAutomaticCallbackGetResponseEvent, New Object() {Me, isActive})
                Catch e As Exception
                End Try
            End Sub

            '****************************************************************************
            '* UserCallingLineIDDeliveryBlockingGetRequest (SERVICE PACK: 12.sp1, 14.sp1, 14.sp2, 15.sp1)
            '* Submit a request to get Calling Line ID Delivery Blocking.
            '****************************************************************************

            Public Function UserCallingLineIDDeliveryBlockingGetRequest()
                ' Builds the request for the client's own Username; the overload below sends the
                ' same request for another user name.
                Dim FullRequest As String = XMLResp.OCI.UserCallingLineIDDeliveryBlockingGetRequest(Username, xmlns)


                'Send the content to the server  
                If (SendData(FullRequest)) Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' Same request as above, built for the given _Username, so the client can query a user
            ''' other than its own.
            ''' </summary>
            Public Function UserCallingLineIDDeliveryBlockingGetRequest(ByVal _Username As String)
                Dim FullRequest As String = XMLResp.OCI.UserCallingLineIDDeliveryBlockingGetRequest(_Username, xmlns)


                'Send the content to the server  
                If (SendData(FullRequest)) Then
                    Return True
                Else
                    Return False
                End If
            End Function

            '****************************************************************************
            '* UserCallingLineIDDeliveryBlockingModifyRequest (SERVICE PACK: 12.sp1, 14.sp1, 14.sp2, 15.sp1)
            '* Submit a request to modify the Calling Line ID Delivery Blocking Setting.
            '****************************************************************************

            Public Function UserCallingLineIDDeliveryBlockingModifyRequest(ByVal isActive As Boolean)
                ' Sends the new blocking setting for the client's Username; the overload below
                ' targets an explicit user name.
                Dim FullRequest As String = XMLResp.OCI.UserCallingLineIDDeliveryBlockingModifyRequest(Username, xmlns, isActive)


                'Send the content to the server  
                If (SendData(FullRequest)) Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' Same modify request as above, built for the given _Username instead of the client's
            ''' Username.
            ''' </summary>
            Public Function UserCallingLineIDDeliveryBlockingModifyRequest(ByVal _Username As String, ByVal isActive As Boolean)
                Dim FullRequest As String = XMLResp.OCI.UserCallingLineIDDeliveryBlockingModifyRequest(_Username, xmlns, isActive)


                'Send the content to the server  
                If (SendData(FullRequest)) Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' Raises UserCallingLineIDDeliveryBlockingGetResponseEvent with the isActive flag from
            ''' the reply. It defaults to False, and unconvertible text cancels the event.
            ''' </summary>
            Private Sub Client_UserCallingLineIDDeliveryBlockingGetResponse(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    Dim isActive As Boolean = False

                    For Each n As System.Xml.XmlNode In nodes
                        Select Case n.Name
                            Case "isActive"
                                isActive = CBool(n.InnerXml)
                        End Select
                    Next

                    Me.Raise(UserCallingLineIDDeliveryBlockingGetResponseEvent, New Object() {Me, isActive})
                Catch e As Exception
                End Try
            End Sub

            ''' <summary>
            ''' Acknowledges a modify reply: nodes are never read, and the event carries only the
            ''' client itself. Subscribers learn that a reply came, but nothing about its contents.
            ''' </summary>
            Private Sub Client_UserCallingLineIDDeliveryBlockingModifyRequest(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    Me.Raise(UserCallingLineIDDeliveryBlockingModifyRequestResponseEvent, New Object() {Me})
                Catch e As Exception
                End Try
            End Sub

            '****************************************************************************
            '*UserBroadWorksAnywhereGetRequest(SERVICE PACK: 9.sp5, 12.sp1, 13.sp1, 14.sp1, 14.sp2, 15.sp1)
            '*Submit a request to get a list of BroadWorks Anywhere locations and their parameters.
            '****************************************************************************

            Public Function UserBroadWorksAnywhereGetRequest()
                ' Requests the BroadWorks Anywhere locations for the client's Username; the result
                ' reflects only SendData.
                Dim FullRequest As String = XMLResp.OCI.UserBroadWorksAnywhereGetRequest(Username, xmlns)


                'Send the content to the server  
                If (SendData(FullRequest)) Then
                    Return True
                Else
                    Return False
                End If
            End Function

            '****************************************************************************
            '*UserBroadWorksAnywhereModifyRequest(SERVICE PACK: 9.sp5, 12.sp1, 13.sp1, 14.sp1, 14.sp2, 15.sp1)
            '*Submit a request to update the BroadWorks Anywhere configuration settings.
            '****************************************************************************
            Public Function UserBroadWorksAnywhereModifyRequest(ByVal alertAllLocationsForClickToDialCalls As Boolean)
                ' The single alertAllLocationsForClickToDialCalls flag is the only setting this
                ' request carries.
                Dim FullRequest As String = XMLResp.OCI.UserBroadWorksAnywhereModifyRequest(Username, xmlns, alertAllLocationsForClickToDialCalls)


                'Send the content to the server  
                If (SendData(FullRequest)) Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' Turns a BroadWorks Anywhere reply into a flag plus a table whose columns and rows
            ''' come from the reply itself. It then raises both with the client.
            ''' </summary>
            Private Sub Client_UserBroadWorksAnywhereGetResponse(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    Dim alertAllLocationsForClickToDialCalls As Boolean = False

                    ' The first pass over the nodes picks up only the flag; the table is built in
                    ' a second pass over the same list.
                    For Each n As System.Xml.XmlNode In nodes
                        Select Case n.Name
                            Case "alertAllLocationsForClickToDialCalls"
                                alertAllLocationsForClickToDialCalls = CBool(n.InnerXml)
                        End Select
                    Next


                    'init data table 
                    '------------------------------------------------------------------------
                    Dim tbl As DataTable = New DataTable("userTable")
                    ' Every top-level node is scanned for colHeading and row children, and all of
                    ' them feed one shared table. Headings and rows from different nodes therefore
                    ' end up together, and a node with neither kind of child adds nothing.
                    For Each n As System.Xml.XmlNode In nodes
                        'add column heading
                        '------------------------------------------------------------------------
                        Dim i As Integer, j As Integer
                        For i = 0 To n.ChildNodes.Count - 1
                            Dim nColHeading As System.Xml.XmlNode = n.ChildNodes.Item(i)
                            ' A colHeading child adds a String column named by its text. A heading
                            ' whose name is already in the table makes Columns.Add throw, and the
                            ' Catch then drops the whole reply with no event.
                            If (nColHeading.Name = "colHeading") Then
                                With tbl.Columns
                                    .Add(nColHeading.InnerXml)
                                End With
                            End If

                            'add row
                            '------------------------------------------------------------------------
                            If (nColHeading.Name = "row") Then
                                'add new row to table
                                Dim tblRow As DataRow = tbl.NewRow()

                                'add all column data to this row
                                For j = 0 To nColHeading.ChildNodes.Count - 1
                                    ' Cells are placed by position: the j-th child of a row goes
                                    ' into column j, whatever its element name. For example,
                                    ' headings A then B and a row with children x and y give one
                                    ' row with A = x and B = y. Rows must come after their
                                    ' headings. A row with more cells than there are columns
                                    ' throws and ends the parse, while a row with fewer cells
                                    ' leaves the remaining columns DBNull.
                                    tblRow(j) = nColHeading.ChildNodes.Item(j).InnerXml
                                Next

                                'add to table
                                tbl.Rows.Add(tblRow)
                            End If
                        Next
                    Next


                    ' The flag and table go out together; the table is empty when the reply has no
                    ' colHeading or row children.
                    Me.Raise(UserBroadWorksAnywhereGetResponseEvent, New Object() {Me, alertAllLocationsForClickToDialCalls, tbl})
                Catch e As Exception
                End Try
            End Sub


            '****************************************************************************
            '*UserBroadWorksAnywhereGetPhoneNumberRequest(SERVICE PACK: 9.sp5, 12.sp1, 13.sp1, 14.sp1, 14.sp2, 15.sp1)
            '*Submit a request to get a BroadWorks Anywhere phone number parameters.
            '****************************************************************************
            Public Function UserBroadWorksAnywhereGetPhoneNumberRequest(ByVal phoneNumber As String)
                ' phoneNumber selects which location's parameters are requested for the client's
                ' Username.
                Dim FullRequest As String = XMLResp.OCI.UserBroadWorksAnywhereGetPhoneNumberRequest(Username, xmlns, phoneNumber)


                'Send the content to the server  
                If (SendData(FullRequest)) Then
                    Return True
                Else
                    Return False
                End If
            End Function

            '****************************************************************************
            '*UserBroadWorksAnywhereModifyPhoneNumberRequest(SERVICE PACK: 9.sp5, 12.sp1, 13.sp1, 14.sp1, 14.sp2, 15.sp1)
            '*Submit a request to update a BroadWorks Anywhere phone number.
            '****************************************************************************
            Public Function UserBroadWorksAnywhereModifyPhoneNumberRequest(ByVal phoneNumber As String, _
                                                                    ByVal newPhoneNumber As String, _
                                                                     ByVal description As String, _
                                                                    ByVal isActive As Boolean, _
                                                                    ByVal outboundAlternateNumber As String, _
                                                                    ByVal broadworksCallControl As Boolean, _
                                                                    ByVal useDiversionInhibitor As Boolean, _
                                                                    ByVal answerConfirmationRequired As Boolean)

                ' Arguments go to XMLResp.OCI after Username and xmlns in the same order as this
                ' function's parameters. Adding or reordering a parameter means changing both
                ' signatures together, since every argument here is positional.
                Dim FullRequest As String = XMLResp.OCI.UserBroadWorksAnywhereModifyPhoneNumberRequest(Username, xmlns, phoneNumber, newPhoneNumber, description, isActive, outboundAlternateNumber, broadworksCallControl, useDiversionInhibitor, answerConfirmationRequired)


                'Send the content to the server  
                If (SendData(FullRequest)) Then
                    Return True
                Else
                    Return False
                End If
            End Function


        End Class
    End Class
End Class
