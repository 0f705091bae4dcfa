' Sends call-center, music-on-hold and user-lookup commands and turns their XML replies into
' events. Each public Request function builds its command text through XMLResp.OCI with the
' client's xmlns value and passes it to SendData, returning that call's success flag. The private
' Client_ handlers take a session ID and an XmlNodeList of reply elements, copy the InnerXml of
' recognised elements into locals or an object, and call Raise with the client instance followed
' by those values in a fixed order. A True from a request means only that the command was sent;
' data reaches callers only through the raised events. Every handler wraps its work in a Try whose
' Catch is empty, so input that throws while parsing produces no event at all instead of an error.
Partial Public Class Interop

    Partial Public Class OCI

        Partial Public Class Client

#Region " Group Call Center Commands "
            '===========================================================================================
            'Group Call Center
            '===========================================================================================

            '------------------------------------------------------------
            'Group Call Center Get Routing Policy Request
            'Get Routing Policy for a Group Call Center Service Instance
            '------------------------------------------------------------
            Public Function GroupCallCenterGetRoutingPolicyRequest(ByVal serviceProviderID As String, ByVal groupID As String) As Boolean
                ' The command text comes entirely from XMLResp.OCI; this method only adds the
                ' client's xmlns and forwards it, so a change to the wire format belongs in that
                ' builder, not here.
                Dim xmlCommand As String = XMLResp.OCI.GroupCallCenterGetRoutingPolicyRequest(serviceProviderID, groupID, xmlns)
                ' True reports only that SendData accepted the command; the policy and table
                ' arrive later through Client_GroupCallCenterGetRoutingPolicyResponse and its
                ' event.
                If SendData(xmlCommand) Then Return True
                Return False
            End Function

            ''' <summary>
            ''' SessionID is not read; the handler works only from the top-level nodes and raises
            ''' the policy string plus a DataTable built from the callCenterTable element.
            ''' </summary>
            Private Sub Client_GroupCallCenterGetRoutingPolicyResponse(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    ' Stays empty when no routingPolicy element is present, so listeners cannot
                    ' tell a missing policy from an empty one.
                    Dim policy As String = ""
                    ' One table serves the whole reply, so if several callCenterTable elements
                    ' appeared, their headings and rows would all be appended to this same table.
                    Dim dt As New DataTable("callCenterTable")
                    For Each n As System.Xml.XmlNode In nodes
                        Select Case n.Name
                            Case "routingPolicy"
                                ' <routingPolicy>UNIFORM_DISTRIBUTION</routingPolicy>
                                policy = n.InnerXml
                            ' Inside callCenterTable, colHeading children define columns and each
                            ' row child becomes one DataRow; children with any other name are
                            ' skipped.
                            Case "callCenterTable"
                                'CallCenterData
                                'ServiceInstanceProfile.PhoneNumber
                                ' ========================================================================
                                ' <callCenterTable>
                                '    <colHeading>userId</colHeading>
                                '    <colHeading>phoneNumber</colHeading>
                                '    <colHeading>PinNumber</colHeading>
                                '    <row>
                                '       <col>342</col>
                                '    </row>
                                ' </callCenterTable>
                                For Each ct As System.Xml.XmlNode In n.ChildNodes
                                    ' Columns.Add with only a name creates a String column, so
                                    ' every cell is text; a repeated heading name throws a
                                    ' DuplicateNameException, and the empty catch then suppresses
                                    ' the event.
                                    If ct.Name = "colHeading" Then dt.Columns.Add(ct.InnerXml)
                                    ' A row can only use the columns that exist when it is
                                    ' reached, so every colHeading must come before the rows that
                                    ' depend on it.
                                    If ct.Name = "row" Then
                                        Dim row As DataRow = dt.NewRow
                                        ' Cells are filled by position, not by name. With headings
                                        ' userId, phoneNumber and PinNumber and a row holding only
                                        ' <col>342</col>, the row gets userId = "342" and the
                                        ' other two cells stay DBNull. A row with more col
                                        ' children than headings throws IndexOutOfRangeException,
                                        ' and no event is raised.
                                        For i As Integer = 0 To ct.ChildNodes.Count - 1
                                            ' InnerXml keeps markup, so a cell whose text contains
                                            ' an ampersand is stored as the escaped entity, not
                                            ' the decoded character.
                                            row.Item(i) = ct.ChildNodes.Item(i).InnerXml
                                        Next
                                        ' NewRow only creates a detached row; this Add is what
                                        ' puts it into dt, and without it the table would stay
                                        ' empty.
                                        dt.Rows.Add(row)
                                    End If
                                Next
                        End Select
                    Next
                    ' Argument order is the contract with listeners: sender, policy string, then
                    ' the table. Any exception above skips this line, so a partly built table is
                    ' never raised.
                    Raise(GroupCallCenterGetRoutingPolicyResponseEvent, New Object() {Me, policy, dt})
                Catch ex As Exception

                End Try
            End Sub

            '----------------------------------------------------
            'Group Call Center Get Bounced Call Setting Request
            '----------------------------------------------------
            Public Function GroupCallCenterBouncedCallGetRequest17(ByVal userId As String) As Boolean
                ' Unlike the routing-policy request, this one is keyed by a single userId rather
                ' than provider and group IDs.
                Dim xmlCommand As String = XMLResp.OCI.GroupCallCenterBouncedCallGetRequest17(userId, xmlns)
                If SendData(xmlCommand) Then Return True
                Return False
            End Function

            ''' <summary>
            ''' Collects nine bounced-call settings as raw strings without converting booleans or
            ''' numbers, so values such as "false" and "15" reach listeners exactly as text.
            ''' </summary>
            Private Sub Client_GroupCallCenterBouncedCallGetResponse17(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    'Group Call Center Bounced Call Setting
                    '- Bouncing Unavailable Call Center
                    '- Bouncing Parameter
                    '- Bounced Call Transfer Setting

                    ' <isActive>false</isActive>
                    ' <numberOfRingsBeforeBouncingCall>1</numberOfRingsBeforeBouncingCall>
                    ' <enableTransfer>false</enableTransfer>
                    ' <transferPhoneNumber/>
                    ' <bounceCallWhenAgentUnavailable>false</bounceCallWhenAgentUnavailable>
                    ' <alertCallCenterCallOnHold>false</alertCallCenterCallOnHold>
                    ' <alertCallCenterCallOnHoldSeconds>60</alertCallCenterCallOnHoldSeconds>
                    ' <bounceCallCenterCallOnHold>true</bounceCallCenterCallOnHold>
                    ' <bounceCallCenterCallOnHoldSeconds>15</bounceCallCenterCallOnHoldSeconds>
                    Dim active As String = "" 'isActive
                    Dim rings As String = "" 'numberOfRingsBeforeBouncingCall
                    Dim transfer As String = "" 'enableTransfer
                    ' Every local starts empty, so an element missing from the reply is
                    ' indistinguishable from an empty element such as <transferPhoneNumber/>,
                    ' whose InnerXml is also an empty string.
                    Dim tphone As String = "" 'transferPhoneNumber

                    Dim bounce As String = "" 'bounceCallWhenAgentUnavailable
                    Dim alert As String = "" 'alertCallCenterCallOnHold
                    Dim alertSec As String = "" 'alertCallCenterCallOnHoldSeconds
                    Dim bouncewo As String = "" 'bounceCallCenterCallOnHold
                    Dim bouncewoSec As String = "" 'bounceCallCenterCallOnHoldSeconds

                    ' If an element appears twice, the later value overwrites the earlier one.
                    For Each n As System.Xml.XmlNode In nodes
                        Select Case n.Name
                            Case "isActive"
                                active = n.InnerXml
                            Case "numberOfRingsBeforeBouncingCall"
                                rings = n.InnerXml
                            Case "enableTransfer"
                                transfer = n.InnerXml
                            Case "transferPhoneNumber"
                                tphone = n.InnerXml

                            Case "bounceCallWhenAgentUnavailable"
                                bounce = n.InnerXml
                            Case "alertCallCenterCallOnHold"
                                alert = n.InnerXml
                            Case "alertCallCenterCallOnHoldSeconds"
                                alertSec = n.InnerXml
                            Case "bounceCallCenterCallOnHold"
                                bouncewo = n.InnerXml
                            Case "bounceCallCenterCallOnHoldSeconds"
                                bouncewoSec = n.InnerXml
                        End Select
                    Next
                    ' The nine values follow the sender in the order the locals are declared.
                    ' Listeners read them by position, so adding a setting means appending it here
                    ' and updating every handler of this event.
                    Raise(GroupCallCenterBouncedCallGetResponse17Event, New Object() {Me, active, rings, transfer, tphone, bounce, alert, alertSec, bouncewo, bouncewoSec})
                Catch ex As Exception

                End Try
            End Sub

            '----------------------------------------------------
            'Group Call Center Get Overflow Request
            '----------------------------------------------------
            Public Function GroupCallCenterOverflowGetRequest17(ByVal userId As String) As Boolean
                Dim xmlCommand As String = XMLResp.OCI.GroupCallCenterOverflowGetRequest17(userId, xmlns)
                ' As with the other requests, the Boolean reflects only whether SendData
                ' succeeded.
                If SendData(xmlCommand) Then Return True
                Return False
            End Function

            ''' <summary>
            ''' Only six overflow values are kept; videoMessageSelection and the audio and video
            ''' list elements are matched below but never stored.
            ''' </summary>
            Private Sub Client_GroupCallCenterOverflowGetResponse17(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    'Overflow Action
                    'Overflow Announcement Setting
                    '- Play Announcement before Overflow Processing
                    '- Audio Message Selection
                    '------------------------------------
                    'Overflow Timeout Setting
                    '- Overflow After Timeout
                    '- Overflow Timeout
                    'Overflow Number of Rings Setting
                    '- Overflow After Number of Rings
                    '- Overflow Number of Rings
                    'Overflow On Agent Unavailability
                    'Overflow Announcement Setting
                    '- Play Announcement when Call is Routed to Agents
                    '- Audio Message Selection
                    'Overflow Calls When Agents Unavailable
                    'Overflow Announcement Setting
                    '- Play Announcement When Call Arrives
                    '- Audio Message Selection
                    '------------------------------------
                    ' <action>AUDIO</action>
                    ' <transferPhoneNumber />
                    ' <overflowAfterTimeout>false</overflowAfterTimeout>
                    ' <timeoutSeconds>45</timeoutSeconds>
                    ' <playAnnouncementBeforeOverflowProcessing>false</playAnnouncementBeforeOverflowProcessing>
                    ' <audioMessageSelection>DEFAULT</audioMessageSelection>
                    '   <audioUrlList xsi:nil="true" />
                    '   <audioFileList xsi:nil="true" />
                    '   <audioMediaTypeList xsi:nil="true" />
                    ' <videoMessageSelection>DEFAULT</videoMessageSelection>
                    '   <videoUrlList xsi:nil="true" />
                    '   <videoFileList xsi:nil="true" />
                    '   <videoMediaTypeList xsi:nil="true" />
                    '------------------------------------
                    Dim action As String = ""
                    Dim toNumber As String = ""
                    Dim after As String = ""
                    Dim timeout As String = ""
                    Dim playAnnouncement As String = ""
                    Dim msg As String = ""
                    For Each n As System.Xml.XmlNode In nodes
                        Select Case n.Name
                            Case "action"
                                action = n.InnerXml
                            Case "transferPhoneNumber"
                                toNumber = n.InnerXml
                            Case "overflowAfterTimeout"
                                after = n.InnerXml
                            Case "timeoutSeconds"
                                ' timeoutSeconds is kept as text such as "45"; no range check or
                                ' numeric conversion happens here.
                                timeout = n.InnerXml
                            Case "playAnnouncementBeforeOverflowProcessing"
                                playAnnouncement = n.InnerXml
                            Case "audioMessageSelection"
                                msg = n.InnerXml

                            ' These empty Case arms do nothing. VB Select Case has no
                            ' fall-through, so listing a name only marks it as recognised and
                            ' ignored, with the same effect as leaving it out.
                            Case "audioUrlList"
                            Case "audioFileList"
                            Case "audioMediaTypeList"
                            Case "videoMessageSelection"
                            Case "videoUrlList"
                            Case "videoFileList"
                            Case "videoMediaTypeList"
                        End Select
                    Next
                    ' Payload order is sender, action, transfer number, timeout flag, timeout
                    ' seconds, announcement flag, then audio message selection.
                    Raise(GroupCallCenterOverflowGetResponse17Event, New Object() {Me, action, toNumber, after, timeout, playAnnouncement, msg})
                Catch ex As Exception

                End Try
            End Sub

            '----------------------------------------------------
            'Group Call Center Get Night Service Request
            '----------------------------------------------------
            Public Function GroupCallCenterNightServiceGetRequest17(ByVal userId As String) As Boolean
                ' Builds and sends the night-service query for one userId; the result reflects
                ' only SendData.
                Dim xmlCommand As String = XMLResp.OCI.GroupCallCenterNightServiceGetRequest17(userId, xmlns)
                If SendData(xmlCommand) Then Return True
                Return False
            End Function

            Private Sub Client_GroupCallCenterNightServiceGetResponse17(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    'Night Service
                    ' <schedule xsi:nil="true" />
                    '------------------------------------
                    'Day of Week -> Forever
                    '------------------------------------
                    ' <action>UNCHANGED</action>
                    ' <transferPhoneNumber />
                    ' <audioMessageSelection>DEFAULT</audioMessageSelection>
                    '   <audioUrlList xsi:nil="true" />
                    '   <audioFileList xsi:nil="true" />
                    '   <audioMediaTypeList xsi:nil="true" />
                    ' <videoMessageSelection>DEFAULT</videoMessageSelection>
                    '   <videoUrlList xsi:nil="true" />
                    '   <videoFileList xsi:nil="true" />
                    '   <videoMediaTypeList xsi:nil="true" />
                Catch ex As Exception

                End Try
            End Sub

            '----------------------------------------------------
            'Group Call Center Get Stranded Call Request
            '----------------------------------------------------
            Public Function GroupCallCenterStrandedCallGetRequest17(ByVal userId As String) As Boolean
                Dim xmlCommand As String = XMLResp.OCI.GroupCallCenterStrandedCallGetRequest17(userId, xmlns)
                If SendData(xmlCommand) Then Return True
                Return False
            End Function

            ''' <summary>
            ''' Reduces the stranded-call reply to its action and transfer number; the audio and
            ''' video elements are recognised below but dropped.
            ''' </summary>
            Private Sub Client_GroupCallCenterStrandedCallGetResponse17(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    'Stranded Call Setting
                    ' <action>AUDIO</action>
                    ' <transferPhoneNumber/>
                    ' <audioMessageSelection>DEFAULT</audioMessageSelection>
                    '   <audioUrlList xsi:nil="true" />
                    '   <audioFileList xsi:nil="true" />
                    '   <audioMediaTypeList xsi:nil="true" />
                    ' <videoMessageSelection>DEFAULT</videoMessageSelection>
                    '   <videoUrlList xsi:nil="true" />
                    '   <videoFileList xsi:nil="true" />
                    '   <videoMediaTypeList xsi:nil="true" />
                    Dim action As String = "" 'action
                    Dim tphone As String = "" 'transferPhoneNumber
                    For Each n As System.Xml.XmlNode In nodes
                        Select Case n.Name
                            Case "action"
                                action = n.InnerXml
                            Case "transferPhoneNumber"
                                tphone = n.InnerXml
                            ' Unlike the overflow handler, audioMessageSelection is not captured
                            ' here, so listeners of this event never receive which message is
                            ' selected.
                            Case "audioMessageSelection"
                            Case "audioUrlList"
                            Case "audioFileList"
                            Case "audioMediaTypeList"
                            Case "videoMessageSelection"
                            Case "videoUrlList"
                            Case "videoFileList"
                            Case "videoMediaTypeList"
                        End Select
                    Next

                    ' Raised with exactly three items: sender, action and transfer number.
                    Raise(GroupCallCenterStrandedCallGetResponse17Event, New Object() {Me, action, tphone})
                Catch ex As Exception

                End Try
            End Sub

            '----------------------------------------------------
            'Group Call Center Get Forced Forwarding Request
            '----------------------------------------------------
            Public Function GroupCallCenterForcedForwardingGetRequest17(ByVal userId As String) As Boolean
                Dim xmlCommand As String = XMLResp.OCI.GroupCallCenterForcedForwardingGetRequest17(userId, xmlns)
                If SendData(xmlCommand) Then Return True
                Return False
            End Function

            ''' <summary>
            ''' Walks the same element layout as the stranded-call reply and raises the same
            ''' three-item shape, namely sender, action and transfer number, on its own event.
            ''' </summary>
            Private Sub Client_GroupCallCenterForcedForwardingGetResponse17(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    'Forced Forwarding
                    ' <action>UNCHANGED</action>
                    ' <transferPhoneNumber />
                    ' <audioMessageSelection>DEFAULT</audioMessageSelection>
                    '   <audioUrlList xsi:nil="true" />
                    '   <audioFileList xsi:nil="true" />
                    '   <audioMediaTypeList xsi:nil="true" />
                    ' <videoMessageSelection>DEFAULT</videoMessageSelection>
                    '   <videoUrlList xsi:nil="true" />
                    '   <videoFileList xsi:nil="true" />
                    '   <videoMediaTypeList xsi:nil="true" />
                    Dim action As String = "" 'action
                    Dim tphone As String = "" 'transferPhoneNumber
                    For Each n As System.Xml.XmlNode In nodes
                        Select Case n.Name
                            Case "action"
                                action = n.InnerXml
                            Case "transferPhoneNumber"
                                tphone = n.InnerXml
                            Case "audioMessageSelection"
                            Case "audioUrlList"
                            Case "audioFileList"
                            Case "audioMediaTypeList"
                            Case "videoMessageSelection"
                            Case "videoUrlList"
                            Case "videoFileList"
                            Case "videoMediaTypeList"
                        End Select
                    Next

                    Raise(GroupCallCenterForcedForwardingGetResponse17Event, New Object() {Me, action, tphone})
                Catch ex As Exception

                End Try
            End Sub

            '----------------------------------------------------
            'Group Call Center Get Announcement Request
            '----------------------------------------------------
            Public Function GroupCallCenterGetAnnouncementRequest17(ByVal userId As String) As Boolean
                Dim xmlCommand As String = XMLResp.OCI.GroupCallCenterGetAnnouncementRequest17(userId, xmlns)
                If SendData(xmlCommand) Then Return True
                Return False
            End Function

            ''' <summary>
            ''' Reads three announcement values. selection is filled only from an element named
            ''' entranceAudioMessageSelection, and no other element name sets it.
            ''' </summary>
            Private Sub Client_GroupCallCenterGetAnnouncementResponse17(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    ' Indicates whether to play the audio and video message when a call 
                    ' enters the call center. If true, either <audioMessageSelection> or 
                    ' <videoMessageSelection> must be specified.
                    Dim play As String = "" 'playEntranceMessage
                    Dim mandatory As String = "" 'mandatoryEntranceMessage
                    Dim selection As String = "" 'audioMessageSelection
                    For Each n As System.Xml.XmlNode In nodes
                        Select Case n.Name
                            Case "playEntranceMessage"
                                play = n.InnerXml
                            Case "mandatoryEntranceMessage"
                                mandatory = n.InnerXml
                            Case "entranceAudioMessageSelection"
                                selection = n.InnerXml
                        End Select
                    Next
                    ' Order is sender, play flag, mandatory flag, then selection, all as raw
                    ' strings.
                    Raise(GroupCallCenterGetAnnouncementResponse17Event, New Object() {Me, play, mandatory, selection})
                Catch ex As Exception

                End Try
            End Sub



#End Region

            ''' <summary>
            ''' Collects one music-on-hold instance's flags and sources as strings and raises them
            ''' with the client as sender.
            ''' </summary>
            Private Sub Client_GroupMusicOnHoldGetInstanceResponse16(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    Dim user_id As String = ""
                    Dim activeCallHold As String = "" 'isActiveDuringCallHold
                    Dim activeCallPark As String = "" 'isActiveDuringCallPark
                    Dim activeBusyCamp As String = "" 'isActiveDuringBusyCampOn
                    Dim enableVideo As String = ""  'enableVideo
                    Dim source As String = ""
                    Dim useAlternateSource As String = "" 'useAlternateSourceForInternalCalls
                    Dim internalSource As String = ""

                    For Each n As System.Xml.XmlNode In nodes
                        Select Case n.Name
                            Case "serviceUserId"
                                user_id = n.InnerXml
                            Case "isActiveDuringCallHold"
                                activeCallHold = n.InnerXml
                            Case "isActiveDuringCallPark"
                                activeCallPark = n.InnerXml
                            Case "isActiveDuringBusyCampOn"
                                activeBusyCamp = n.InnerXml
                            Case "enableVideo"
                                enableVideo = n.InnerXml
                                '<source>
                                '    <mediaFileName>MOH-Short-guitar.wav</mediaFileName>
                                '    <fileLength>2018</fileLength>
                            Case "source"
                                '<audioFile>
                                '    <mediaFileType>audio/x-wav</mediaFileType>
                                '    <audioCodec>wav</audioCodec>
                                '    <initialFileDate>2010-04-22T15:30:28.000-04:00</initialFileDate>
                                '</audioFile>
                                '<mediaFileName>MOH-Short-guitar.wav</mediaFileName>
                                '<fileLength>2018</fileLength>
                                ' source As MusicOnHoldMediaFileKey
                                source = n.InnerXml
                            Case "useAlternateSourceForInternalCalls"
                                useAlternateSource = n.InnerXml
                            Case "internalSource"
                                ' source is a nested element, so its InnerXml is the child markup,
                                ' such as audioFile, mediaFileName and fileLength, returned as one
                                ' XML string rather than a file name. internalSource is taken the
                                ' same way, and listeners must parse both themselves.
                                internalSource = n.InnerXml
                        End Select
                    Next
                    ' Eight values follow the sender in declaration order, starting with
                    ' serviceUserId and ending with internalSource.
                    Raise(GroupMusicOnHoldGetInstanceResponse16Event, New Object() {Me, user_id, activeCallHold, activeCallPark, activeBusyCamp, enableVideo, source, useAlternateSource, internalSource})

                Catch ex As Exception

                End Try
            End Sub

            ''' <summary>
            ''' Takes a department as well as provider and group IDs. All three go unchanged to
            ''' XMLResp.OCI, and True means only that the command was sent.
            ''' </summary>
            Public Function GroupMusicOnHoldGetInstanceRequest16(ByVal serviceProviderId As String, ByVal groupId As String, ByVal department As String) As Boolean
                Dim xmlCommand As String = XMLResp.OCI.GroupMusicOnHoldGetInstanceRequest16(serviceProviderId, groupId, department, xmlns)
                If SendData(xmlCommand) Then Return True
                Return False
            End Function
#Region " UserGetRequest17 Events "
            ''' <summary>
            ''' Fills a single User object from the reply instead of a positional array, so
            ''' listeners receive one typed argument after the sender.
            ''' </summary>
            Private Sub Client_UserGetResponseR17(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    ' A fresh User is built for each reply; properties for elements absent from
                    ' the reply keep whatever defaults that class gives them.
                    Dim user As New PasscoderesetTool.Schema.R17.User
                    For Each n As System.Xml.XmlNode In nodes
                        Select Case n.Name
                            Case "serviceProviderId"
                                user.ServiceProviderId = n.InnerXml
                            Case "groupId"
                                user.GroupId = n.InnerXml
                            Case "lastName"
                                user.LastName = n.InnerXml
                            Case "firstName"
                                user.FirstName = n.InnerXml
                            Case "callingLineIdLastName"
                                user.CallingLineIdLastName = n.InnerXml
                            Case "callingLineIdFirstName"
                                user.CallingLineIdFirstName = n.InnerXml
                            Case "hiraganaLastName"
                                user.HiraganaLastName = n.InnerXml
                            Case "hiraganaFirstName"
                                user.HiraganaFirstName = n.InnerXml
                            Case "phoneNumber"
                                user.PhoneNumber = n.InnerXml
                            Case "extension"
                                user.Extension = n.InnerXml
                            Case "callingLineIdPhoneNumber"
                                user.CallingLineIdPhoneNumber = n.InnerXml

                            Case "department"
                                ' department is nested, so its children are walked and copied into
                                ' separate DepartmentServiceProviderId, DepartmentGroupId and
                                ' DepartmentName properties instead of storing the markup as one
                                ' string.
                                For Each p As System.Xml.XmlNode In n
                                    Select Case p.Name
                                        Case "serviceProviderId"
                                            user.DepartmentServiceProviderId = p.InnerXml
                                        Case "groupId"
                                            user.DepartmentGroupId = p.InnerXml
                                        Case "name"
                                            user.DepartmentName = p.InnerXml
                                    End Select
                                Next
                            Case "departmentFullPath"
                                user.DepartmentFullPath = n.InnerXml
                            Case "language"
                                user.Language = n.InnerXml
                            Case "timeZone"
                                user.TimeZone = n.InnerXml
                            Case "timeZoneDisplayName"
                                user.TimeZoneDisplayName = n.InnerXml
                            Case "defaultAlias"
                                user.DefaultAlias = n.InnerXml
                            ' _alias has an empty arm of its own. VB does not fall through, so it
                            ' is ignored and never reaches the accessDeviceEndpoint code below.
                            Case "_alias"
                            Case "accessDeviceEndpoint"

                                For Each p As System.Xml.XmlNode In n
                                    Select Case p.Name
                                        Case "accessDevice"
                                            ' Item returns the first child element with the given
                                            ' name, or Nothing if there is none. If accessDevice
                                            ' lacks deviceLevel or deviceName, the InnerXml call
                                            ' throws, and the empty catch drops the whole UserGet
                                            ' event.
                                            user.AccessDeviceEndpointDeviceLevel = p.Item("deviceLevel").InnerXml
                                            user.AccessDeviceEndpointDeviceName = p.Item("deviceName").InnerXml
                                            '<accessDevice>
                                            '    <deviceLevel>Group</deviceLevel>
                                            '</accessDevice>
                                        Case "linePort"
                                            ' linePort is stored as its text.
                                            ' staticRegistrationCapable and useDomain are matched
                                            ' at this nested level, as children of
                                            ' accessDeviceEndpoint, not of the reply root.
                                            user.AccessDeviceEndpointLinePort = p.InnerXml
                                            '<staticRegistrationCapable>false</staticRegistrationCapable>
                                            '<useDomain>false</useDomain>
                                        Case "staticRegistrationCapable"
                                            user.AccessDeviceEndpointStaticRegistrationCapable = p.InnerXml
                                        Case "useDomain"
                                            user.AccessDeviceEndpointUseDomain = p.InnerXml
                                    End Select
                                Next

                            ' These names, like yahooId, address, nationalPrefix and the zone
                            ' names below, are recognised but not copied, so the User never
                            ' carries them.
                            Case "trunkAddressing"
                            Case "title"
                            Case "pagerPhoneNumber"

                            Case "mobilePhoneNumber"
                                user.MobilePhoneNumber = n.InnerXml
                            Case "emailAddress"
                                user.EmailAddress = n.InnerXml
                            Case "yahooId"
                            Case "addressLocation"
                            Case "address"
                            Case "countryCode"
                                user.CountryCode = n.InnerXml
                            Case "nationalPrefix"
                            Case "networkClassOfService"
                            Case "officeZoneName"
                            Case "primaryZoneName"

                        End Select
                    Next
                    ' The populated User is the only payload after the sender; an exception
                    ' anywhere above skips this line, so listeners never receive a partly filled
                    ' user.
                    Raise(UserGetResponseR17Event, New Object() {Me, user})
                Catch ex As Exception

                End Try
            End Sub

#End Region

        End Class

    End Class
End Class
