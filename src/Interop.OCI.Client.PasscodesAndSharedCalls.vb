' Sends OCI requests and turns OCI reply element lists into events covering access devices, portal
' passcodes, call waiting, voice portal login and shared call appearances. Each public request
' method builds its XML text with the XMLResp.OCI builder of the same name, passing the shared
' xmlns value, then hands the text to SendData and returns SendData's success flag. That flag only
' reports the send; replies are handled separately by private handlers that receive the reply's
' child nodes. Each handler keeps the elements it recognises by name and calls Raise with an
' object array whose first entry is this Client. If anything in a handler throws, the Catch block
' swallows it and no event is raised for that reply.
Imports System.Xml

Partial Public Class Interop
    Partial Public Class OCI
        Partial Public Class Client


            ''' <summary>
            ''' Collects the text of every deviceType child in document order, keeping duplicates.
            ''' The event gets two arguments: this Client and the list.
            ''' </summary>
            Private Sub Client_GroupAccessDeviceGetEnhancedConfigurationTypeListResponse(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    Dim deviceTypeList As New List(Of String)
                    For Each node As Xml.XmlNode In nodes
                        Select Case node.Name
                            Case "deviceType"
                                ' InnerText gives the plain text, so a device type containing &
                                ' arrives as "&". A reply with no deviceType elements gives an
                                ' empty list, not Nothing.
                                deviceTypeList.Add(node.InnerText)
                        End Select
                    Next
                    Raise(GroupAccessDeviceGetEnhancedConfigurationTypeListResponseEvent, New Object() {Me, deviceTypeList})
                Catch ex As Exception

                End Try
            End Sub

            ''' <summary>
            ''' Returns True only when SendData reports True. The reply is not awaited here, so the
            ''' device types arrive later as event arguments.
            ''' </summary>
            Public Function SystemAccessDeviceTypeGetListRequest() As Boolean
                Dim sXML As String = XMLResp.OCI.SystemAccessDeviceTypeGetListRequest(xmlns)

                If SendData(sXML) = True Then
                    Return True
                End If
                Return False
            End Function


            ''' <summary>
            ''' Collects device types the same way as the enhanced configuration type handler, but
            ''' reads InnerXml rather than InnerText. A device type containing an ampersand
            ''' therefore arrives escaped as "&amp;amp;" rather than "&amp;".
            ''' </summary>
            Private Sub Client_SystemAccessDeviceTypeGetListResponse(ByVal SessionID As String, ByVal nodes As XmlNodeList)
                Try
                    Dim deviceList As New List(Of String)

                    For Each node As Xml.XmlNode In nodes
                        Select Case node.Name
                            Case "deviceType"
                                deviceList.Add(node.InnerXml)
                        End Select
                    Next
                    Raise(SystemAccessDeviceTypeGetListResponseEvent, New Object() {Me, deviceList})
                Catch ex As Exception

                End Try
            End Sub

            Private Sub Client_GroupPortalPasscodeRulesGetResponse19(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try

                    ' maxcodek receives the minCodeLength value and maxstring receives the
                    ' maxCodeLength value. Either stays 0 when its element is absent from the
                    ' reply.
                    Dim maxcodek As Integer = 0
                    Dim maxstring As Integer = 0
                    For Each node As Xml.XmlNode In nodes
                        Select Case node.Name
                            Case "minCodeLength"
                                ' The implicit String to Integer conversion turns
                                ' "<minCodeLength>4</minCodeLength>" into 4. Non-numeric text
                                ' throws, the Catch swallows it, and no event is raised.
                                maxcodek = node.InnerXml
                            Case "maxCodeLength"
                                maxstring = node.InnerXml
                        End Select
                    Next
                    ' By position, the event arguments are this Client, the minimum length, then
                    ' the maximum length.
                    Raise(GroupPortalPasscodeRulesGetResponse19Event, New Object() {Me, maxcodek, maxstring})
                Catch ex As Exception

                End Try
            End Sub

            ''' <summary>
            ''' Requests the configuration of one named device in the given service provider and
            ''' group. The True result reflects only SendData.
            ''' </summary>
            Public Function GroupAccessDeviceGetRequest16(ByVal serviceProviderId As String, ByVal GroupId As String, ByVal deviceName As String) As Boolean
                Dim sXML As String = XMLResp.OCI.GroupAccessDeviceGetRequest16(serviceProviderId, GroupId, deviceName, xmlns)

                If SendData(sXML) = True Then
                    Return True
                End If
                Return False
            End Function
            ''' <summary>
            ''' Every field starts as Nothing, so an element missing from the reply reaches handlers
            ''' as Nothing rather than an empty string. All values stay strings, including ports and
            ''' counts, and if an element repeats, the last one wins.
            ''' </summary>
            Private Sub Client_GroupAccessDeviceGetResponse16(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    Dim _deviceType As String = Nothing
                    Dim _protocol As String = Nothing
                    Dim _NetAddress As String = Nothing
                    Dim _port As String = Nothing
                    Dim _outboundProxyServerNetAddress As String = Nothing
                    Dim _stunServerNetAddress As String = Nothing
                    Dim _macAddress As String = Nothing
                    Dim _serialNumber As String = Nothing
                    Dim _description As String = Nothing
                    Dim _numberOfPorts As String = Nothing
                    Dim _numberOfAssignedPorts As String = Nothing
                    Dim _status As String = Nothing
                    Dim _configurationMode As String = Nothing
                    Dim _configurationFileName As String = Nothing
                    Dim _physicalLocation As String = Nothing
                    Dim _transportProtocol As String = Nothing
                    Dim _mobilityManagerProvisioningURL As String = Nothing
                    Dim _mobilityManagerProvisioningUsername As String = Nothing
                    Dim _mobilityManagerDefaultOriginatingServiceKey As String = Nothing
                    Dim _mobilityManagerDefaultTerminatingServiceKey As String = Nothing
                    Dim _useCustomUserNamePassword As String = Nothing
                    Dim _userName As String = Nothing
                    ' Each element name maps to one local variable. The reply element
                    ' mobilityManagerProvisioningUserName fills
                    ' _mobilityManagerProvisioningUsername despite the different capitalisation of
                    ' the variable.
                    For Each node As Xml.XmlNode In nodes
                        Select Case node.Name
                            Case "deviceType"
                                _deviceType = node.InnerXml
                            Case "protocol"
                                _protocol = node.InnerXml
                            Case "netAddress"
                                _NetAddress = node.InnerXml
                            Case "port"
                                _port = node.InnerXml
                            Case "outboundProxyServerNetAddress"
                                _outboundProxyServerNetAddress = node.InnerXml
                            Case "stunServerNetAddress"
                                _stunServerNetAddress = node.InnerXml
                            Case "macAddress"
                                _macAddress = node.InnerXml
                            Case "serialNumber"
                                _serialNumber = node.InnerXml
                            Case "description"
                                _description = node.InnerXml
                            Case "numberOfPorts"
                                _numberOfPorts = node.InnerXml
                            Case "numberOfAssignedPorts"
                                _numberOfAssignedPorts = node.InnerXml
                            Case "status"
                                _status = node.InnerXml
                            Case "configurationMode"
                                _configurationMode = node.InnerXml
                            Case "configurationFileName"
                                _configurationFileName = node.InnerXml
                            Case "physicalLocation"
                                _physicalLocation = node.InnerXml
                            Case "transportProtocol"
                                _transportProtocol = node.InnerXml
                            Case "mobilityManagerProvisioningURL"
                                _mobilityManagerProvisioningURL = node.InnerXml
                            Case "mobilityManagerProvisioningUserName"
                                _mobilityManagerProvisioningUsername = node.InnerXml
                            Case "mobilityManagerDefaultOriginatingServiceKey"
                                _mobilityManagerDefaultOriginatingServiceKey = node.InnerXml
                            Case "mobilityManagerDefaultTerminatingServiceKey"
                                _mobilityManagerDefaultTerminatingServiceKey = node.InnerXml
                            Case "useCustomUserNamePassword"
                                _useCustomUserNamePassword = node.InnerXml
                            Case "userName"
                                _userName = node.InnerXml
                        End Select
                    Next

                    ' Handlers read the 22 values after this Client by position, in the order
                    ' declared above. Inserting a new field anywhere but the end shifts every
                    ' later argument for all handlers.
                    Raise(GroupAccessDeviceGetResponse16Event, New Object() {Me, _deviceType, _protocol, _NetAddress, _port, _outboundProxyServerNetAddress, _stunServerNetAddress, _macAddress, _serialNumber, _description, _numberOfPorts, _numberOfAssignedPorts, _status, _configurationMode, _configurationFileName, _physicalLocation, _transportProtocol, _mobilityManagerProvisioningURL, _mobilityManagerProvisioningUsername, _mobilityManagerDefaultOriginatingServiceKey, _mobilityManagerDefaultTerminatingServiceKey, _useCustomUserNamePassword, _userName})
                Catch ex As Exception

                End Try
            End Sub

            ''' <summary>
            ''' Builds the modify request from the user, device and line/port names. The result is
            ''' only whether SendData accepted the text.
            ''' </summary>
            Public Function UserDeviceModify(ByVal userId As String, ByVal deviceName As String, ByVal lineportname As String) As Boolean
                Dim sXML As String = XMLResp.OCI.UserDeviceModify(userId, deviceName, lineportname, xmlns)

                If SendData(sXML) = True Then
                    Return True
                End If
                Return False
            End Function

            ''' <summary>
            ''' Sends new authentication credentials for userId. The return value reflects SendData
            ''' alone, not whether the server accepted the change.
            ''' </summary>
            Public Function UserAuthenticationModifyRequest(ByVal userId As String, ByVal username As String, ByVal password As String) As Boolean
                Dim sXML As String = XMLResp.OCI.UserAuthenticationModifyRequest(userId, username, password, xmlns)

                If SendData(sXML) = True Then
                    Return True
                End If
                Return False
            End Function

            ''' <summary>
            ''' Asks for the group's passcode rules. True means only that SendData succeeded; the
            ''' length limits are delivered separately as event arguments.
            ''' </summary>
            Public Function GroupPortalPasscodeRulesGetRequest19(ByVal serviceproviderid As String, ByVal groupid As String) As Boolean
                Dim sXML As String = XMLResp.OCI.GroupPortalPasscodeRulesGetRequest19(serviceproviderid, groupid, xmlns)
                If SendData(sXML) = True Then
                    Return True
                End If
                Return False
            End Function

            ''' <summary>
            ''' The passcode is handed to the builder exactly as given; nothing here checks its
            ''' length against the group's rules.
            ''' </summary>
            Public Function UserPortalPasscodeModifyRequest(ByVal userId As String, ByVal passcode As String) As Boolean
                Dim sXML As String = XMLResp.OCI.UserPortalPasscodeModifyRequest(userId, passcode, xmlns)
                If SendData(sXML) = True Then
                    Return True
                End If
                Return False
            End Function

            ''' <summary>
            ''' A success reply carries no data, so the event passes only this Client.
            ''' </summary>
            Private Sub Client_UserPortalPasscodeModifyRequestResponse(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    Raise(UserPortalPasscodeModifyRequestResponseEvent, New Object() {Me})
                Catch ex As Exception

                End Try
            End Sub

            ''' <summary>
            ''' isactive is a String. xmlns is passed second, before isactive, whereas the other
            ''' builders called here take xmlns last; keep this order when editing the call.
            ''' </summary>
            Public Function UserCallWaitingModifyRequest(ByVal userId As String, ByVal isactive As String) As Boolean
                Dim sXML As String = XMLResp.OCI.UserCallWaitingModifyRequest(userId, xmlns, isactive)
                If SendData(sXML) = True Then
                    Return True
                End If
                Return False
            End Function


            ''' <summary>
            ''' voicePortalAutoLogin stays a Boolean here; how it is written into the XML is up to
            ''' the builder.
            ''' </summary>
            Public Function UserVoiceMessagingUserModifyVoicePortalRequest16(ByVal userId As String, ByVal voicePortalAutoLogin As Boolean) As Boolean
                Dim sXML As String = xmlresp.OCI.UserVoiceMessagingUserModifyVoicePortalRequest16(userId, voicePortalAutoLogin, xmlns)
                If SendData(sXML) = True Then
                    Return True
                End If
                Return False
            End Function
            ''' <summary>
            ''' Raises an event carrying only this Client to signal that the modify reply arrived.
            ''' </summary>
            Private Sub Client_UserVoiceMessagingUserModifyVoicePortalRequest16Response(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    Raise(UserVoiceMessagingUserModifyVoicePortalRequest16ResponseEvent, New Object() {Me})
                Catch ex As Exception

                End Try
            End Sub

            ''' <summary>
            ''' Adds one shared call appearance endpoint identified by the accessDevice and linePort
            ''' pair. The contact and the three Boolean flags go to the builder unchanged.
            ''' </summary>
            Public Function UserSharedCallAppearanceAddEndpointRequest14sp2(ByVal userId As String, ByVal accessDevice As String, ByVal linePort As String, ByVal contact As String, ByVal isActive As Boolean, ByVal allowOrigination As Boolean, ByVal allowTermination As Boolean) As Boolean
                Dim sXML As String = XMLResp.OCI.UserSharedCallAppearanceAddEndpointRequest14sp2(userId, accessDevice, linePort, contact, isActive, allowOrigination, allowTermination, xmlns)
                If SendData(sXML) = True Then
                    Return True
                End If
                Return False
            End Function

            Private Sub Client_UserSharedCallAppearanceAddEndpointResponse(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    Raise(UserSharedCallAppearanceAddEndpointResponseEvent, New Object() {Me})
                Catch ex As Exception

                End Try
            End Sub


            ''' <summary>
            ''' Identifies the endpoint to remove with the same accessDevice and linePort pair used
            ''' when adding it.
            ''' </summary>
            Public Function UserSharedCallAppearanceDeleteEndpointListRequest14(ByVal userId As String, ByVal accessDevice As String, ByVal linePort As String) As Boolean
                Dim sXML As String = XMLResp.OCI.UserSharedCallAppearanceDeleteEndpointListRequest14(userId, accessDevice, linePort, xmlns)
                If SendData(sXML) = True Then
                    Return True
                End If
                Return False
            End Function


            Private Sub Client_UserSharedCallAppearanceDeleteEndpointListResponse(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    Raise(UserSharedCallAppearanceDeleteEndpointListResponseEvent, New Object() {Me})
                Catch ex As Exception

                End Try
            End Sub
            ''' <summary>
            ''' Fetches the shared call appearance settings and endpoint table for userId. The
            ''' parsed values arrive later as event arguments.
            ''' </summary>
            Public Function UserSharedCallAppearanceGetRequest14sp2(ByVal userId As String) As Boolean
                Dim sXML As String = XMLresp.OCI.UserSharedCallAppearanceGetRequest14sp2(userId, xmlns)
                If SendData(sXML) = True Then
                    Return True
                End If
                Return False
            End Function

            ''' <summary>
            ''' Boolean settings default to False and string settings to an empty string when their
            ''' elements are absent. One DataTable gathers the endpoint columns and rows from the
            ''' whole reply.
            ''' </summary>
            Private Sub Client_UserSharedCallAppearanceGetResponse14sp2(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    Dim alertAllAppearancesForClickToDialCalls As Boolean
                    Dim maxAppearances As String = ""
                    Dim allowSCACallRetrieve As Boolean
                    Dim enableMultipleCallArrangement As Boolean
                    Dim multipleCallArrangementIsActive As Boolean
                    Dim allowBridgingBetweenLocations As Boolean
                    Dim bridgeWarningTone As String = ""
                    Dim endpointTable As New DataTable("endpointTable")

                    For Each node As Xml.XmlNode In nodes
                        Select Case node.Name
                            Case "alertAllAppearancesForClickToDialCalls"
                                ' CBool accepts "true" or "false" in any letter case, as well as
                                ' numeric text. Any other text throws, and the Catch drops the
                                ' whole reply without raising the event.
                                alertAllAppearancesForClickToDialCalls = CBool(node.InnerXml)
                            Case "maxAppearances"
                                maxAppearances = node.InnerXml
                            Case "allowSCACallRetrieve"
                                allowSCACallRetrieve = CBool(node.InnerXml)
                            Case "enableMultipleCallArrangement"
                                enableMultipleCallArrangement = CBool(node.InnerXml)
                            Case "multipleCallArrangementIsActive"
                                multipleCallArrangementIsActive = CBool(node.InnerXml)
                            Case "allowBridgingBetweenLocations"
                                allowBridgingBetweenLocations = CBool(node.InnerXml)
                            Case "bridgeWarningTone"
                                bridgeWarningTone = node.InnerXml
                        End Select
                        ' The children of every top-level node are scanned, not only those of the
                        ' endpoint table. A plain value such as maxAppearances has only a #text
                        ' child, which matches neither name and is skipped.
                        For i As Integer = 0 To node.ChildNodes.Count - 1

                            Dim item As XmlNode = node.ChildNodes.Item(i)
                            ' Each colHeading adds a column named by its text. A heading repeated
                            ' anywhere in the reply makes Columns.Add throw a duplicate-name
                            ' exception, so no event is raised.
                            If item.Name = "colHeading" Then
                                With endpointTable.Columns
                                    .Add(item.InnerXml)
                                End With
                            End If
                            ' Cells are placed by index, so headings must come before rows. With
                            ' headings "Device Name" and "Line/Port", a row with two cells fills
                            ' columns 0 and 1, while a third cell has no column and throws.
                            If item.Name = "row" Then
                                Dim r As DataRow = endpointTable.NewRow
                                For ii As Integer = 0 To item.ChildNodes.Count - 1
                                    r(ii) = item.ChildNodes.Item(ii).InnerXml
                                Next
                                endpointTable.Rows.Add(r)
                            End If
                        Next

                    Next

                    ' Handlers receive these values by position, in the order of
                    ' UserSharedCallAppearanceGetResponse14sp2EventHandler. Changing the order breaks
                    ' every handler of this event.
                    Raise(UserSharedCallAppearanceGetResponse14sp2Event, New Object() {Me, alertAllAppearancesForClickToDialCalls, maxAppearances, allowSCACallRetrieve, enableMultipleCallArrangement, multipleCallArrangementIsActive, endpointTable, allowBridgingBetweenLocations, bridgeWarningTone})
                Catch ex As Exception

                End Try
            End Sub

            ''' <summary>
            ''' Declared without an As clause, so callers receive the Boolean boxed as Object. The
            ''' flags and the warning tone are Strings passed to the builder unchanged.
            ''' </summary>
            Public Function UserSharedCallAppearanceModifyRequest(ByVal userId As String, ByVal alertAllAppearancesForClickToDialCalls As String, ByVal allowSCACallRetrieve As String, ByVal multipleCallArrangementIsActive As String, ByVal allowBridgingBetweenLocations As String, ByVal bridgeWarningTone As String)
                Dim sXML As String = XMLResp.OCI.UserSharedCallAppearanceModifyRequest(userId, alertAllAppearancesForClickToDialCalls, allowSCACallRetrieve, multipleCallArrangementIsActive, allowBridgingBetweenLocations, bridgeWarningTone, xmlns)
                If SendData(sXML) = True Then
                    Return True
                End If
                Return False
            End Function


            ''' <summary>
            ''' Raises an event carrying only this Client to signal that the modify reply arrived.
            ''' </summary>
            Private Sub Client_UserSharedCallAppearanceModifyResponse(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    Raise(UserSharedCallAppearanceModifyResponseEvent, New Object() {Me})
                Catch ex As Exception

                End Try
            End Sub

            ''' <summary>
            ''' Also declared without a return type, so callers receive Object. The Username
            ''' argument is passed to the builder as the user to fetch.
            ''' </summary>
            Public Function UserGetRequest17(ByVal Username As String)
                Dim sXML As String = XMLResp.OCI.UserGetRequest17(Username, xmlns)
                If SendData(sXML) = True Then
                    Return True
                End If
                Return False
            End Function

        End Class
    End Class
End Class
