Imports System.Text

''' <summary>
''' Builds request documents as strings and sends nothing itself. The nested CAP class makes
''' client-application messages, several of which read shared Shared fields. The nested OCI class
''' makes stateless command documents. Callers send the returned text and parse any reply elsewhere.
''' Every value is joined in by plain string concatenation, so a value that contains markup
''' characters changes the document's structure. Only the few fields that pass through
''' Security.SecurityElement.Escape are protected from this.
''' </summary>
Public Class XMLResp
    ''' <summary>
    ''' Written by Auth on each call and read only inside Auth, right after it is written. It
    ''' decides whether m_license is switched to the alternative application id. No other method in
    ''' this class consults it.
    ''' </summary>
    Private Shared m_IsClientLicense3 As Boolean = True
    ''' <summary>
    ''' Application id text placed in the applicationId element of every CAP builder except
    ''' serverStatusRequest and infoRequest. It starts as the initial license text. Auth replaces it
    ''' with the alternative literal when it is called with isClientLicense3 = False. Nothing in
    ''' this class ever sets it back, so after one such call a later Auth(True, ...) still sends the
    ''' alternative id for the rest of the process.
    ''' </summary>
    Private Shared m_license As String = "Client License 3"
    ''' <summary>
    ''' Text of the userType attribute shared by the CAP builders. It stays empty until Auth runs,
    ''' so any builder called before Auth writes userType="". Because the field is Shared, every
    ''' caller in the process sees the last value Auth stored, whichever thread stored it.
    ''' </summary>
    Private Shared _usertype As String = ""
    ''' <summary>
    ''' Builds CAP messages: authentication, registration, acknowledgements, call actions, external
    ''' notifications, server status and version queries. Auth must run first in a session. It
    ''' stores the user type and the license choice in Shared fields that RegisterRequest,
    ''' RegisterAcknowledgement, unRegister, CallAction and externalNotify read. serverStatusRequest
    ''' reads only the user type. infoRequest uses no shared state at all.
    ''' </summary>
    Public Class CAP
        ''' <summary>
        ''' The member names go onto the wire unchanged through ToString. Auth stores either
        ''' "CallClient" or "AttendantConsole" in _usertype, and that text becomes the userType
        ''' attribute. Renaming a member therefore changes the protocol text that is sent.
        ''' </summary>
        Public Enum UserType
            CallClient
            AttendantConsole
        End Enum

        ''' <summary>
        ''' First call of a session and the only writer of the shared CAP state. It stores userType
        ''' as text, records the license flag, and may switch m_license. Only then does it build the
        ''' registerAuthentication document. The registerRequest, acknowledgement, logout and
        ''' callAction builders that follow reuse those stored values, so calling them in a
        ''' different order sends empty or stale attributes.
        ''' </summary>
        Public Shared Function Auth(ByVal isClientLicense3 As Boolean, ByVal username As String, ByVal userType As UserType) As String
            Dim query As String
            ' The conversion is stored before the document is built. Later builders rely on the
            ' value kept here, not on their own parameters. For example, Auth(True, "alice",
            ' UserType.AttendantConsole) leaves _usertype = "AttendantConsole" for every later CAP
            ' call.
            _usertype = userType.ToString
            m_IsClientLicense3 = isClientLicense3
            ' Only the False branch changes the license text; True leaves whatever m_license
            ' already holds. A first call with True sends the initial text. A call with False at
            ' any point switches to the alternative id from then on.
            If m_IsClientLicense3 = False Then
                m_license = "CamelonPresence"
            End If
            ' The declaration states ISO-8859-1 encoding. The bytes actually sent depend on how
            ' the caller encodes this string. username goes into the id element without escaping.
            query = "<?xml version=""1.0"" encoding=""ISO-8859-1""?><BroadsoftDocument protocol=""CAP"" version=""17.0""><command commandType=""registerAuthentication""><commandData><user userType=""" & _usertype & """><id>" & username & "</id><applicationId>" & m_license & "</applicationId></user></commandData></command></BroadsoftDocument>"
            Return query
        End Function


        ''' <summary>
        ''' Builds the registerRequest that follows authentication. hash becomes the securePassword
        ''' element and key becomes the key attribute of an empty sessionKey element. Neither value
        ''' is computed here; the caller derives both, presumably from the server's reply to Auth.
        ''' The user type and application id come from the state Auth stored.
        ''' </summary>
        Public Shared Function RegisterRequest(ByVal username As String, ByVal hash As String, ByVal key As String) As String
            Dim query As String

            ' The key is placed inside a double-quoted attribute. A key that contains a double
            ' quote or an ampersand would break the document, so callers must pass it already safe
            ' for an attribute.
            query = "<?xml version=""1.0"" encoding=""ISO-8859-1""?><BroadsoftDocument protocol=""CAP"" version=""17.0""><command commandType=""registerRequest""><commandData><user userType=""" & _usertype & """><id>" & username & "</id><securePassword>" & hash & "</securePassword><applicationId>" & m_license & "</applicationId></user><sessionKey key=""" & key & """/></commandData></command></BroadsoftDocument>"

            Return query
        End Function

        ''' <summary>
        ''' Acknowledges a registerResponse. Here username and UID are carried as the id and userUid
        ''' attributes of the user element, not as child elements as in Auth. The messageName
        ''' attribute names the message being acknowledged, and that name is fixed.
        ''' </summary>
        Public Shared Function RegisterAcknowledgement(ByVal username As String, ByVal UID As String, ByVal key As String) As String
            ' The declaration omits the encoding, unlike Auth and RegisterRequest. The userType
            ' and applicationId still come from the Shared fields, so this must follow Auth to
            ' carry the right values.
            Dim query As String = "<?xml version=""1.0""?><BroadsoftDocument protocol=""CAP"" version=""17.0""><command commandType=""acknowledgement""><commandData><user userType=""" & _usertype & """ userUid=""" & UID & """ id=""" & username & """><message messageName=""registerResponse""/><applicationId>" & m_license & "</applicationId></user></commandData></command></BroadsoftDocument>"

            Return query
        End Function

        ''' <summary>
        ''' Builds the logout message. It uses the acknowledgement command type with a fixed
        ''' userLogoutReason of ClientLogout. The user identity is carried only through the id
        ''' attribute and the Shared user type, so no session key or UID is included.
        ''' </summary>
        Public Shared Function unRegister(ByVal username As String) As String
            Dim query As String
            query = "<?xml version=""1.0""?><BroadsoftDocument protocol=""CAP"" version=""17.0""><command commandType=""acknowledgement""><commandData><user userLogoutReason=""ClientLogout"" userType=""" & _usertype & """ id=""" & username & """><applicationId>" & m_license & "</applicationId></user></commandData></command></BroadsoftDocument>"
            Return query
        End Function

        ''' <summary>
        ''' Builds a callAction document for one action on the user's line. No return type is
        ''' declared, so the string comes back typed as Object. The shape of the action element
        ''' depends on actionType. Types not listed below fall through to a single actionParam built
        ''' from actionParam and actionValue. The listed types ignore actionParam and actionValue
        ''' and read ActionParamArray or nothing at all.
        ''' </summary>
        Public Shared Function CallAction(ByVal username As String, ByVal actionType As Interop.CAP.ActionType, ByVal actionParam As Interop.CAP.ActionParamName, ByVal actionValue As String, ByVal ResponseRequested As Boolean, ByVal ActionParamArray As ArrayList)
            Dim xml As String
            ' Head and footer are shared by every action type. Only the middle action element
            ' varies. The user element opens here with the userType attribute from Auth and closes
            ' in the footer after applicationId.
            Dim xml_head As String = "<?xml version=""1.0""?><BroadsoftDocument protocol=""CAP"" version=""17.0""><command commandType=""callAction""><commandData><user userType=""" & _usertype & """ id=""" & username & """>"
            ' Default action body, used for every type without its own branch below. For example,
            ' actionType Answer with actionParam CallId and actionValue "c1" would yield an action
            ' of type Answer holding one actionParam named CallId with text c1. The enum names are
            ' written as text through ToString.
            Dim xml_action1 As String = "<action actionType=""" & actionType.ToString & """><actionParam actionParamName=""" & actionParam.ToString & """>" & actionValue & "</actionParam></action>"
            Dim xml_footer As String = "<applicationId>" & m_license & "</applicationId></user></commandData></command></BroadsoftDocument>"

            ' Starts from the default. The If blocks below are independent rather than ElseIf.
            ' Since actionType equals at most one of them, at most one replaces xml, and if none
            ' matches the default stays.
            xml = xml_action1
            ' Redial is written as an empty action element with no parameters. Any actionValue or
            ' ActionParamArray passed in is ignored.
            If (actionType = Interop.CAP.ActionType.Redial) Then
                xml = "<action actionType=""Redial""/>"
            End If
            ' The transfer variants below read exactly two entries from ActionParamArray: index 0
            ' becomes the CallId parameter and index 1 the Number parameter. Fewer than two
            ' entries makes the ArrayList indexer throw ArgumentOutOfRangeException, and a Nothing
            ' list throws NullReferenceException.
            If (actionType = Interop.CAP.ActionType.Xfer) Then
                xml = "<action actionType=""" & actionType.ToString & """><actionParam actionParamName=""CallId"">" & ActionParamArray(0).ToString & "</actionParam><actionParam actionParamName=""Number"">" & ActionParamArray(1).ToString & "</actionParam></action>"
            End If
            If (actionType = Interop.CAP.ActionType.XferCC) Then
                xml = "<action actionType=""" & actionType.ToString & """><actionParam actionParamName=""CallId"">" & ActionParamArray(0).ToString & "</actionParam><actionParam actionParamName=""Number"">" & ActionParamArray(1).ToString & "</actionParam></action>"
            End If
            ' XferConsult takes two call identifiers rather than a call and a number. Both
            ' parameters are named CallId, with index 0 written first and index 1 second, so the
            ' server can tell them apart only by order.
            If (actionType = Interop.CAP.ActionType.XferConsult) Then
                xml = "<action actionType=""" & actionType.ToString & """><actionParam actionParamName=""CallId"">" & ActionParamArray(0).ToString & "</actionParam><actionParam actionParamName=""CallId"">" & ActionParamArray(1).ToString & "</actionParam></action>"
            End If
            If (actionType = Interop.CAP.ActionType.XferVM) Then
                xml = "<action actionType=""" & actionType.ToString & """><actionParam actionParamName=""CallId"">" & ActionParamArray(0).ToString & "</actionParam><actionParam actionParamName=""Number"">" & ActionParamArray(1).ToString & "</actionParam></action>"
            End If
            ' Starting a conference also sends two CallId parameters, taken from indexes 0 and 1
            ' in that order. The list must hold at least two items.
            If (actionType = Interop.CAP.ActionType.ConfStart) Then
                xml = "<action actionType=""" & actionType.ToString & """><actionParam actionParamName=""CallId"">" & ActionParamArray(0).ToString & "</actionParam><actionParam actionParamName=""CallId"">" & ActionParamArray(1).ToString & "</actionParam></action>"
            End If

            ' The conference control actions hold, answer and release are sent as bare action
            ' elements with a literal type name. All inputs besides username are ignored for them.
            If (actionType = Interop.CAP.ActionType.ConfHold) Then
                xml = "<action actionType=""ConfHold""/>"
            End If
            If (actionType = Interop.CAP.ActionType.ConfAnswer) Then
                xml = "<action actionType=""ConfAnswer""/>"
            End If
            If (actionType = Interop.CAP.ActionType.ConfRelease) Then
                xml = "<action actionType=""ConfRelease""/>"
            End If

            ' The type attribute here is the literal text "ConferenceUnmute", written out rather
            ' than taken from actionType.ToString. The enum member's own spelling therefore never
            ' reaches the wire for this action.
            If (actionType = Interop.CAP.ActionType.ConferenceUnMute) Then
                xml = "<action actionType=""ConferenceUnmute""/>"
            End If

            ' Parking takes the call at index 0 and the park destination number at index 1, using
            ' the same two-parameter layout as the transfer branches.
            If (actionType = Interop.CAP.ActionType.CallPark) Then
                xml = "<action actionType=""" & actionType.ToString & """><actionParam actionParamName=""CallId"">" & ActionParamArray(0).ToString & "</actionParam><actionParam actionParamName=""Number"">" & ActionParamArray(1).ToString & "</actionParam></action>"
            End If
            ' Here the order is reversed from the transfer branches: index 0 is the dialled Number
            ' and index 1 is written as the DNISNumber parameter.
            If (actionType = Interop.CAP.ActionType.MakeCallAsCC) Then
                xml = "<action actionType=""" & actionType.ToString & """><actionParam actionParamName=""Number"">" & ActionParamArray(0).ToString & "</actionParam><actionParam actionParamName=""DNISNumber"">" & ActionParamArray(1).ToString & "</actionParam></action>"
            End If
            ' Index 0 is the Number and index 1 is a CallId. The caller must put the entries in
            ' this order, since nothing is checked or reordered.
            If (actionType = Interop.CAP.ActionType.MakeAgentEmergencyCall) Then
                xml = "<action actionType=""" & actionType.ToString & """><actionParam actionParamName=""Number"">" & ActionParamArray(0).ToString & "</actionParam><actionParam actionParamName=""CallId"">" & ActionParamArray(1).ToString & "</actionParam></action>"
            End If
            ' Only this branch and the trace branch below carry the responseRequested attribute.
            ' Boolean.ToString is used without lowering, so the attribute reads "True" or "False"
            ' with a capital letter. Index 0 is the call and index 1 the disposition code.
            If (actionType = Interop.CAP.ActionType.TagCallWithDispositionCode) Then
                xml = "<action actionType=""" & actionType.ToString & """ responseRequested=""" & ResponseRequested.ToString & """><actionParam actionParamName=""CallId"">" & ActionParamArray(0).ToString & "</actionParam><actionParam actionParamName=""DispositionCode"">" & ActionParamArray(1).ToString & "</actionParam></action>"
            End If
            ' Reads only index 0, so a list with one entry is enough for this type. It also writes
            ' responseRequested from the Boolean argument.
            If (actionType = Interop.CAP.ActionType.CustOriginatedTraceCall) Then
                xml = "<action actionType=""" & actionType.ToString & """ responseRequested=""" & ResponseRequested.ToString & """><actionParam actionParamName=""CallId"">" & ActionParamArray(0).ToString & "</actionParam></action>"
            End If

            ' The head, the chosen action and the footer always appear in this order. The footer
            ' closes the user element that the head opened.
            Return xml_head & xml & xml_footer

        End Function
        ''' <summary>
        ''' Builds an externalNotify document carrying a third-party message-waiting indicator
        ''' value. thirdPartyMWI goes into the element text without escaping. The clear element is
        ''' added only on request.
        ''' </summary>
        Public Shared Function externalNotify(ByVal username As String, ByVal thirdPartyMWI As String, ByVal clearVMMWI As Boolean) As String
            Dim xml_head As String = "<?xml version=""1.0""?><BroadsoftDocument protocol=""CAP"" version=""17.0""><command commandType=""externalNotify""><commandData><user userType=""" & _usertype & """ id=""" & username & """><thirdPartyMWI>" & thirdPartyMWI & "</thirdPartyMWI>"
            ' An empty clearVMMWI element acts as a flag by its presence alone. It carries no
            ' value.
            Dim xml As String = "<clearVMMWI></clearVMMWI>"
            Dim xml_footer As String = "<applicationId>" & m_license & "</applicationId></user></commandData></command></BroadsoftDocument>"
            ' With clearVMMWI = True the output is head, clear element, footer; with False the
            ' clear element is left out entirely rather than sent as false.
            If clearVMMWI Then
                Return xml_head & xml & xml_footer
            Else
                Return xml_head & xml_footer
            End If
        End Function


        ''' <summary>
        ''' Builds a serverStatusRequest keyed by the user's UID. It reads _usertype but not
        ''' m_license. No return type is declared, so the result is typed Object.
        ''' </summary>
        Public Shared Function serverStatusRequest(ByVal UserID As String)
            ' The applicationId here is the word "Presence", a space and the UserID, instead of
            ' the shared license text. For example, UserID "u42" produces <applicationId>Presence
            ' u42</applicationId>.
            Dim xml As String = "<?xml version=""1.0""?><BroadsoftDocument protocol=""CAP"" version=""17.0""><command commandType=""serverStatusRequest""><commandData><user userType=""" & _usertype & """ userUid=""" & UserID & """><applicationId>Presence " & UserID & "</applicationId></user></commandData></command></BroadsoftDocument>"
            Return xml

        End Function

        ''' <summary>
        ''' Asks for the protocol version. It has no user element and reads none of the Shared
        ''' fields, so it can be sent before Auth. Its declaration states UTF-8, while the other CAP
        ''' messages state ISO-8859-1 or no encoding.
        ''' </summary>
        Public Shared Function infoRequest()
            Dim xml As String = "<?xml version=""1.0"" encoding=""UTF-8""?><BroadsoftDocument protocol=""CAP"" version=""17.0""><command commandType=""infoRequest""><commandData><capVersionRequest/></commandData></command></BroadsoftDocument>"
            Return xml

        End Function


    End Class


    ''' <summary>
    ''' Builds OCI command documents. Every builder wraps one command in the same envelope: the
    ''' declaration, a root element with protocol OCI, a sessionId element, then a command whose
    ''' xsi:type and echo attributes name the request. The parameter called xmlns is never used as a
    ''' namespace; it is always written as the sessionId text, so callers pass their session
    ''' identifier through it. None of these methods keeps state between calls.
    ''' </summary>
    Public Class OCI
#Region "Service Group Constants"
        Public Const cs_Unified_Voice_and_Email_Messaging As String = "Unified Voice and Email Messaging"
        Public Const cs_Deliver_To_Email_Address_Only As String = "Deliver To Email Address Only"

        Public Const cs_Transfer_To_Voice_Mail As String = "Transfer To Voice Mail"
        Public Const cs_Forward As String = "Forward"

        Public Const cs_No_Answer As String = "No Answer"
        Public Const cs_Unavailable As String = "Unavailable"

#End Region


        ''' <summary>
        ''' Login step that sends the user id and a signed password. The signing happens elsewhere
        ''' and arrives here as encryptedPass. The session identifier must be the same one used for
        ''' the earlier AuthenticationRequest, since both put it into sessionId.
        ''' </summary>
        Public Shared Function LoginRequest14sp4(ByVal username As String, ByVal xmlns As String, ByVal encryptedPass As String)
            Dim query As String
            query = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""LoginRequest14sp4"" echo=""LoginRequest14Sp4Impl"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & username & "</userId><signedPassword>" & encryptedPass & "</signedPassword></command></BroadsoftDocument>"
            Return query

        End Function
        ''' <summary>
        ''' First step of the OCI login exchange. It sends only the user id under the session
        ''' identifier. The server's reply presumably supplies what the caller needs to compute the
        ''' signed password passed to LoginRequest14sp4.
        ''' </summary>
        Public Shared Function AuthenticationRequest(ByVal username As String, ByVal xmlns As String)
            Dim query As String
            query = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""AuthenticationRequest"" echo=""AuthenticationRequestImpl"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & username & "</userId></command></BroadsoftDocument>"

            Return query
        End Function

        ''' <summary>
        ''' Fetches a user's profile. This builder and all those that follow end the string with an
        ''' extra double-quote character after the closing root tag, except
        ''' GroupAccessDeviceAddRequest14.
        ''' </summary>
        Public Shared Function UserGetRequest17(ByVal userId As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserGetRequest17"" echo=""UserGetRequest17"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & userId & "</userId></command></BroadsoftDocument>"""
            Return query

        End Function

        ''' <summary>
        ''' Read and modify builders for one service come in pairs. The Get form sends only userId,
        ''' and the Modify form adds the settings that follow it.
        ''' </summary>
        Public Shared Function UserAnonymousCallRejectionGetRequest(ByVal Username As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserAnonymousCallRejectionGetRequest"" echo=""UserAnonymousCallRejectionGetRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & Username & "</userId></command></BroadsoftDocument>"""
            Return query

        End Function

        Public Shared Function UserAnonymousCallRejectionModifyRequest(ByVal Username As String, ByVal xmlns As String, ByVal isActive As Boolean)
            ' Boolean.ToString gives "True" or "False", and ToLower turns it into the lowercase
            ' "true" or "false" used for XML boolean elements. The same conversion appears in
            ' every Modify builder below.
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserAnonymousCallRejectionModifyRequest"" echo=""UserAnonymousCallRejectionModifyRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & Username & "</userId><isActive>" & isActive.ToString.ToLower & "</isActive></command></BroadsoftDocument>"""
            Return query
        End Function


        ''' <summary>
        ''' Reads the always-forward setting for one user. Apart from the type name it matches the
        ''' other single-user Get builders.
        ''' </summary>
        Public Shared Function UserCallForwardingAlwaysGetRequest(ByVal Username As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserCallForwardingAlwaysGetRequest"" echo=""UserCallForwardingAlwaysGetRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & Username & "</userId></command></BroadsoftDocument>"""
            Return query
        End Function

        ''' <summary>
        ''' Modify form for always-forward. An empty or blank forwardToPhoneNumber becomes an
        ''' explicit nil element instead of being left out, which is how these requests express
        ''' clearing a value. A Nothing number throws when GetXMLHandlingOCIEmptyString trims it.
        ''' </summary>
        Public Shared Function UserCallForwardingAlwaysModifyRequest(ByVal Username As String, ByVal xmlns As String, ByVal isActive As Boolean, ByVal forwardToPhoneNumber As String, ByVal isRingSplashActive As Boolean)
            Dim xml_forwardnumber As String = GetXMLHandlingOCIEmptyString("forwardToPhoneNumber", forwardToPhoneNumber)

            ' The element order is fixed: userId, isActive, forwardToPhoneNumber (value or nil),
            ' isRingSplashActive. Moving a fragment changes the element sequence the server
            ' receives.
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserCallForwardingAlwaysModifyRequest"" echo=""UserCallForwardingAlwaysModifyRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & Username & "</userId><isActive>" & isActive.ToString.ToLower & "</isActive>" & xml_forwardnumber & "<isRingSplashActive>" & isRingSplashActive.ToString.ToLower & "</isRingSplashActive></command></BroadsoftDocument>"""
            Return query
        End Function

        ''' <summary>
        ''' Reads the no-answer forwarding settings. The xsi:type carries the release suffix found
        ''' in the method name.
        ''' </summary>
        Public Shared Function UserCallForwardingNoAnswerGetRequest13mp16(ByVal Username As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserCallForwardingNoAnswerGetRequest13mp16"" echo=""UserCallForwardingNoAnswerGetRequest13mp16"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & Username & "</userId></command></BroadsoftDocument>"""
            Return query
        End Function
        ''' <summary>
        ''' First of three overloads sharing the same command type. This one sends all three fields:
        ''' isActive, the forward number or nil, and numberOfRings. The integer is written with
        ''' ToString, so 5 becomes the text 5.
        ''' </summary>
        Public Shared Function UserCallForwardingNoAnswerModifyRequest(ByVal Username As String, ByVal xmlns As String, ByVal isActive As Boolean, ByVal forwardToPhoneNumber As String, ByVal numberOfRings As Integer)
            Dim xml_forwardnumber As String = GetXMLHandlingOCIEmptyString("forwardToPhoneNumber", forwardToPhoneNumber)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserCallForwardingNoAnswerModifyRequest"" echo=""UserCallForwardingNoAnswerModifyRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & Username & "</userId><isActive>" & isActive.ToString.ToLower & "</isActive>" & xml_forwardnumber & "<numberOfRings>" & numberOfRings.ToString & "</numberOfRings></command></BroadsoftDocument>"""
            Return query
        End Function

        ''' <summary>
        ''' Overload without numberOfRings. It sends only the active flag and the forward number,
        ''' with an empty number written as a nil element.
        ''' </summary>
        Public Shared Function UserCallForwardingNoAnswerModifyRequest(ByVal Username As String, ByVal xmlns As String, ByVal isActive As Boolean, ByVal forwardToPhoneNumber As String)
            Dim xml_forwardnumber As String = GetXMLHandlingOCIEmptyString("forwardToPhoneNumber", forwardToPhoneNumber)

            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserCallForwardingNoAnswerModifyRequest"" echo=""UserCallForwardingNoAnswerModifyRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & Username & "</userId><isActive>" & isActive.ToString.ToLower & "</isActive>" & xml_forwardnumber & "</command></BroadsoftDocument>"""
            Return query
        End Function

        ''' <summary>
        ''' Overload that sends only numberOfRings. isActive and forwardToPhoneNumber are absent
        ''' from the document rather than nil, so only the ring count is requested.
        ''' </summary>
        Public Shared Function UserCallForwardingNoAnswerModifyRequest(ByVal Username As String, ByVal xmlns As String, ByVal numberOfRings As Integer)

            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserCallForwardingNoAnswerModifyRequest"" echo=""UserCallForwardingNoAnswerModifyRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & Username & "</userId><numberOfRings>" & numberOfRings.ToString & "</numberOfRings></command></BroadsoftDocument>"""
            Return query
        End Function

        ''' <summary>
        ''' Read and modify builders for busy forwarding. The Modify form sends isActive and the
        ''' forward number, with an empty number written as nil.
        ''' </summary>
        Public Shared Function UserCallForwardingBusyGetRequest(ByVal Username As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserCallForwardingBusyGetRequest"" echo=""UserCallForwardingBusyGetRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & Username & "</userId></command></BroadsoftDocument>"""
            Return query
        End Function
        Public Shared Function UserCallForwardingBusyModifyRequest(ByVal Username As String, ByVal xmlns As String, ByVal isActive As Boolean, ByVal forwardToPhoneNumber As String)
            Dim xml_forwardnumber As String = GetXMLHandlingOCIEmptyString("forwardToPhoneNumber", forwardToPhoneNumber)

            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserCallForwardingBusyModifyRequest"" echo=""UserCallForwardingBusyModifyRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & Username & "</userId><isActive>" & isActive.ToString.ToLower & "</isActive>" & xml_forwardnumber & "</command></BroadsoftDocument>"""
            Return query
        End Function

        ''' <summary>
        ''' Sends only noAnswerNumberOfRings for the voice messaging greeting command. No other
        ''' greeting fields are included. The count is written in plain decimal.
        ''' </summary>
        Public Shared Function UserVoiceMessagingUserModifyGreetingRequest16(ByVal Username As String, ByVal xmlns As String, ByVal noAnswerNumberOfRings As Integer)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserVoiceMessagingUserModifyGreetingRequest16"" echo=""UserVoiceMessagingUserModifyGreetingRequest16"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & Username & "</userId><noAnswerNumberOfRings>" & noAnswerNumberOfRings.ToString & "</noAnswerNumberOfRings></command></BroadsoftDocument>"""
            Return query
        End Function

        ''' <summary>
        ''' Reads the do-not-disturb settings for one user.
        ''' </summary>
        Public Shared Function UserDoNotDisturbGetRequest(ByVal Username As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserDoNotDisturbGetRequest"" echo=""UserDoNotDisturbGetRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & Username & "</userId></command></BroadsoftDocument>"""
            Return query
        End Function
        ''' <summary>
        ''' The second Boolean is written to an element named ringSplash even though the parameter
        ''' is named isRingSplashActive. Both booleans are lowercased.
        ''' </summary>
        Public Shared Function UserDoNotDisturbModifyRequest(ByVal Username As String, ByVal xmlns As String, ByVal isActive As Boolean, ByVal isRingSplashActive As Boolean)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserDoNotDisturbModifyRequest"" echo=""UserDoNotDisturbModifyRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & Username & "</userId><isActive>" & isActive.ToString.ToLower & "</isActive><ringSplash>" & isRingSplashActive.ToString.ToLower & "</ringSplash></command></BroadsoftDocument>"""
            Return query
        End Function

        ''' <summary>
        ''' Reads the profile-based incoming call settings for one user.
        ''' </summary>
        Public Shared Function UserCommPilotExpressGetRequest(ByVal Username As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserCommPilotExpressGetRequest"" echo=""UserCommPilotExpressGetRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & Username & "</userId></command></BroadsoftDocument>"""
            Return query
        End Function
        ''' <summary>
        ''' Builds the profile-based incoming call modify request from many loose arguments. The
        ''' arguments group by prefix into four sections: aio is available in office, aooo available
        ''' out of office, bs busy, una unavailable. The nested element order in the query below
        ''' must match these sections. Optional phone numbers and email addresses go through
        ''' GetXMLHandlingOCIEmptyString, so blanks become nil elements. Action strings and the
        ''' greeting are inserted as given.
        ''' </summary>
        Public Shared Function UserCommPilotExpressModifyRequest(ByVal Username As String, ByVal xmlns As String, ByVal profile As Interop.OCI.IncomingCallsCommPilotProfile, ByVal aio_additionalPhoneNumberToRing As String, ByVal aio_bs_action As String, ByVal aio_bs_forwardingPhoneNumber As String, ByVal aio_nas_action As String, ByVal aio_nas_forwardingPhoneNumber As String, ByVal aooo_ic_action As String, ByVal aooo_ic_forwardingPhoneNumber As String, ByVal aooo_icn_sendEmail As Boolean, ByVal aooo_icn_emailAddress As String, ByVal bs_ic_sendCallsToVoiceMailExceptExcludedNumbers As Boolean, ByVal bs_ic_excludedPhoneNumber01 As String, ByVal bs_ic_excludedPhoneNumber02 As String, ByVal bs_ic_excludedPhoneNumber03 As String, ByVal bs_ic_forwardExcludedNumbersTo As String, ByVal bs_vmn_sendEmail As Boolean, ByVal bs_vmn_emailAddress As String, ByVal una_ic_sendCallsToVoiceMailExceptExcludedNumbers As Boolean, ByVal una_ic_excludedPhoneNumber01 As String, ByVal una_ic_excludedPhoneNumber02 As String, ByVal una_ic_excludedPhoneNumber03 As String, ByVal una_ic_forwardExcludedNumbersTo As String, ByVal una_voiceMailGreeting As String)
            Dim xml_profile As String = ""
            ' The NONE profile value is sent as a nil profile element. Any other value is turned
            ' into its wire text by EnumUtils.stringValueOf, whose mapping lives outside this
            ' class.
            If profile = Interop.OCI.IncomingCallsCommPilotProfile.NONE Then
                xml_profile = "<profile xsi:nil=""true""/>"
            Else
                xml_profile = "<profile>" & EnumUtils.stringValueOf(profile) & "</profile>"
            End If

            ' Each optional value is converted to its element text before the large concatenation.
            ' A Nothing argument here throws NullReferenceException inside
            ' GetXMLHandlingOCIEmptyString, so callers should pass "" for an absent value.
            Dim xml_additionalPhoneNumberToRing As String = GetXMLHandlingOCIEmptyString("additionalPhoneNumberToRing", aio_additionalPhoneNumberToRing)
            Dim xml_aio_bs_forwardingPhoneNumber As String = GetXMLHandlingOCIEmptyString("forwardingPhoneNumber", aio_bs_forwardingPhoneNumber)
            Dim xml_aio_nas_forwardingPhoneNumber As String = GetXMLHandlingOCIEmptyString("forwardingPhoneNumber", aio_nas_forwardingPhoneNumber)
            Dim xml_aooo_forwardingPhoneNumber As String = GetXMLHandlingOCIEmptyString("forwardingPhoneNumber", aooo_ic_forwardingPhoneNumber)
            Dim xml_aooo_icn_emailAddress As String = GetXMLHandlingOCIEmptyString("emailAddress", aooo_icn_emailAddress)
            Dim xml_bs_ic_excludedPhoneNumber01 As String = GetXMLHandlingOCIEmptyString("excludedPhoneNumber01", bs_ic_excludedPhoneNumber01)
            Dim xml_bs_ic_excludedPhoneNumber02 As String = GetXMLHandlingOCIEmptyString("excludedPhoneNumber02", bs_ic_excludedPhoneNumber02)
            Dim xml_bs_ic_excludedPhoneNumber03 As String = GetXMLHandlingOCIEmptyString("excludedPhoneNumber03", bs_ic_excludedPhoneNumber03)
            Dim xml_bs_ic_forwardExcludedNumbersTo As String = GetXMLHandlingOCIEmptyString("forwardExcludedNumbersTo", bs_ic_forwardExcludedNumbersTo)
            Dim xml_bs_vmn_emailAddress As String = GetXMLHandlingOCIEmptyString("emailAddress", bs_vmn_emailAddress)
            Dim xml_una_ic_excludedPhoneNumber01 As String = GetXMLHandlingOCIEmptyString("excludedPhoneNumber01", una_ic_excludedPhoneNumber01)
            Dim xml_una_ic_excludedPhoneNumber02 As String = GetXMLHandlingOCIEmptyString("excludedPhoneNumber02", una_ic_excludedPhoneNumber02)
            Dim xml_una_ic_excludedPhoneNumber03 As String = GetXMLHandlingOCIEmptyString("excludedPhoneNumber03", una_ic_excludedPhoneNumber03)
            Dim xml_una_ic_forwardExcludedNumbersTo As String = GetXMLHandlingOCIEmptyString("forwardExcludedNumbersTo", una_ic_forwardExcludedNumbersTo)

            ' The layout runs as follows. userId and profile come first, then availableInOffice
            ' holding additionalPhoneNumberToRing plus busySetting and noAnswerSetting, each an
            ' action plus an optional forwarding number. availableOutOfOffice holds incomingCalls
            ' and incomingCallNotify. busy holds incomingCalls with three excluded numbers plus
            ' voiceMailNotify. unavailable holds incomingCalls plus voiceMailGreeting.
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserCommPilotExpressModifyRequest"" echo=""UserCommPilotExpressModifyRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & Username & "</userId>" & xml_profile & "<availableInOffice>" & xml_additionalPhoneNumberToRing & "<busySetting><action>" & aio_bs_action & "</action>" & xml_aio_bs_forwardingPhoneNumber & "</busySetting><noAnswerSetting><action>" & aio_nas_action & "</action>" & xml_aio_nas_forwardingPhoneNumber & "</noAnswerSetting></availableInOffice><availableOutOfOffice><incomingCalls><action>" & aooo_ic_action & "</action>" & xml_aooo_forwardingPhoneNumber & "</incomingCalls><incomingCallNotify><sendEmail>" & aooo_icn_sendEmail.ToString.ToLower & "</sendEmail>" & xml_aooo_icn_emailAddress & "</incomingCallNotify></availableOutOfOffice><busy><incomingCalls><sendCallsToVoiceMailExceptExcludedNumbers>" & bs_ic_sendCallsToVoiceMailExceptExcludedNumbers.ToString.ToLower & "</sendCallsToVoiceMailExceptExcludedNumbers>" & xml_bs_ic_excludedPhoneNumber01 & xml_bs_ic_excludedPhoneNumber02 & xml_bs_ic_excludedPhoneNumber03 & xml_bs_ic_forwardExcludedNumbersTo & "</incomingCalls><voiceMailNotify><sendEmail>" & bs_vmn_sendEmail.ToString.ToLower & "</sendEmail>" & xml_bs_vmn_emailAddress & "</voiceMailNotify></busy><unavailable><incomingCalls><sendCallsToVoiceMailExceptExcludedNumbers>" & una_ic_sendCallsToVoiceMailExceptExcludedNumbers.ToString.ToLower & "</sendCallsToVoiceMailExceptExcludedNumbers>" & xml_una_ic_excludedPhoneNumber01 & xml_una_ic_excludedPhoneNumber02 & xml_una_ic_excludedPhoneNumber03 & xml_una_ic_forwardExcludedNumbersTo & "</incomingCalls><voiceMailGreeting>" & una_voiceMailGreeting & "</voiceMailGreeting></unavailable></command></BroadsoftDocument>"""

            Return query
        End Function
        ''' <summary>
        ''' Read and modify builders for external calling line ID delivery. The Modify form carries
        ''' only isActive.
        ''' </summary>
        Public Shared Function UserExternalCallingLineIDDeliveryGetRequest(ByVal Username As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserExternalCallingLineIDDeliveryGetRequest"" echo=""UserExternalCallingLineIDDeliveryGetRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & Username & "</userId></command></BroadsoftDocument>"""
            Return query
        End Function
        Public Shared Function UserExternalCallingLineIDDeliveryModifyRequest(ByVal Username As String, ByVal xmlns As String, ByVal isActive As Boolean)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserExternalCallingLineIDDeliveryModifyRequest"" echo=""UserExternalCallingLineIDDeliveryModifyRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & Username & "</userId><isActive>" & isActive.ToString.ToLower & "</isActive></command></BroadsoftDocument>"""
            Return query
        End Function
        ''' <summary>
        ''' Same pair as above for internal calls. Only the command type names differ.
        ''' </summary>
        Public Shared Function UserInternalCallingLineIDDeliveryGetRequest(ByVal Username As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserInternalCallingLineIDDeliveryGetRequest"" echo=""UserInternalCallingLineIDDeliveryGetRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & Username & "</userId></command></BroadsoftDocument>"""
            Return query
        End Function
        Public Shared Function UserInternalCallingLineIDDeliveryModifyRequest(ByVal Username As String, ByVal xmlns As String, ByVal isActive As Boolean)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserInternalCallingLineIDDeliveryModifyRequest"" echo=""UserInternalCallingLineIDDeliveryModifyRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & Username & "</userId><isActive>" & isActive.ToString.ToLower & "</isActive></command></BroadsoftDocument>"""
            Return query
        End Function

        ''' <summary>
        ''' Reads the personal simultaneous-ring settings, including the ring number list the Modify
        ''' builder rewrites.
        ''' </summary>
        Public Shared Function UserSimultaneousRingPersonalGetRequest17(ByVal Username As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserSimultaneousRingPersonalGetRequest17"" echo=""UserSimultaneousRingPersonalGetRequest17"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & Username & "</userId></command></BroadsoftDocument>"""
            Return query
        End Function
        ''' <summary>
        ''' Builds the simultaneous-ring modify request from a DataTable. Each row must have
        ''' phoneNumber and answerConfirmationRequired columns; a missing column makes the row
        ''' indexer throw ArgumentException. The rows are written in table order.
        ''' </summary>
        Public Shared Function UserSimultaneousRingPersonalModifyRequest17(ByVal Username As String, ByVal xmlns As String, ByVal isActive As Boolean, ByVal doNotRingIfOnCall As Boolean, ByVal numbers As DataTable)
            Dim xml_simultaneousRingNumberList As String = ""

            ' Each row becomes one entry. The confirmation value goes through ToString and
            ' ToLower, so a Boolean True in that column gives "true". A DBNull value gives an
            ' empty string.
            For Each row As DataRow In numbers.Rows
                xml_simultaneousRingNumberList += "<simultaneousRingNumber><phoneNumber>" + row("phoneNumber").ToString + "</phoneNumber><answerConfirmationRequired>" + row("answerConfirmationRequired").ToString.ToLower + " </answerConfirmationRequired></simultaneousRingNumber>"

            Next

            ' An empty table leaves the fragment empty, and then no list element is written at
            ' all, neither empty nor nil. The list wrapper is added only when at least one row
            ' produced text.
            If xml_simultaneousRingNumberList.Trim <> "" Then
                xml_simultaneousRingNumberList = "<simultaneousRingNumberList>" & xml_simultaneousRingNumberList & "</simultaneousRingNumberList>"
            End If

            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserSimultaneousRingPersonalModifyRequest17"" echo=""UserSimultaneousRingPersonalModifyRequest17"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & Username & "</userId><isActive>" & isActive.ToString.ToLower & "</isActive><doNotRingIfOnCall>" & doNotRingIfOnCall.ToString.ToLower & "</doNotRingIfOnCall>" & xml_simultaneousRingNumberList & "</command></BroadsoftDocument>"""
            Return query
        End Function
        ''' <summary>
        ''' Deletes several simultaneous-ring numbers in one document. It writes one complete
        ''' command element per number, all under a single sessionId. Every item in the list must be
        ''' a String, or the For Each cast fails.
        ''' </summary>
        Public Shared Function UserSimultaneousRingPersonalDeletePhoneNumberRequest(ByVal Username As String, ByVal xmlns As String, ByVal numbers_deleted As ArrayList)
            Dim xml_command As String = ""
            For Each item As String In numbers_deleted
                xml_command += "<command xsi:type=""UserSimultaneousRingPersonalDeletePhoneNumberRequest"" echo=""UserSimultaneousRingPersonalDeletePhoneNumberRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & Username & "</userId><phoneNumber>" & item & "</phoneNumber></command>"
            Next

            ' The commands sit directly after sessionId in list order. An empty list yields a
            ' document with a sessionId and no command at all.
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId>" & xml_command & "</BroadsoftDocument>"""
            Return query
        End Function
        ''' <summary>
        ''' Read and modify builders for automatic callback. The Modify form carries only the
        ''' lowercase isActive flag.
        ''' </summary>
        Public Shared Function UserAutomaticCallbackGetRequest(ByVal Username As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserAutomaticCallbackGetRequest"" echo=""UserAutomaticCallbackGetRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & Username & "</userId></command></BroadsoftDocument>"""
            Return query
        End Function
        Public Shared Function UserAutomaticCallbackModifyRequest(ByVal Username As String, ByVal xmlns As String, ByVal isActive As Boolean)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserAutomaticCallbackModifyRequest"" echo=""UserAutomaticCallbackModifyRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & Username & "</userId><isActive>" & isActive.ToString.ToLower & "</isActive></command></BroadsoftDocument>"""
            Return query
        End Function
        ''' <summary>
        ''' Read and modify builders for calling line ID delivery blocking. The Modify form follows
        ''' the same single-flag pattern.
        ''' </summary>
        Public Shared Function UserCallingLineIDDeliveryBlockingGetRequest(ByVal Username As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserCallingLineIDDeliveryBlockingGetRequest"" echo=""UserCallingLineIDDeliveryBlockingGetRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & Username & "</userId></command></BroadsoftDocument>"""
            Return query
        End Function
        Public Shared Function UserCallingLineIDDeliveryBlockingModifyRequest(ByVal Username As String, ByVal xmlns As String, ByVal isActive As Boolean)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserCallingLineIDDeliveryBlockingModifyRequest"" echo=""UserCallingLineIDDeliveryBlockingModifyRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & Username & "</userId><isActive>" & isActive.ToString.ToLower & "</isActive></command></BroadsoftDocument>"""
            Return query
        End Function

        ''' <summary>
        ''' Read and modify builders for the user-level settings of the anywhere service. The Modify
        ''' form writes only alertAllLocationsForClickToDialCalls.
        ''' </summary>
        Public Shared Function UserBroadWorksAnywhereGetRequest(ByVal Username As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserBroadWorksAnywhereGetRequest"" echo=""UserBroadWorksAnywhereGetRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & Username & "</userId></command></BroadsoftDocument>"""
            Return query
        End Function
        Public Shared Function UserBroadWorksAnywhereModifyRequest(ByVal Username As String, ByVal xmlns As String, ByVal alertAllLocationsForClickToDialCalls As Boolean)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserBroadWorksAnywhereModifyRequest"" echo=""UserBroadWorksAnywhereModifyRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & Username & "</userId><alertAllLocationsForClickToDialCalls>" & alertAllLocationsForClickToDialCalls.ToString.ToLower & "</alertAllLocationsForClickToDialCalls></command></BroadsoftDocument>"""
            Return query
        End Function


        ''' <summary>
        ''' Reads one anywhere location, selected by phoneNumber.
        ''' </summary>
        Public Shared Function UserBroadWorksAnywhereGetPhoneNumberRequest(ByVal Username As String, ByVal xmlns As String, ByVal phoneNumber As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserBroadWorksAnywhereGetPhoneNumberRequest"" echo=""UserBroadWorksAnywhereGetPhoneNumberRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & Username & "</userId><phoneNumber>" & phoneNumber & "</phoneNumber></command></BroadsoftDocument>"""
            Return query
        End Function
        ''' <summary>
        ''' Modifies an existing location. phoneNumber selects the entry and newPhoneNumber replaces
        ''' it. description is escaped with SecurityElement.Escape, so an ampersand in it becomes an
        ''' entity reference. An empty outboundAlternateNumber becomes a nil element.
        ''' </summary>
        Public Shared Function UserBroadWorksAnywhereModifyPhoneNumberRequest(ByVal Username As String, ByVal xmlns As String, ByVal phoneNumber As String, ByVal newPhoneNumber As String, ByVal description As String, ByVal isActive As Boolean, ByVal outboundAlternateNumber As String, ByVal broadworksCallControl As Boolean, ByVal useDiversionInhibitor As Boolean, ByVal answerConfirmationRequired As Boolean)
            Dim xml_outboundAlternateNumber As String = GetXMLHandlingOCIEmptyString("outboundAlternateNumber", outboundAlternateNumber)
            ' The booleans are lowercased. Element order after userId is phoneNumber,
            ' newPhoneNumber, description, isActive, outboundAlternateNumber,
            ' broadworksCallControl, useDiversionInhibitor, answerConfirmationRequired.
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserBroadWorksAnywhereModifyPhoneNumberRequest"" echo=""UserBroadWorksAnywhereModifyPhoneNumberRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & Username & "</userId><phoneNumber>" & phoneNumber & "</phoneNumber><newPhoneNumber>" & newPhoneNumber & "</newPhoneNumber><description>" & Security.SecurityElement.Escape(description) & "</description><isActive>" & isActive.ToString.ToLower & "</isActive>" & xml_outboundAlternateNumber & "<broadworksCallControl>" & broadworksCallControl.ToString.ToLower & "</broadworksCallControl><useDiversionInhibitor>" & useDiversionInhibitor.ToString.ToLower & "</useDiversionInhibitor><answerConfirmationRequired>" & answerConfirmationRequired.ToString.ToLower & "</answerConfirmationRequired></command></BroadsoftDocument>"""
            Return query
        End Function
        ''' <summary>
        ''' Removes one location, identified only by the user and the phone number.
        ''' </summary>
        Public Shared Function UserBroadWorksAnywhereDeletePhoneNumberRequest(ByVal Username As String, ByVal xmlns As String, ByVal phoneNumber As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserBroadWorksAnywhereDeletePhoneNumberRequest"" echo=""UserBroadWorksAnywhereDeletePhoneNumberRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & Username & "</userId><phoneNumber>" & phoneNumber & "</phoneNumber></command></BroadsoftDocument>"""
            Return query
        End Function


        ''' <summary>
        ''' Adds a location. Unlike the modify builder, outboundAlternateNumber is written directly,
        ''' so an empty value gives an empty element rather than a nil one. Only description is
        ''' escaped.
        ''' </summary>
        Public Shared Function UserBroadWorksAnywhereAddPhoneNumberRequest(ByVal Username As String, ByVal xmlns As String, ByVal phoneNumber As String, ByVal description As String, ByVal isActive As Boolean, ByVal outboundAlternateNumber As String, ByVal broadworksCallControl As Boolean, ByVal useDiversionInhibitor As Boolean, ByVal answerConfirmationRequired As Boolean)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserBroadWorksAnywhereAddPhoneNumberRequest"" echo=""UserBroadWorksAnywhereAddPhoneNumberRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & Username & "</userId><phoneNumber>" & phoneNumber & "</phoneNumber><description>" & Security.SecurityElement.Escape(description) & "</description><isActive>" & isActive.ToString.ToLower & "</isActive><outboundAlternateNumber>" & outboundAlternateNumber & "</outboundAlternateNumber><broadworksCallControl>" & broadworksCallControl.ToString.ToLower & "</broadworksCallControl><useDiversionInhibitor>" & useDiversionInhibitor.ToString.ToLower & "</useDiversionInhibitor><answerConfirmationRequired>" & answerConfirmationRequired.ToString.ToLower & "</answerConfirmationRequired></command></BroadsoftDocument>"""
            Return query
        End Function

        ''' <summary>
        ''' The xsi:type and echo written here are UserCallWaitingGetRequest, without the suffix
        ''' that appears in the method name.
        ''' </summary>
        Public Shared Function UserCallWaitingGetRequest17sp4(ByVal Username As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserCallWaitingGetRequest"" echo=""UserCallWaitingGetRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & Username & "</userId></command></BroadsoftDocument>"""
            Return query
        End Function
        ''' <summary>
        ''' isActive is a String here, not a Boolean. Its text is lowercased and sent as is, so
        ''' callers must pass "True" or "False" (any case) to get a valid boolean.
        ''' </summary>
        Public Shared Function UserCallWaitingModifyRequest(ByVal Username As String, ByVal xmlns As String, ByVal isActive As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserCallWaitingModifyRequest"" echo=""UserCallWaitingModifyRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & Username & "</userId><isActive>" & isActive.ToString.ToLower & "</isActive></command></BroadsoftDocument>"""
            Return query
        End Function

        ''' <summary>
        ''' Read and modify builders for remote office.
        ''' </summary>
        Public Shared Function UserRemoteOfficeGetRequest(ByVal Username As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserRemoteOfficeGetRequest"" echo=""UserRemoteOfficeGetRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & Username & "</userId></command></BroadsoftDocument>"""
            Return query
        End Function
        ''' <summary>
        ''' Remote office modify. An empty number is left out rather than sent as nil.
        ''' </summary>
        Public Shared Function UserRemoteOfficeModifyRequest(ByVal Username As String, ByVal xmlns As String, ByVal isActive As Boolean, ByVal remoteOfficePhoneNumber As String)
            Dim xml_remoteOfficePhoneNumber As String = ""
            ' VB string comparison treats Nothing as equal to "", so both Nothing and "" skip the
            ' element here without throwing, unlike the GetXMLHandlingOCIEmptyString helper.
            If remoteOfficePhoneNumber <> "" Then
                xml_remoteOfficePhoneNumber = "<remoteOfficePhoneNumber>" & remoteOfficePhoneNumber & "</remoteOfficePhoneNumber>"
            End If

            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserRemoteOfficeModifyRequest"" echo=""UserRemoteOfficeModifyRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & Username & "</userId><isActive>" & isActive.ToString.ToLower & "</isActive>" & xml_remoteOfficePhoneNumber & "</command></BroadsoftDocument>"""
            Return query
        End Function
        ''' <summary>
        ''' Reads the voice management settings that the two Modify overloads below write.
        ''' </summary>
        Public Shared Function UserVoiceMessagingUserGetVoiceManagementRequest17(ByVal Username As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserVoiceMessagingUserGetVoiceManagementRequest17"" echo=""UserVoiceMessagingUserGetVoiceManagementRequest17"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & Username & "</userId></command></BroadsoftDocument>"""
            Return query
        End Function
        ''' <summary>
        ''' Short overload. It sends the active flag, transfer-on-zero, the transfer number (nil
        ''' when blank) and the three redirect flags. Processing mode, email addresses and the
        ''' out-of-primary-zone flag are not included.
        ''' </summary>
        Public Shared Function UserVoiceMessagingUserModifyVoiceManagementRequest(ByVal Username As String, ByVal xmlns As String, ByVal isActive As Boolean, ByVal transferOnZeroToPhoneNumber As Boolean, ByVal transferPhoneNumber As String, ByVal alwaysRedirectToVoiceMail As Boolean, ByVal busyRedirectToVoiceMail As Boolean, ByVal noAnswerRedirectToVoiceMail As Boolean)
            Dim xml_transferPhoneNumber As String = GetXMLHandlingOCIEmptyString("transferPhoneNumber", transferPhoneNumber)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserVoiceMessagingUserModifyVoiceManagementRequest"" echo=""UserVoiceMessagingUserModifyVoiceManagementRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & Username & "</userId><isActive>" & isActive.ToString.ToLower & "</isActive><transferOnZeroToPhoneNumber>" & transferOnZeroToPhoneNumber.ToString.ToLower & "</transferOnZeroToPhoneNumber>" & xml_transferPhoneNumber & "<alwaysRedirectToVoiceMail>" & alwaysRedirectToVoiceMail.ToString.ToLower & "</alwaysRedirectToVoiceMail><busyRedirectToVoiceMail>" & busyRedirectToVoiceMail.ToString.ToLower & "</busyRedirectToVoiceMail><noAnswerRedirectToVoiceMail>" & noAnswerRedirectToVoiceMail.ToString.ToLower & "</noAnswerRedirectToVoiceMail></command></BroadsoftDocument>"""
            Return query
        End Function
        ''' <summary>
        ''' Full overload with the same command type. It adds processing mode, delivery, notify and
        ''' carbon-copy email addresses, the indicator flag and outOfPrimaryZoneRedirectToVoiceMail.
        ''' processing is inserted as given, so it must already be text the server accepts.
        ''' </summary>
        Public Shared Function UserVoiceMessagingUserModifyVoiceManagementRequest(ByVal Username As String, ByVal xmlns As String, ByVal isActive As Boolean, ByVal processing As String, ByVal voiceMessageDeliveryEmailAddress As String, ByVal usePhoneMessageWaitingIndicator As Boolean, ByVal sendVoiceMessageNotifyEmail As Boolean, ByVal voiceMessageNotifyEmailAddress As String, ByVal sendCarbonCopyVoiceMessage As Boolean, ByVal voiceMessageCarbonCopyEmailAddress As String, ByVal transferOnZeroToPhoneNumber As Boolean, ByVal transferPhoneNumber As String, ByVal alwaysRedirectToVoiceMail As Boolean, ByVal busyRedirectToVoiceMail As Boolean, ByVal noAnswerRedirectToVoiceMail As Boolean, ByVal outOfPrimaryZoneRedirectToVoiceMail As Boolean)

            ' Each address and the transfer number become a value element or a nil element. For
            ' example, voiceMessageNotifyEmailAddress = "" yields a nil
            ' voiceMessageNotifyEmailAddress element. The concatenation below then places them
            ' between the boolean flags.
            Dim xml_voiceMessageDeliveryEmailAddress As String = GetXMLHandlingOCIEmptyString("voiceMessageDeliveryEmailAddress", voiceMessageDeliveryEmailAddress)
            Dim xml_voiceMessageNotifyEmailAddress As String = GetXMLHandlingOCIEmptyString("voiceMessageNotifyEmailAddress", voiceMessageNotifyEmailAddress)
            Dim xml_voiceMessageCarbonCopyEmailAddress As String = GetXMLHandlingOCIEmptyString("voiceMessageCarbonCopyEmailAddress", voiceMessageCarbonCopyEmailAddress)
            Dim xml_transferPhoneNumber As String = GetXMLHandlingOCIEmptyString("transferPhoneNumber", transferPhoneNumber)

            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserVoiceMessagingUserModifyVoiceManagementRequest"" echo=""UserVoiceMessagingUserModifyVoiceManagementRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & Username & "</userId><isActive>" & isActive.ToString.ToLower & "</isActive><processing>" & processing & "</processing>" & xml_voiceMessageDeliveryEmailAddress & "<usePhoneMessageWaitingIndicator>" & usePhoneMessageWaitingIndicator.ToString.ToLower & "</usePhoneMessageWaitingIndicator><sendVoiceMessageNotifyEmail>" & sendVoiceMessageNotifyEmail.ToString.ToLower & "</sendVoiceMessageNotifyEmail>" & xml_voiceMessageNotifyEmailAddress & "<sendCarbonCopyVoiceMessage>" & sendCarbonCopyVoiceMessage.ToString.ToLower & "</sendCarbonCopyVoiceMessage>" & xml_voiceMessageCarbonCopyEmailAddress & "<transferOnZeroToPhoneNumber>" & transferOnZeroToPhoneNumber.ToString.ToLower & "</transferOnZeroToPhoneNumber>" & xml_transferPhoneNumber & "<alwaysRedirectToVoiceMail>" & alwaysRedirectToVoiceMail.ToString.ToLower & "</alwaysRedirectToVoiceMail><busyRedirectToVoiceMail>" & busyRedirectToVoiceMail.ToString.ToLower & "</busyRedirectToVoiceMail><noAnswerRedirectToVoiceMail>" & noAnswerRedirectToVoiceMail.ToString.ToLower & "</noAnswerRedirectToVoiceMail><outOfPrimaryZoneRedirectToVoiceMail>" & outOfPrimaryZoneRedirectToVoiceMail.ToString.ToLower & "</outOfPrimaryZoneRedirectToVoiceMail></command></BroadsoftDocument>"""
            Return query
        End Function
        ''' <summary>
        ''' Sends the voice management modify command with only noAnswerRedirectToVoiceMail. Despite
        ''' the method name, the value comes from the Boolean argument, so passing True writes
        ''' "true".
        ''' </summary>
        Public Shared Function VoiceMail_DisableNoAnswer(ByVal Username As String, ByVal xmlns As String, ByVal noAnswerRedirectToVoiceMail As Boolean)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserVoiceMessagingUserModifyVoiceManagementRequest"" echo=""UserVoiceMessagingUserModifyVoiceManagementRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & Username & "</userId><noAnswerRedirectToVoiceMail>" & noAnswerRedirectToVoiceMail.ToString.ToLower & "</noAnswerRedirectToVoiceMail></command></BroadsoftDocument>"""
            Return query
        End Function
        ''' <summary>
        ''' Adds a device to a group. The session identifier comes last in this signature, unlike
        ''' the user-level builders. This is the one OCI builder whose string ends exactly at the
        ''' closing root tag.
        ''' </summary>
        Public Shared Function GroupAccessDeviceAddRequest14(ByVal serviceProviderId As String, ByVal GroupId As String, ByVal deviceName As String, ByVal deviceType As String, ByVal macAddress As String, ByVal customUsername As String, ByVal customPassword As String, ByVal xmlns As String)
            Dim xml_macAddress As String = Nothing
            ' The mac address element is written only for a non-empty value. Otherwise
            ' xml_macAddress stays Nothing, which concatenates as an empty string.
            If macAddress <> "" Then
                xml_macAddress = "<macAddress>" & macAddress & "</macAddress>"
            End If

            Dim xml_credentials As String = Nothing
            ' Custom credentials are added only when customUsername is non-empty, and then
            ' useCustomUserNamePassword is always true. customPassword is used only in that case
            ' and, like the user name, is escaped.
            If (customUsername <> "") Then
                xml_credentials = "<useCustomUserNamePassword>true</useCustomUserNamePassword><accessDeviceCredentials><userName>" & Security.SecurityElement.Escape(customUsername) & "</userName><password>" & Security.SecurityElement.Escape(customPassword) & "</password></accessDeviceCredentials>"
            End If

            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""GroupAccessDeviceAddRequest14"" echo=""GroupAccessDeviceAddRequest14"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><serviceProviderId>" & serviceProviderId & "</serviceProviderId><groupId>" & GroupId & "</groupId><deviceName>" & deviceName & "</deviceName><deviceType>" & deviceType & "</deviceType>" & xml_macAddress & xml_credentials & "</command></BroadsoftDocument>"
            Return query
        End Function
        ''' <summary>
        ''' Lists the devices in a group, identified by service provider and group.
        ''' </summary>
        Public Shared Function GroupAccessDeviceGetListRequest(ByVal serviceProviderId As String, ByVal GroupId As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""GroupAccessDeviceGetListRequest"" echo=""GroupAccessDeviceGetListRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><serviceProviderId>" & serviceProviderId & "</serviceProviderId><groupId>" & GroupId & "</groupId></command></BroadsoftDocument>"""
            Return query
        End Function
        ''' <summary>
        ''' Sends serviceProviderId and groupId under the user-level device file command type. No
        ''' user id is included.
        ''' </summary>
        Public Shared Function UserAccessDeviceFileGetListRequest(ByVal serviceProviderId As String, ByVal GroupId As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserAccessDeviceFileGetListRequest"" echo=""UserAccessDeviceFileGetListRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><serviceProviderId>" & serviceProviderId & "</serviceProviderId><groupId>" & GroupId & "</groupId></command></BroadsoftDocument>"""
            Return query
        End Function
        ''' <summary>
        ''' Lists the users on one named device in a group.
        ''' </summary>
        Public Shared Function GroupAccessDeviceGetUserListRequest(ByVal serviceProviderId As String, ByVal GroupId As String, ByVal deviceName As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""GroupAccessDeviceGetUserListRequest"" echo=""GroupAccessDeviceGetUserListRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><serviceProviderId>" & serviceProviderId & "</serviceProviderId><groupId>" & GroupId & "</groupId><deviceName>" & deviceName & "</deviceName></command></BroadsoftDocument>"""
            Return query
        End Function
        ''' <summary>
        ''' Lists the enhanced configuration types for a group's devices.
        ''' </summary>
        Public Shared Function GroupAccessDeviceGetEnhancedConfigurationTypeListRequest(ByVal serviceProviderId As String, ByVal GroupId As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""GroupAccessDeviceGetEnhancedConfigurationTypeListRequest"" echo=""GroupAccessDeviceGetEnhancedConfigurationTypeListRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><serviceProviderId>" & serviceProviderId & "</serviceProviderId><groupId>" & GroupId & "</groupId></command></BroadsoftDocument>"""
            Return query
        End Function
        ''' <summary>
        ''' System-wide device type list. The command element has no children, only the session
        ''' identifier outside it.
        ''' </summary>
        Public Shared Function SystemAccessDeviceTypeGetListRequest(ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""SystemAccessDeviceTypeGetListRequest"" echo=""SystemAccessDeviceTypeGetListRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""></command></BroadsoftDocument>"""
            Return query
        End Function

        ''' <summary>
        ''' Asks for a rebuild of one device's configuration file, identified by provider, group and
        ''' device name.
        ''' </summary>
        Public Shared Function GroupCPEConfigRebuildDeviceConfigFileRequest(ByVal serviceProviderId As String, ByVal GroupId As String, ByVal deviceName As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""GroupCPEConfigRebuildDeviceConfigFileRequest"" echo=""GroupCPEConfigRebuildDeviceConfigFileRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><serviceProviderId>" & serviceProviderId & "</serviceProviderId><groupId>" & GroupId & "</groupId><deviceName>" & deviceName & "</deviceName></command></BroadsoftDocument>"""
            Return query
        End Function

        ''' <summary>
        ''' Reads the details of one group device.
        ''' </summary>
        Public Shared Function GroupAccessDeviceGetRequest16(ByVal serviceProviderId As String, ByVal GroupId As String, ByVal deviceName As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""GroupAccessDeviceGetRequest16"" echo=""GroupAccessDeviceGetRequest16"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><serviceProviderId>" & serviceProviderId & "</serviceProviderId><groupId>" & GroupId & "</groupId><deviceName>" & deviceName & "</deviceName></command></BroadsoftDocument>"""
            Return query
        End Function

        ''' <summary>
        ''' Lists the custom tags on a device. The Add and Delete builders below use the same device
        ''' key and add tagName and, for Add, tagValue.
        ''' </summary>
        Public Shared Function GroupAccessDeviceCustomTagGetListRequest(ByVal serviceProviderId As String, ByVal groupId As String, ByVal deviceName As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""GroupAccessDeviceCustomTagGetListRequest"" echo=""GroupAccessDeviceCustomTagGetListRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><serviceProviderId>" & serviceProviderId & "</serviceProviderId><groupId>" & groupId & "</groupId><deviceName>" & deviceName & "</deviceName></command></BroadsoftDocument>"""
            Return query
        End Function

        ''' <summary>
        ''' tagName and tagValue go in without escaping, so they must not contain markup characters.
        ''' </summary>
        Public Shared Function GroupAccessDeviceCustomTagAddRequest(ByVal serviceProviderId As String, ByVal groupId As String, ByVal deviceName As String, ByVal tagName As String, ByVal tagValue As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""GroupAccessDeviceCustomTagAddRequest"" echo=""GroupAccessDeviceCustomTagAddRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><serviceProviderId>" & serviceProviderId & "</serviceProviderId><groupId>" & groupId & "</groupId><deviceName>" & deviceName & "</deviceName><tagName>" & tagName & "</tagName><tagValue>" & tagValue & "</tagValue></command></BroadsoftDocument>"""
            Return query
        End Function
        Public Shared Function GroupAccessDeviceCustomTagDeleteListRequest(ByVal serviceProviderId As String, ByVal groupId As String, ByVal deviceName As String, ByVal tagName As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""GroupAccessDeviceCustomTagDeleteListRequest"" echo=""GroupAccessDeviceCustomTagDeleteListRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><serviceProviderId>" & serviceProviderId & "</serviceProviderId><groupId>" & groupId & "</groupId><deviceName>" & deviceName & "</deviceName><tagName>" & tagName & "</tagName></command></BroadsoftDocument>"""
            Return query
        End Function

        ''' <summary>
        ''' Resets one device. The Delete builder below removes it and uses the same key fields.
        ''' </summary>
        Public Shared Function GroupAccessDeviceResetRequest(ByVal serviceProviderId As String, ByVal groupId As String, ByVal deviceName As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""GroupAccessDeviceResetRequest"" echo=""GroupAccessDeviceResetRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><serviceProviderId>" & serviceProviderId & "</serviceProviderId><groupId>" & groupId & "</groupId><deviceName>" & deviceName & "</deviceName></command></BroadsoftDocument>"""
            Return query
        End Function
        Public Shared Function GroupAccessDeviceDeleteRequest(ByVal serviceProviderId As String, ByVal GroupId As String, ByVal deviceName As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""GroupAccessDeviceDeleteRequest"" echo=""GroupAccessDeviceDeleteRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><serviceProviderId>" & serviceProviderId & "</serviceProviderId><groupId>" & GroupId & "</groupId><deviceName>" & deviceName & "</deviceName></command></BroadsoftDocument>"""
            Return query
        End Function


        ''' <summary>
        ''' Assigns a device and line port as the user's endpoint through the user modify command.
        ''' The device level is always Group, and no contact is sent.
        ''' </summary>
        Public Shared Function UserDeviceModify(ByVal userId As String, ByVal deviceName As String, ByVal lineportname As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserModifyRequest16"" echo=""UserModifyRequest16"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & userId & "</userId><endpoint><accessDeviceEndpoint><accessDevice><deviceLevel>Group</deviceLevel><deviceName>" & deviceName & "</deviceName></accessDevice><linePort>" & lineportname & "</linePort></accessDeviceEndpoint></endpoint></command></BroadsoftDocument>"""
            Return query
        End Function

        ''' <summary>
        ''' Sets the user's authentication name and password. Both are escaped with
        ''' SecurityElement.Escape before insertion.
        ''' </summary>
        Public Shared Function UserAuthenticationModifyRequest(ByVal userId As String, ByVal username As String, ByVal password As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserAuthenticationModifyRequest"" echo=""UserAuthenticationModifyRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & userId & "</userId><userName>" & Security.SecurityElement.Escape(username) & "</userName><newPassword>" & Security.SecurityElement.Escape(password) & "</newPassword></command></BroadsoftDocument>"""
            Return query
        End Function
        ''' <summary>
        ''' Sets the portal passcode. The passcode goes in without escaping.
        ''' </summary>
        Public Shared Function UserPortalPasscodeModifyRequest(ByVal userId As String, ByVal passcode As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserPortalPasscodeModifyRequest"" echo=""UserPortalPasscodeModifyRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & userId & "</userId><newPasscode>" & passcode & "</newPasscode></command></BroadsoftDocument>"""
            Return query
        End Function

        ''' <summary>
        ''' Adds a shared call appearance endpoint on a group-level device. contact is optional and
        ''' left out when empty or Nothing. The three flags are lowercased with StrConv, which gives
        ''' the same "true" or "false" text as ToLower.
        ''' </summary>
        Public Shared Function UserSharedCallAppearanceAddEndpointRequest14sp2(ByVal userId As String, ByVal accessDevice As String, ByVal linePort As String, ByVal contact As String, ByVal isActive As Boolean, ByVal allowOrigination As Boolean, ByVal allowTermination As Boolean, ByVal xmlns As String)
            Dim xml_contact As String = Nothing
            ' xml_contact stays Nothing when no contact is given, and Nothing concatenates as an
            ' empty string, so the contact element is simply absent.
            If contact <> "" Then
                xml_contact = "<contact>" & contact & "</contact>"
            End If
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserSharedCallAppearanceAddEndpointRequest14sp2"" echo=""UserSharedCallAppearanceAddEndpointRequest14sp2"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & userId & "</userId><accessDeviceEndpoint><accessDevice><deviceLevel>Group</deviceLevel><deviceName>" & accessDevice & "</deviceName></accessDevice><linePort>" & linePort & "</linePort>" & xml_contact & "</accessDeviceEndpoint><isActive>" & StrConv(isActive.ToString, vbLowerCase) & "</isActive><allowOrigination>" & StrConv(allowOrigination.ToString, vbLowerCase) & "</allowOrigination><allowTermination>" & StrConv(allowTermination.ToString, vbLowerCase) & "</allowTermination></command></BroadsoftDocument>"""
            Return query
        End Function
        ''' <summary>
        ''' Removes one shared call appearance endpoint, identified by user, device (always Group
        ''' level) and line port.
        ''' </summary>
        Public Shared Function UserSharedCallAppearanceDeleteEndpointListRequest14(ByVal userId As String, ByVal accessDevice As String, ByVal linePort As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserSharedCallAppearanceDeleteEndpointListRequest14"" echo=""UserSharedCallAppearanceDeleteEndpointListRequest14"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & userId & "</userId><accessDeviceEndpoint><accessDevice><deviceLevel>Group</deviceLevel><deviceName>" & accessDevice & "</deviceName></accessDevice><linePort>" & linePort & "</linePort></accessDeviceEndpoint></command></BroadsoftDocument>"""
            Return query
        End Function

        ''' <summary>
        ''' Reads a user's shared call appearance settings and endpoints.
        ''' </summary>
        Public Shared Function UserSharedCallAppearanceGetRequest14sp2(ByVal userId As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserSharedCallAppearanceGetRequest14sp2"" echo=""UserSharedCallAppearanceGetRequest14sp2"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & userId & "</userId></command></BroadsoftDocument>"""
            Return query
        End Function

        ''' <summary>
        ''' All settings arrive as Strings. The first four are lowercased, so "True" becomes "true".
        ''' bridgeWarningTone is sent unchanged, and calling ToLower on a Nothing argument throws
        ''' NullReferenceException.
        ''' </summary>
        Public Shared Function UserSharedCallAppearanceModifyRequest(ByVal userId As String, ByVal alertAllAppearancesForClickToDialCalls As String, ByVal allowSCACallRetrieve As String, ByVal multipleCallArrangementIsActive As String, ByVal allowBridgingBetweenLocations As String, ByVal bridgeWarningTone As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserSharedCallAppearanceModifyRequest"" echo=""UserSharedCallAppearanceModifyRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & userId & "</userId><alertAllAppearancesForClickToDialCalls>" & alertAllAppearancesForClickToDialCalls.ToLower & "</alertAllAppearancesForClickToDialCalls><allowSCACallRetrieve>" & allowSCACallRetrieve.ToLower & "</allowSCACallRetrieve><multipleCallArrangementIsActive>" & multipleCallArrangementIsActive.ToLower & "</multipleCallArrangementIsActive><allowBridgingBetweenLocations>" & allowBridgingBetweenLocations.ToLower & "</allowBridgingBetweenLocations><bridgeWarningTone>" & bridgeWarningTone & "</bridgeWarningTone></command></BroadsoftDocument>"""
            Return query
        End Function


        ''' <summary>
        ''' Sends only voicePortalAutoLogin for the voice portal modify command.
        ''' </summary>
        Public Shared Function UserVoiceMessagingUserModifyVoicePortalRequest16(ByVal userId As String, ByVal voicePortalAutoLogin As Boolean, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserVoiceMessagingUserModifyVoicePortalRequest16"" echo=""UserVoiceMessagingUserModifyVoicePortalRequest16"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & userId & "</userId><voicePortalAutoLogin>" & voicePortalAutoLogin.ToString.ToLower & "</voicePortalAutoLogin></command></BroadsoftDocument>"""
            Return query
        End Function

        ''' <summary>
        ''' Reads the not-reachable forwarding settings. The Modify builder below sends isActive and
        ''' a number, or nil when the number is blank.
        ''' </summary>
        Public Shared Function UserCallForwardingNotReachableGetRequest(ByVal Username As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserCallForwardingNotReachableGetRequest"" echo=""UserCallForwardingNotReachableGetRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & Username & "</userId></command></BroadsoftDocument>"""
            Return query
        End Function
        Public Shared Function UserCallForwardingNotReachableModifyRequest(ByVal userId As String, ByVal isActive As Boolean, ByVal forwardToPhoneNumber As String, ByVal xmlns As String)
            Dim xml_forwardnumber As String = GetXMLHandlingOCIEmptyString("forwardToPhoneNumber", forwardToPhoneNumber)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserCallForwardingNotReachableModifyRequest"" echo=""UserCallForwardingNotReachableModifyRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & userId & "</userId><isActive>" & isActive.ToString.ToLower & "</isActive>" & xml_forwardnumber & "</command></BroadsoftDocument>"""
            Return query
        End Function

        ''' <summary>
        ''' Lists the users in a group.
        ''' </summary>
        Public Shared Function UserGetListInGroupRequest(ByVal serviceProviderId As String, ByVal GroupId As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserGetListInGroupRequest"" echo=""UserGetListInGroupRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><serviceProviderId>" & serviceProviderId & "</serviceProviderId><groupId>" & GroupId & "</groupId></command></BroadsoftDocument>"""
            Return query
        End Function
        ''' <summary>
        ''' Lists agents of one call center. The call center is identified by its service user id,
        ''' not by provider and group.
        ''' </summary>
        Public Shared Function GroupCallCenterGetAgentListRequest(ByVal serviceUserId As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""GroupCallCenterGetAgentListRequest"" echo=""GroupCallCenterGetAgentListRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><serviceUserId>" & serviceUserId & "</serviceUserId></command></BroadsoftDocument>"""
            Return query
        End Function
        ''' <summary>
        ''' Lists supervisors of one call center, identified by its service user id.
        ''' </summary>
        Public Shared Function GroupCallCenterGetSupervisorListRequest16(ByVal serviceUserId As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""GroupCallCenterGetSupervisorListRequest16"" echo=""GroupCallCenterGetSupervisorListRequest16"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><serviceUserId>" & serviceUserId & "</serviceUserId></command></BroadsoftDocument>"""
            Return query
        End Function

        ''' <summary>
        ''' Lists call centers in a group. The department filter is optional; an empty or Nothing
        ''' name leaves it out so that no department filter is sent.
        ''' </summary>
        Public Shared Function GroupCallCenterGetInstanceListRequest(ByVal serviceProviderId As String, ByVal GroupId As String, ByVal groupDepartmentName As String, ByVal xmlns As String)
            Dim xml_department As String = ""
            If groupDepartmentName <> "" Then
                xml_department = "<groupDepartmentName>" & groupDepartmentName & "</groupDepartmentName>"
            End If
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""GroupCallCenterGetInstanceListRequest"" echo=""GroupCallCenterGetInstanceListRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><serviceProviderId>" & serviceProviderId & "</serviceProviderId><groupId>" & GroupId & "</groupId>" & xml_department & "</command></BroadsoftDocument>"""
            Return query
        End Function

        ''' <summary>
        ''' Statistics for one call center over a range. rangeStart and rangeEnd are inserted
        ''' verbatim into start and end, so the caller must format them as the server expects.
        ''' </summary>
        Public Shared Function GroupCallCenterGetInstanceStatisticsRequest14sp9(ByVal CallCenterUserID As String, ByVal rangeStart As String, ByVal rangeEnd As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""GroupCallCenterGetInstanceStatisticsRequest14sp9"" echo=""GroupCallCenterGetInstanceStatisticsRequest14sp9"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><serviceUserId>" & CallCenterUserID & "</serviceUserId><statisticsRange><start>" & rangeStart & "</start><end>" & rangeEnd & "</end></statisticsRange></command></BroadsoftDocument>"""
            Return query
        End Function

        ''' <summary>
        ''' Reads one agent's call center settings by user id.
        ''' </summary>
        Public Shared Function UserCallCenterGetRequest17(ByVal AgentID As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserCallCenterGetRequest17"" echo=""UserCallCenterGetRequest17"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & AgentID & "</userId></command></BroadsoftDocument>"""
            Return query
        End Function

        ''' <summary>
        ''' First overload of the user modify builder: it only changes the password. Passing Nothing
        ''' sends a command with userId and no other field.
        ''' </summary>
        Public Shared Function UserModifyRequest16(ByVal UserID As String, ByVal newPassword As String, ByVal xmlns As String)
            Dim xml_password As String = Nothing
            ' The test is against Nothing only. An empty string still produces an empty
            ' newPassword element, unlike the helpers that treat "" as absent.
            If newPassword IsNot Nothing Then
                xml_password = "<newPassword>" & Security.SecurityElement.Escape(newPassword) & "</newPassword>"
            End If
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserModifyRequest16"" echo=""UserModifyRequest16"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & UserID & "</userId>" & xml_password & "</command></BroadsoftDocument>"""
            Return query
        End Function

        ''' <summary>
        ''' Second overload: it sets one address field. The flag chooses which element receives the
        ''' value, and the other element is not sent.
        ''' </summary>
        Public Shared Function UserModifyRequest16(ByVal UserID As String, ByVal emailaddress As String, ByVal yahoo As Boolean, ByVal xmlns As String)
            Dim xml_email As String
            ' With the flag True the value becomes a yahooId element, otherwise an emailAddress
            ' element. For example, ("u1", "a@b", False, sid) writes an emailAddress element
            ' holding a@b.
            If yahoo Then
                xml_email = "<yahooId>" & emailaddress & "</yahooId>"
            Else
                xml_email = "<emailAddress>" & emailaddress & "</emailAddress>"
            End If

            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserModifyRequest16"" echo=""UserModifyRequest16"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & UserID & "</userId>" & xml_email & "</command></BroadsoftDocument>"""
            Return query
        End Function

        ''' <summary>
        ''' Third overload: it sets the name, calling line name, mobile number and email in one
        ''' command. All four name fields are escaped and the number and email are not. Every
        ''' element is always present, so an empty argument sends an empty element.
        ''' </summary>
        Public Shared Function UserModifyRequest16(ByVal UserID As String, ByVal lastName As String, ByVal firstName As String, ByVal callingLineIdLastName As String, ByVal callingLineIdFirstName As String, ByVal mobilePhoneNumber As String, ByVal emailAddress As String, ByVal xmlns As String)

            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserModifyRequest16"" echo=""UserModifyRequest16"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & UserID & "</userId><lastName>" & Security.SecurityElement.Escape(lastName) & "</lastName><firstName>" & Security.SecurityElement.Escape(firstName) & "</firstName><callingLineIdLastName>" & Security.SecurityElement.Escape(callingLineIdLastName) & "</callingLineIdLastName><callingLineIdFirstName>" & Security.SecurityElement.Escape(callingLineIdFirstName) & "</callingLineIdFirstName><mobilePhoneNumber>" & mobilePhoneNumber & "</mobilePhoneNumber><emailAddress>" & emailAddress & "</emailAddress></command></BroadsoftDocument>"""
            Return query
        End Function


        ''' <summary>
        ''' Renames a user. newUserId replaces the id given in UserID.
        ''' </summary>
        Public Shared Function UserModifyUserIdRequest(ByVal UserID As String, ByVal newUserId As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserModifyUserIdRequest"" echo=""UserModifyUserIdRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & UserID & "</userId><newUserId>" & newUserId & "</newUserId></command></BroadsoftDocument>"""
            Return query
        End Function

        ''' <summary>
        ''' Changes or clears a user's endpoint through the user modify command. When unassociate is
        ''' True, an endpoint element marked nil is sent and the device arguments are ignored.
        ''' Otherwise a full access device endpoint is written with the given device level.
        ''' </summary>
        Public Shared Function AccessDeviceEndpointModify(ByVal UserID As String, ByVal unassociate As Boolean, ByVal deviceLevel As String, ByVal deviceName As String, ByVal linePort As String, ByVal contact As String, ByVal xmlns As String)
            Dim xml_contact As String = Nothing
            Dim xml_endpoint As String = Nothing
            If contact <> "" Then
                xml_contact = "<contact>" & contact & "</contact>"
            End If

            ' Passing "" makes GetXMLHandlingOCIEmptyString return a nil endpoint element, which
            ' is how removal of the device association is expressed.
            If unassociate Then
                xml_endpoint = GetXMLHandlingOCIEmptyString("endpoint", "") 'Value is nothing
            Else
                ' The contact element appears inside accessDeviceEndpoint only when contact was
                ' non-empty; otherwise the endpoint ends after linePort.
                xml_endpoint = "<endpoint>" & "<accessDeviceEndpoint>" & "<accessDevice>" & "<deviceLevel>" & deviceLevel & "</deviceLevel>" & "<deviceName>" & deviceName & "</deviceName>" & "</accessDevice>" & "<linePort>" & linePort & "</linePort>" & xml_contact & "</accessDeviceEndpoint>" & "</endpoint>"

            End If
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserModifyRequest16"" echo=""UserModifyRequest16"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"">" & "<userId>" & UserID & "</userId>" & xml_endpoint & "</command></BroadsoftDocument>"""
            Return query
        End Function

        ''' <summary>
        ''' Lists the registrations for one user.
        ''' </summary>
        Public Shared Function UserGetRegistrationListRequest(ByVal userid As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserGetRegistrationListRequest"" echo=""UserGetRegistrationListRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & userid & "</userId></command></BroadsoftDocument>"""
            Return query
        End Function

        ''' <summary>
        ''' Lists the groups under a service provider.
        ''' </summary>
        Public Shared Function GroupGetListInServiceProviderRequest(ByVal serviceProviderId As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""GroupGetListInServiceProviderRequest"" echo=""GroupGetListInServiceProviderRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><serviceProviderId>" & serviceProviderId & "</serviceProviderId></command></BroadsoftDocument>"""
            Return query
        End Function

        ''' <summary>
        ''' Sets calling name delivery separately for external and internal calls. The counterpart
        ''' for calling number delivery follows with the same layout.
        ''' </summary>
        Public Shared Function UserCallingNameDeliveryModifyRequest(ByVal userId As String, ByVal isActiveForExternalCalls As Boolean, ByVal isActiveForInternalCalls As Boolean, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserCallingNameDeliveryModifyRequest"" echo=""UserCallingNameDeliveryModifyRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & userId & "</userId><isActiveForExternalCalls>" & isActiveForExternalCalls.ToString.ToLower & "</isActiveForExternalCalls><isActiveForInternalCalls>" & isActiveForInternalCalls.ToString.ToLower & "</isActiveForInternalCalls></command></BroadsoftDocument>"""
            Return query
        End Function
        Public Shared Function UserCallingNumberDeliveryModifyRequest(ByVal userId As String, ByVal isActiveForExternalCalls As Boolean, ByVal isActiveForInternalCalls As Boolean, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserCallingNumberDeliveryModifyRequest"" echo=""UserCallingNumberDeliveryModifyRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & userId & "</userId><isActiveForExternalCalls>" & isActiveForExternalCalls.ToString.ToLower & "</isActiveForExternalCalls><isActiveForInternalCalls>" & isActiveForInternalCalls.ToString.ToLower & "</isActiveForInternalCalls></command></BroadsoftDocument>"""
            Return query
        End Function


        ''' <summary>
        ''' Reads call policies. The Modify builder below writes the two policy values as strings
        ''' without changing case.
        ''' </summary>
        Public Shared Function UserCallPoliciesGetRequest17(ByVal Username As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserCallPoliciesGetRequest17"" echo=""UserCallPoliciesGetRequest17"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & Username & "</userId></command></BroadsoftDocument>"""
            Return query
        End Function
        Public Shared Function UserCallPoliciesModifyRequest(ByVal userId As String, ByVal redirectedCallsCOLPPrivacy As String, ByVal callBeingForwardedResponseCallType As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserCallPoliciesModifyRequest"" echo=""UserCallPoliciesModifyRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & userId & "</userId><redirectedCallsCOLPPrivacy>" & redirectedCallsCOLPPrivacy.ToString & "</redirectedCallsCOLPPrivacy><callBeingForwardedResponseCallType>" & callBeingForwardedResponseCallType.ToString & "</callBeingForwardedResponseCallType></command></BroadsoftDocument>"""
            Return query
        End Function

        ''' <summary>
        ''' Host-side hoteling settings. The association element here is named
        ''' enforceAssociationLimit, while the guest builder below uses enableAssociationLimit.
        ''' </summary>
        Public Shared Function UserHotelingHostModifyRequest(ByVal userId As String, ByVal isActive As Boolean, ByVal enableAssociationLimit As Boolean, ByVal associationLimitHours As Integer, ByVal accessLevel As String, ByVal xmlns As String)
            Dim xml_association As String = ""
            ' The hours are sent only when the limit is on. For example, (True, 12) writes
            ' enforceAssociationLimit true followed by associationLimitHours 12. With False, only
            ' the flag is sent and the hours are dropped.
            If enableAssociationLimit = True Then
                xml_association = "<enforceAssociationLimit>" & enableAssociationLimit.ToString.ToLower & "</enforceAssociationLimit>" & "<associationLimitHours>" & associationLimitHours.ToString & "</associationLimitHours>"
            Else
                xml_association = "<enforceAssociationLimit>" & enableAssociationLimit.ToString.ToLower & "</enforceAssociationLimit>"
            End If
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserHotelingHostModifyRequest"" echo=""UserHotelingHostModifyRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & userId & "</userId><isActive>" & isActive.ToString.ToLower & "</isActive>" & xml_association & "<accessLevel>" & accessLevel.ToString & "</accessLevel></command></BroadsoftDocument>"""
            Return query
        End Function

        ''' <summary>
        ''' Guest-side hoteling settings. It follows the same hours rule as the host builder and
        ''' adds an optional host user.
        ''' </summary>
        Public Shared Function UserHotelingGuestModifyRequest(ByVal userId As String, ByVal isActive As Boolean, ByVal enableAssociationLimit As Boolean, ByVal associationLimitHours As Integer, ByVal hostUserId As String, ByVal xmlns As String)
            Dim xml_association As String = ""
            If enableAssociationLimit = True Then
                xml_association = "<enableAssociationLimit>" & enableAssociationLimit.ToString.ToLower & "</enableAssociationLimit>" & "<associationLimitHours>" & associationLimitHours.ToString & "</associationLimitHours>"
            Else
                xml_association = "<enableAssociationLimit>" & enableAssociationLimit.ToString.ToLower & "</enableAssociationLimit>"
            End If

            Dim xml_hostuserId As String = ""
            ' The host user id is included only when it has non-space characters. A Nothing value
            ' throws NullReferenceException on Trim.
            If hostUserId.Trim.Length > 0 Then
                xml_hostuserId = "<hostUserId>" & hostUserId & "</hostUserId>"
            End If

            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserHotelingGuestModifyRequest"" echo=""UserHotelingGuestModifyRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & userId & "</userId><isActive>" & isActive.ToString.ToLower & "</isActive>" & xml_association & xml_hostuserId & "</command></BroadsoftDocument>"""
            Return query

        End Function

        ''' <summary>
        ''' Replaces the busy lamp field monitored list. The list URI is always "blf_" followed by
        ''' the user id; for example, user "u1" gets listURI blf_u1.
        ''' </summary>
        Public Shared Function UserBusyLampFieldModifyRequest(ByVal userId As String, ByVal monitoredUserIdList As ArrayList, ByVal xmlns As String)
            Dim xml_monitoredUserIdList As String = ""
            For Each id As String In monitoredUserIdList
                ' The user's own id is skipped, so a list containing only that id produces an
                ' empty fragment. Duplicates in the list are written as many times as they occur.
                If userId <> id Then
                    xml_monitoredUserIdList += "<userId>" & id & "</userId>"
                End If
            Next

            ' The fragment already holds userId elements and is wrapped by the helper. An empty
            ' fragment therefore becomes a nil monitoredUserIdList element, which clears the list.
            Dim xml_list As String = GetXMLHandlingOCIEmptyString("monitoredUserIdList", xml_monitoredUserIdList)

            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserBusyLampFieldModifyRequest"" echo=""UserBusyLampFieldModifyRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & userId & "</userId><listURI>blf_" & userId & "</listURI>" & xml_list & "</command></BroadsoftDocument>"""
            Return query
        End Function

        ''' <summary>
        ''' Reads the basic call logs for a user. The three builders that follow are single-userId
        ''' queries with the same shape.
        ''' </summary>
        Public Shared Function UserBasicCallLogsGetListRequest(ByVal userid As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserBasicCallLogsGetListRequest"" echo=""UserBasicCallLogsGetListRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & userid & "</userId></command></BroadsoftDocument>"""
            Return query
        End Function
        Public Shared Function UserServiceGetAssignmentListRequest(ByVal userid As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserServiceGetAssignmentListRequest"" echo=""UserServiceGetAssignmentListRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & userid & "</userId></command></BroadsoftDocument>"""
            Return query
        End Function
        Public Shared Function UserCallingNameDeliveryGetRequest(ByVal userid As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserCallingNameDeliveryGetRequest"" echo=""UserCallingNameDeliveryGetRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & userid & "</userId></command></BroadsoftDocument>"""
            Return query
        End Function
        Public Shared Function UserCallingNumberDeliveryGetRequest(ByVal userid As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserCallingNumberDeliveryGetRequest"" echo=""UserCallingNumberDeliveryGetRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & userid & "</userId></command></BroadsoftDocument>"""
            Return query
        End Function

        ''' <summary>
        ''' Assigns services and service packs to a user. Both lists must be non-Nothing, and every
        ''' item a String, or the For Each loops throw.
        ''' </summary>
        Public Shared Function UserServiceAssignListRequest(ByVal userid As String, ByVal serviceNames As ArrayList, ByVal servicePackNames As ArrayList, ByVal xmlns As String)
            Dim xmlservicenames As String = ""
            Dim xmlservicepacknames As String = ""

            ' All serviceName elements come first, then all servicePackName elements, each in list
            ' order. With two empty lists, the command carries only userId.
            For Each servicename As String In serviceNames
                xmlservicenames = xmlservicenames & "<serviceName>" & servicename & "</serviceName>"
            Next
            For Each servicepackname As String In servicePackNames
                xmlservicepacknames = xmlservicepacknames & "<servicePackName>" & servicepackname & "</servicePackName>"
            Next

            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserServiceAssignListRequest"" echo=""UserServiceAssignListRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><userId>" & userid & "</userId>" & xmlservicenames & xmlservicepacknames & "</command></BroadsoftDocument>"""
            Return query
        End Function

        ''' <summary>
        ''' includeEnterpriseDepartments is always true, so enterprise-level departments are
        ''' requested along with group ones.
        ''' </summary>
        Public Shared Function GroupDepartmentGetListRequest(ByVal serviceProviderId As String, ByVal GroupId As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""GroupDepartmentGetListRequest"" echo=""GroupDepartmentGetListRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><serviceProviderId>" & serviceProviderId & "</serviceProviderId><groupId>" & GroupId & "</groupId><includeEnterpriseDepartments>true</includeEnterpriseDepartments></command></BroadsoftDocument>"""
            Return query
        End Function

        ''' <summary>
        ''' Lists the auto attendant instances in a group.
        ''' </summary>
        Public Shared Function GroupAutoAttendantGetInstanceListRequest(ByVal serviceProviderId As String, ByVal GroupId As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""GroupAutoAttendantGetInstanceListRequest"" echo=""GroupAutoAttendantGetInstanceListRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><serviceProviderId>" & serviceProviderId & "</serviceProviderId><groupId>" & GroupId & "</groupId></command></BroadsoftDocument>"""
            Return query
        End Function

        Public Shared Function GroupHuntGroupGetInstanceListRequest(ByVal serviceProviderId As String, ByVal GroupId As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""GroupHuntGroupGetInstanceListRequest"" echo=""GroupHuntGroupGetInstanceListRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><serviceProviderId>" & serviceProviderId & "</serviceProviderId><groupId>" & GroupId & "</groupId></command></BroadsoftDocument>"""
            Return query
        End Function

        ''' <summary>
        ''' Reads one hunt group, identified by its service user id.
        ''' </summary>
        Public Shared Function GroupHuntGroupGetInstanceRequest17(ByVal serviceUserId As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""GroupHuntGroupGetInstanceRequest17"" echo=""GroupHuntGroupGetInstanceRequest17"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><serviceUserId>" & serviceUserId & "</serviceUserId></command></BroadsoftDocument>"""
            Return query
        End Function
        Public Shared Function GroupCallPickupGetInstanceListRequest(ByVal serviceProviderId As String, ByVal GroupId As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""GroupCallPickupGetInstanceListRequest"" echo=""GroupCallPickupGetInstanceListRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><serviceProviderId>" & serviceProviderId & "</serviceProviderId><groupId>" & GroupId & "</groupId></command></BroadsoftDocument>"""
            Return query
        End Function
        ''' <summary>
        ''' Reads one call pickup instance, identified by provider, group and instance name.
        ''' </summary>
        Public Shared Function GroupCallPickupGetInstanceRequest(ByVal serviceProviderId As String, ByVal GroupId As String, ByVal name As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""GroupCallPickupGetInstanceRequest"" echo=""GroupCallPickupGetInstanceRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><serviceProviderId>" & serviceProviderId & "</serviceProviderId><groupId>" & GroupId & "</groupId><name>" & name & "</name></command></BroadsoftDocument>"""
            Return query
        End Function


        ''' <summary>
        ''' Lists the instant group call instances in a group.
        ''' </summary>
        Public Shared Function GroupInstantGroupCallGetInstanceListRequest(ByVal serviceProviderId As String, ByVal GroupId As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""GroupInstantGroupCallGetInstanceListRequest"" echo=""GroupInstantGroupCallGetInstanceListRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><serviceProviderId>" & serviceProviderId & "</serviceProviderId><groupId>" & GroupId & "</groupId></command></BroadsoftDocument>"""
            Return query
        End Function
        Public Shared Function GroupScheduleGetListRequest(ByVal serviceProviderId As String, ByVal GroupId As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""GroupScheduleGetListRequest"" echo=""GroupScheduleGetListRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><serviceProviderId>" & serviceProviderId & "</serviceProviderId><groupId>" & GroupId & "</groupId></command></BroadsoftDocument>"""
            Return query
        End Function
        ''' <summary>
        ''' Lists the events in one schedule. The schedule is keyed by name and type together inside
        ''' scheduleKey.
        ''' </summary>
        Public Shared Function GroupScheduleGetEventListRequest(ByVal serviceProviderId As String, ByVal GroupId As String, ByVal scheduleName As String, ByVal scheduleType As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""GroupScheduleGetEventListRequest"" echo=""GroupScheduleGetEventListRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><serviceProviderId>" & serviceProviderId & "</serviceProviderId><groupId>" & GroupId & "</groupId><scheduleKey><scheduleName>" & scheduleName & "</scheduleName><scheduleType>" & scheduleType & "</scheduleType></scheduleKey></command></BroadsoftDocument>"""
            Return query
        End Function

        ''' <summary>
        ''' Reads one event. It uses the same scheduleKey as the list builder plus the eventName.
        ''' </summary>
        Public Shared Function GroupScheduleGetEventRequest(ByVal serviceProviderId As String, ByVal GroupId As String, ByVal scheduleName As String, ByVal scheduleType As String, ByVal eventName As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""GroupScheduleGetEventRequest"" echo=""GroupScheduleGetEventRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><serviceProviderId>" & serviceProviderId & "</serviceProviderId><groupId>" & GroupId & "</groupId><scheduleKey><scheduleName>" & scheduleName & "</scheduleName><scheduleType>" & scheduleType & "</scheduleType></scheduleKey><eventName>" & eventName & "</eventName></command></BroadsoftDocument>"""
            Return query
        End Function

        ''' <summary>
        ''' The call center builders below all key on serviceUserId, taking the call center's id
        ''' through the userid parameter. The routing policy builder is the exception and uses
        ''' provider and group.
        ''' </summary>
        Public Shared Function GroupCallCenterGetInstanceRequest17(ByVal userid As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""GroupCallCenterGetInstanceRequest17"" echo=""GroupCallCenterGetInstanceRequest17"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><serviceUserId>" & userid & "</serviceUserId></command></BroadsoftDocument>"""
            Return query
        End Function

        Public Shared Function GroupCallCenterGetRoutingPolicyRequest(ByVal serviceProviderID As String, ByVal groupId As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""GroupCallCenterGetRoutingPolicyRequest"" echo=""GroupCallCenterGetRoutingPolicyRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><serviceProviderId>" & serviceProviderID & "</serviceProviderId><groupId>" & groupId & "</groupId></command></BroadsoftDocument>"""
            Return query
        End Function
        Public Shared Function GroupCallCenterBouncedCallGetRequest17(ByVal userid As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""GroupCallCenterBouncedCallGetRequest17"" echo=""GroupCallCenterBouncedCallGetRequest17"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><serviceUserId>" & userid & "</serviceUserId></command></BroadsoftDocument>"""
            Return query
        End Function
        Public Shared Function GroupCallCenterOverflowGetRequest17(ByVal userid As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""GroupCallCenterOverflowGetRequest17"" echo=""GroupCallCenterOverflowGetRequest17"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><serviceUserId>" & userid & "</serviceUserId></command></BroadsoftDocument>"""
            Return query
        End Function
        Public Shared Function GroupCallCenterStrandedCallGetRequest17(ByVal userid As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""GroupCallCenterStrandedCallGetRequest17"" echo=""GroupCallCenterStrandedCallGetRequest17"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><serviceUserId>" & userid & "</serviceUserId></command></BroadsoftDocument>"""
            Return query
        End Function
        ''' <summary>
        ''' Reads the portal passcode rules for a group.
        ''' </summary>
        Public Shared Function GroupPortalPasscodeRulesGetRequest19(ByVal serviceProviderId As String, ByVal groupId As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""GroupPortalPasscodeRulesGetRequest19"" echo=""GroupPortalPasscodeRulesGetRequest19"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><serviceProviderId>" & serviceProviderId & "</serviceProviderId><groupId>" & groupId & "</groupId></command></BroadsoftDocument>"""
            Return query
        End Function
        Public Shared Function GroupCallCenterNightServiceGetRequest17(ByVal userid As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""GroupCallCenterNightServiceGetRequest17"" echo=""GroupCallCenterNightServiceGetRequest17"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><serviceUserId>" & userid & "</serviceUserId></command></BroadsoftDocument>"""
            Return query
        End Function
        Public Shared Function GroupCallCenterForcedForwardingGetRequest17(ByVal userid As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""GroupCallCenterForcedForwardingGetRequest17"" echo=""GroupCallCenterForcedForwardingGetRequest17"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><serviceUserId>" & userid & "</serviceUserId></command></BroadsoftDocument>"""
            Return query
        End Function
        Public Shared Function GroupCallCenterGetAnnouncementRequest17(ByVal userid As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""GroupCallCenterGetAnnouncementRequest17"" echo=""GroupCallCenterGetAnnouncementRequest17"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><serviceUserId>" & userid & "</serviceUserId></command></BroadsoftDocument>"""
            Return query
        End Function
        ''' <summary>
        ''' Reads music on hold for a group. The department element is always written, so an empty
        ''' department sends an empty element, unlike the modify builder below.
        ''' </summary>
        Public Shared Function GroupMusicOnHoldGetInstanceRequest16(ByVal serviceProviderId As String, ByVal groupId As String, ByVal department As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""GroupMusicOnHoldGetInstanceRequest16"" echo=""GroupMusicOnHoldGetInstanceRequest16"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><serviceProviderId>" & serviceProviderId & "</serviceProviderId><groupId>" & groupId & "</groupId><department>" & department & "</department></command></BroadsoftDocument>"""
            Return query
        End Function

        ''' <summary>
        ''' Turns an optional value into either a filled element or a nil element. A value that is
        ''' empty or only spaces gives the nil form, which these requests use to clear a setting
        ''' rather than skip it. The value is not escaped, so callers pass text without markup. A
        ''' Nothing value throws NullReferenceException on Trim.
        ''' </summary>
        Private Shared Function GetXMLHandlingOCIEmptyString(ByVal XMLNode As String, ByVal XMLValue As String) As String
            ' The blank test uses the trimmed text, but the untrimmed value is what gets written.
            ' For example, (" 555 ") yields an element containing " 555 " with its spaces.
            If XMLValue.Trim <> "" Then
                Return "<" & XMLNode & ">" & XMLValue & "</" & XMLNode & ">"
            Else
                ' The xsi prefix resolves because every command element in these builders declares
                ' it. Outside such a command the nil attribute would have no namespace binding.
                Return "<" & XMLNode & " xsi:nil=""true""/>"
            End If
        End Function

        ''' <summary>
        ''' Adds a user from a Schema.R17.User object. Despite the method name, the xsi:type and
        ''' echo sent are UserAddRequest14sp9. Names and the password are escaped; ids, numbers,
        ''' language and time zone are not. The endpoint's contact element always holds a fixed
        ''' literal and does not come from the user object.
        ''' </summary>
        Public Shared Function UserAddRequest17sp4(ByVal xmlns As String, ByVal user As Schema.R17.User)
            Dim query As String

            ' Every user field is written as an element even when empty. The endpoint is always
            ' included, so the user object must carry a device level, device name and line port.
            query = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""UserAddRequest14sp9"" echo=""UserAddRequest14sp9"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><serviceProviderId>" & user.ServiceProviderId & "</serviceProviderId><groupId>" & user.GroupId & "</groupId><userId>" & user.UserId & "</userId><lastName>" & Security.SecurityElement.Escape(user.LastName) & "</lastName><firstName>" & Security.SecurityElement.Escape(user.FirstName) & "</firstName><callingLineIdLastName>" & Security.SecurityElement.Escape(user.CallingLineIdLastName) & "</callingLineIdLastName><callingLineIdFirstName>" & Security.SecurityElement.Escape(user.CallingLineIdFirstName) & "</callingLineIdFirstName><phoneNumber>" & user.PhoneNumber & "</phoneNumber><extension>" & user.Extension & "</extension><callingLineIdPhoneNumber>" & user.CallingLineIdPhoneNumber & "</callingLineIdPhoneNumber><password>" & Security.SecurityElement.Escape(user.Password) & "</password><language>" & user.Language & "</language><timeZone>" & user.TimeZone & "</timeZone><accessDeviceEndpoint><accessDevice><deviceLevel>" & user.AccessDeviceEndpointDeviceLevel & "</deviceLevel><deviceName>" & user.AccessDeviceEndpointDeviceName & "</deviceName></accessDevice><linePort>" & user.AccessDeviceEndpointLinePort & "</linePort><contact>123</contact></accessDeviceEndpoint></command></BroadsoftDocument>"""
            Return query
        End Function
        ''' <summary>
        ''' Reads one group's details by provider and group.
        ''' </summary>
        Public Shared Function GroupGetRequest14sp7(ByVal serviceProviderId As String, ByVal groupId As String, ByVal xmlns As String)
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""GroupGetRequest14sp7"" echo=""GroupGetRequest14sp7"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><serviceProviderId>" & serviceProviderId & "</serviceProviderId><groupId>" & groupId & "</groupId></command></BroadsoftDocument>"""
            Return query
        End Function
        ''' <summary>
        ''' Replaces a group's music on hold with a custom audio file. isActiveDuringCallHold is a
        ''' String, while the park and camp-on flags are Booleans. The department is optional. The
        ''' codec, source selection, media type and the internal-calls setting are all fixed values
        ''' here.
        ''' </summary>
        Public Shared Function GroupMusicOnHoldModifyInstanceRequest16(ByVal serviceProviderId As String, ByVal groupId As String, ByVal department As String, ByVal isActiveDuringCallHold As String, ByVal isActiveDuringCallPark As Boolean, ByVal isActiveDuringBusyCampOn As Boolean, ByVal description As String, ByVal audiofilebytes As String, ByVal xmlns As String)
            Dim xml_callhold As String = "false"
            Dim xml_callpark As String = "false"
            Dim xml_busycampon As String = "false"
            Dim xml_department As String = ""

            If department <> "" Then
                xml_department = "<department>" & department & "</department>"
            End If

            ' Each flag starts as the text "false" and is switched to "true" only when set, so the
            ' output is always lowercase. The String argument in the hold check is converted to
            ' Boolean: "True" or "False" in any case works, and text that cannot be converted
            ' throws InvalidCastException.
            If isActiveDuringBusyCampOn Then
                xml_busycampon = "true"
            End If

            If isActiveDuringCallHold Then
                xml_callhold = "true"
            End If

            If isActiveDuringCallPark Then
                xml_callpark = "true"
            End If

            ' audiofilebytes goes into the content element as is. The caller must already have it
            ' in the text form the server expects, since nothing is encoded here. Only description
            ' is escaped.
            Dim query As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""GroupMusicOnHoldModifyInstanceRequest16"" echo=""GroupMusicOnHoldModifyInstanceRequest16"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><serviceProviderId>" & serviceProviderId & "</serviceProviderId><groupId>" & groupId & "</groupId>" & xml_department & "<isActiveDuringCallHold>" & xml_callhold & "</isActiveDuringCallHold><isActiveDuringCallPark>" & xml_callpark & "</isActiveDuringCallPark><isActiveDuringBusyCampOn>" & xml_busycampon & "</isActiveDuringBusyCampOn><source><audioFilePreferredCodec>G711</audioFilePreferredCodec><messageSourceSelection>Custom</messageSourceSelection><customSource><audioFile><description>" & Security.SecurityElement.Escape(description) & "</description><mediaType>WAV</mediaType><content>" & audiofilebytes & "</content></audioFile></customSource></source><useAlternateSourceForInternalCalls>false</useAlternateSourceForInternalCalls></command></BroadsoftDocument>"""
            Return query
        End Function
        ''' <summary>
        ''' Creates a group from a Schema.R17.Group object. Group name, calling line name and
        ''' contact name are escaped, and the other fields, including the address lines, are not.
        ''' </summary>
        Public Shared Function GroupAddRequest(ByVal xmlns As String, ByVal group As Schema.R17.Group)
            Dim query As String
            ' The contact and address blocks are always written in full. An empty field therefore
            ' becomes an empty element rather than being left out.
            query = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><BroadsoftDocument protocol=""OCI"" xmlns=""C""><sessionId xmlns="""">" & xmlns & "</sessionId><command xsi:type=""GroupAddRequest"" echo=""GroupAddRequest"" xmlns="""" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><serviceProviderId>" & group.ServiceProviderId & "</serviceProviderId><groupId>" & group.GroupId & "</groupId><defaultDomain>" & group.DefaultDomain & "</defaultDomain><userLimit>" & group.UserLimit & "</userLimit><groupName>" & Security.SecurityElement.Escape(group.GroupName) & "</groupName><callingLineIdName>" & Security.SecurityElement.Escape(group.CallingLineIdName) & "</callingLineIdName><timeZone>" & group.TimeZone & "</timeZone><contact><contactName>" & Security.SecurityElement.Escape(group.ContactName) & "</contactName><contactNumber>" & group.ContactNumber & "</contactNumber><contactEmail>" & group.ContactEmail & "</contactEmail></contact><address><addressLine1>" & group.AddressLine1 & "</addressLine1><addressLine2>" & group.AddressLine2 & "</addressLine2><city>" & group.City & "</city><stateOrProvince>" & group.StateOrProvince & "</stateOrProvince><zipOrPostalCode>" & group.ZipOrPostalCode & "</zipOrPostalCode><country>" & group.Country & "</country></address></command></BroadsoftDocument>"""
            Return query
        End Function


    End Class

End Class
