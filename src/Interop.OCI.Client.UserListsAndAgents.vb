' Builds user, call-forwarding, voicemail greeting and call-center list requests through
' XMLResp.OCI and sends them with SendData, and turns the matching response element lists into
' event arguments. Each request method passes the shared xmlns field to the builder and reports
' back whatever success flag SendData gave. Each private handler takes a SessionID and an
' XmlNodeList of response children, reads values out of it, and ends with Me.Raise on an event
' field, passing Me first and the parsed values after it. The values are flat strings, a Boolean,
' or a DataTable built from colHeading and row elements. Every handler runs inside a Try with an
' empty Catch, so a response that fails to parse raises no event and surfaces no error.
Option Strict Off
Option Explicit On

Imports System.Xml

Partial Public Class Interop
	Partial Public Class OCI


		Partial Public Class Client

#Region "User Get 17"

            ''' <summary>
            ''' Reads one user's profile from the response children by element name and raises
            ''' UserGetResponse17Event with all the values. Elements the response does not contain
            ''' stay as empty strings, and unknown element names are ignored. If an element name
            ''' appears twice, the later one wins.
            ''' </summary>
            Private Sub Client_UserGetResponse17(ByVal SessionID As String, ByVal nodes As XmlNodeList)

                ' Any exception in the loop or in the Raise is swallowed by the empty Catch below,
                ' so the event is then not raised at all.
                Try
                    ' Every field starts as "" so that listeners always get a string in each
                    ' position, even when the response leaves the element out.
                    Dim serviceProviderId As String = ""
                    Dim groupId As String = ""
                    Dim lastName As String = ""
                    Dim firstName As String = ""
                    Dim callingLineIdLastName As String = ""
                    Dim callingLineIdFirstName As String = ""
                    Dim hiraganaLastName As String = ""
                    Dim hiraganaFirstName As String = ""
                    Dim phoneNumber As String = ""
                    Dim extension As String = ""
                    Dim callingLineIdPhoneNumber As String = ""
                    Dim department As String = ""
                    Dim departmentfullpath As String = ""
                    Dim language As String = ""
                    Dim timeZone As String = ""
                    Dim timeZoneDisplayName As String = ""
                    Dim defaultAlias As String = ""
                    Dim _alias As String = ""

                    Dim deviceLevel As String = ""
                    Dim deviceName As String = ""
                    Dim linePort As String = ""
                    Dim staticRegistrationCapable As String = ""
                    Dim useDomain As String = ""
                    Dim trunkAddressing As String = ""

                    Dim title As String = ""
                    Dim pagerPhoneNumber As String = ""
                    Dim mobilePhoneNumber As String = ""
                    Dim emailAddress As String = ""
                    Dim yahooId As String = ""

                    Dim addressLocation As String = ""
                    Dim address As String = ""
                    Dim countryCode As String = ""
                    Dim nationalPrefix As String = ""
                    Dim networkClassOfService As String = ""
                    Dim officeZoneName As String = ""
                    Dim primaryZoneName As String = ""

                    ' Only direct children of the response are matched here; the one nested
                    ' structure read is accessDeviceEndpoint, which gets its own inner loop.
                    For Each node As XmlNode In nodes
                        Select Case node.Name
                            Case "serviceProviderId"
                                serviceProviderId = node.InnerXml
                            Case "groupId"
                                groupId = node.InnerXml
                            ' The name fields use InnerText, so an escaped value such as "A &amp;
                            ' B" arrives as "A & B". The other fields use InnerXml and keep any
                            ' markup or entity escapes exactly as written.
                            Case "lastName"
                                lastName = node.InnerText
                            Case "firstName"
                                firstName = node.InnerText
                            Case "callingLineIdLastName"
                                callingLineIdLastName = node.InnerText
                            Case "callingLineIdFirstName"
                                callingLineIdFirstName = node.InnerText
                            Case "hiraganaLastName"
                                hiraganaLastName = node.InnerText
                            Case "hiraganaFirstName"
                                hiraganaFirstName = node.InnerText
                            Case "phoneNumber"
                                phoneNumber = node.InnerXml
                            Case "extension"
                                extension = node.InnerXml
                            Case "callingLineIdPhoneNumber"
                                callingLineIdPhoneNumber = node.InnerXml
                            Case "department"
                                department = node.InnerXml
                            Case "departmentFullPath"
                                departmentfullpath = node.InnerXml
                            Case "language"
                                language = node.InnerXml
                            Case "timeZone"
                                timeZone = node.InnerXml
                            Case "timeZoneDisplayName"
                                timeZoneDisplayName = node.InnerXml
                            Case "defaultAlias"
                                defaultAlias = node.InnerXml
                            Case "alias"
                                _alias = node.InnerXml
                            Case "accessDeviceEndpoint"

                                ' Walks the endpoint's children, so linePort,
                                ' staticRegistrationCapable and useDomain are read from inside
                                ' accessDeviceEndpoint and not from the top level.
                                For Each deviceNode As XmlNode In node
                                    Select Case deviceNode.Name
                                        Case "accessDevice"

                                            ' Item(name) finds a child element by name. If
                                            ' accessDevice lacks either deviceLevel or deviceName,
                                            ' the call throws, the Catch takes it, and the whole
                                            ' response produces no event.
                                            deviceLevel = deviceNode.Item("deviceLevel").InnerXml
                                            deviceName = deviceNode.Item("deviceName").InnerXml

                                        Case "linePort"
                                            linePort = deviceNode.InnerXml
                                        Case "staticRegistrationCapable"
                                            staticRegistrationCapable = deviceNode.InnerXml
                                        Case "useDomain"
                                            useDomain = deviceNode.InnerXml
                                    End Select
                                Next

                            Case "trunkAddressing"
                                trunkAddressing = node.InnerXml

                            Case "title"
                                title = node.InnerXml
                            Case "pagerPhoneNumber"
                                pagerPhoneNumber = node.InnerXml
                            Case "mobilePhoneNumber"
                                mobilePhoneNumber = node.InnerXml
                            Case "emailAddress"
                                emailAddress = node.InnerXml
                            Case "yahooId"
                                yahooId = node.InnerXml

                            Case "addressLocation"
                                addressLocation = node.InnerXml
                            Case "address"
                                address = node.InnerXml
                            Case "countryCode"
                                countryCode = node.InnerXml
                            Case "nationalPrefix"
                                nationalPrefix = node.InnerXml
                            Case "networkClassOfService"
                                networkClassOfService = node.InnerXml
                            Case "officeZoneName"
                                officeZoneName = node.InnerXml
                            Case "primaryZoneName"
                                primaryZoneName = node.InnerXml

                        End Select

                    Next

                    ' Listeners read the arguments by position. The array is Me followed by 36
                    ' strings in this exact order, starting with serviceProviderId and ending with
                    ' primaryZoneName, so adding, removing or moving an entry changes what every
                    ' handler receives.
                    Me.Raise(UserGetResponse17Event, New Object() {Me, serviceProviderId, groupId _
                                                , lastName, firstName _
                                                , callingLineIdLastName, callingLineIdFirstName _
                                                , hiraganaLastName, hiraganaFirstName _
                                                , phoneNumber, extension, callingLineIdPhoneNumber _
                                                , department, departmentfullpath, language _
                                                , timeZone, timeZoneDisplayName, defaultAlias, _alias _
                                                , deviceLevel, deviceName, linePort _
                                                , staticRegistrationCapable, useDomain, trunkAddressing _
                                                , title, pagerPhoneNumber, mobilePhoneNumber _
                                                , emailAddress, yahooId _
                                                , addressLocation, address, countryCode _
                                                , nationalPrefix, networkClassOfService, officeZoneName _
                                                , primaryZoneName})

                Catch ex As Exception

                End Try


            End Sub

#End Region

#Region "UserCallForwardingNotReachableGet and Modify"
            ''' <summary>
            ''' Builds the get request for the client's own Username field. Because Option Strict is
            ''' Off and no return type is declared, the True or False comes back as an Object
            ''' holding a Boolean.
            ''' </summary>
            Public Function UserCallForwardingNotReachableGetRequest()
                Dim StrCmd As String = XMLResp.OCI.UserCallForwardingNotReachableGetRequest(Username, xmlns)

                If SendData(StrCmd) Then
                    Return True
                Else
                    Return False
                End If

            End Function

            ''' <summary>
            ''' This overload queries another user. The untyped argument is turned into a string
            ''' with CStr before the request is built.
            ''' </summary>
            Public Function UserCallForwardingNotReachableGetRequest(ByVal _Username)
                Dim StrCmd As String = XMLResp.OCI.UserCallForwardingNotReachableGetRequest(CStr(_Username), xmlns)

                If SendData(StrCmd) Then
                    Return True
                Else
                    Return False
                End If

            End Function

            ''' <summary>
            ''' Sends the new active flag and forward-to number for userId. The result only says
            ''' whether SendData reported success, not whether the server accepted the change; the
            ''' server's reply arrives later through the handler below.
            ''' </summary>
            Public Function UserCallForwardingNotReachableModifyRequest(ByVal userId As String, ByVal isActive As Boolean, ByVal forwardToPhoneNumber As String) As Boolean
                Dim StrCmd As String = XMLResp.OCI.UserCallForwardingNotReachableModifyRequest(userId, isActive, forwardToPhoneNumber, xmlns)

                If SendData(StrCmd) Then
                    Return True
                Else
                    Return False
                End If

            End Function

            ''' <summary>
            ''' Raises UserCallForwardingNotReachableGetResponseEvent with Me, the active flag and
            ''' the forward-to number. Without an isActive element the flag stays False, and without
            ''' forwardToPhoneNumber the number stays "".
            ''' </summary>
            Private Sub Client_UserCallForwardingNotReachableGetResponse(ByVal SessionID As String, ByVal nodes As XmlNodeList)
                Try
                    Dim tmpIsActive As Boolean = False
                    Dim tmpForwardToPhoneNumber As String = ""

                    For Each node As XmlNode In nodes
                        Select Case node.Name
                            Case "isActive"
                                ' CBool parses "true" or "false" regardless of case, and turns
                                ' numeric text into True when it is nonzero. Any other text
                                ' throws, and the empty Catch then drops the event.
                                tmpIsActive = CBool(node.InnerXml)
                            Case "forwardToPhoneNumber"
                                tmpForwardToPhoneNumber = node.InnerXml
                        End Select
                    Next
                    Me.Raise(UserCallForwardingNotReachableGetResponseEvent, New Object() {Me, tmpIsActive, tmpForwardToPhoneNumber})
                Catch ex As Exception

                End Try
            End Sub

            ''' <summary>
            ''' The modify reply carries nothing to parse, so the handler ignores the node list and
            ''' raises its event with only Me, which acts as an acknowledgement.
            ''' </summary>
            Private Sub Client_UserCallForwardingNotReachableModifyRequest(ByVal SessionID As String, ByVal nodes As XmlNodeList)
                Try
                    Me.Raise(UserCallForwardingNotReachableModifyRequestResponseEvent, New Object() {Me})
                Catch ex As Exception

                End Try
            End Sub

#End Region

#Region "Commpilot User Services"

            ''' <summary>
            ''' Sends a voicemail greeting change for userid with the given no-answer ring count.
            ''' Note that xmlns comes before the ring count in the builder's parameter order.
            ''' </summary>
            Public Function UserVoiceMessagingUserModifyGreetingRequest16(ByVal userid As String, ByVal noAnswerNumberOfRings As Integer)
                Dim StrCmd As String = XMLResp.OCI.UserVoiceMessagingUserModifyGreetingRequest16(userid, xmlns, noAnswerNumberOfRings)

                If SendData(StrCmd) Then
                    Return True
                Else
                    Return False
                End If

            End Function

            ''' <summary>
            ''' Acknowledgement handler that raises its event with just Me and reads no data from
            ''' the reply.
            ''' </summary>
            Private Sub Client_UserVoiceMessagingUserModifyGreetingRequest16Response(ByVal SessionID As String, ByVal nodes As XmlNodeList)
                Try
                    Me.Raise(UserVoiceMessagingUserModifyGreetingRequest16ResponseEvent, New Object() {Me})
                Catch ex As Exception

                End Try
            End Sub

#End Region

#Region "UserGetListInGroup"

            ''' <summary>
            ''' Asks for the user list of one group, identified by both the service provider and the
            ''' group ID.
            ''' </summary>
            Public Function UserGetListInGroupRequest(ByVal ServiceProviderID As String, ByVal GroupID As String) As Boolean
                Dim StrCmd As String = XMLResp.OCI.UserGetListInGroupRequest(ServiceProviderID, GroupID, xmlns)
                If SendData(StrCmd) Then
                    Return True
                Else
                    Return False
                End If
            End Function


            ''' <summary>
            ''' Builds a DataTable from the response children and raises
            ''' UserGetListInGroupResponseEvent with it. Each colHeading element adds a column named
            ''' after its text, and each row element adds one row whose cells are filled by
            ''' position.
            ''' </summary>
            Private Sub Client_UserGetListInGroupResponse(ByVal SessionID As String, ByVal nodes As XmlNodeList)
                Try
                    ' A single table is created before the outer loop, so the columns and rows
                    ' from all top-level nodes are gathered into it.
                    Dim dtUserTable As New DataTable("userTable")

                    For Each xmlNode As XmlNode In nodes
                        Dim coIndex As Integer
                        For coIndex = 0 To xmlNode.ChildNodes.Count - 1
                            Dim childNode As XmlNode = xmlNode.ChildNodes.Item(coIndex)
                            ' Column names must be unique. A repeated heading makes Columns.Add
                            ' throw, and the empty Catch then drops the whole table.
                            If childNode.Name = "colHeading" Then
                                With dtUserTable.Columns
                                    .Add(childNode.InnerXml)
                                End With
                            End If
                            ' A row is filled using the columns added so far, so the headings have
                            ' to come before the rows. For example, headings "userId" and
                            ' "lastName" followed by a row of two cells "u1" and "Smith" give one
                            ' row with u1 and Smith.
                            If childNode.Name = "row" Then

                                Dim drUserRow As DataRow = dtUserTable.NewRow()

                                Dim rowIndex As Integer
                                For rowIndex = 0 To childNode.ChildNodes.Count - 1
                                    ' Cells are assigned by index. A row with more cells than
                                    ' there are columns throws and no event is raised, while a row
                                    ' with fewer cells leaves the remaining columns as DBNull.
                                    drUserRow(rowIndex) = childNode.ChildNodes.Item(rowIndex).InnerXml

                                Next

                                ' NewRow only creates a detached row; it is not part of the table
                                ' until Rows.Add is called here.
                                dtUserTable.Rows.Add(drUserRow)
                            End If
                        Next
                    Next

                    ' Listeners get Me and the table. With no colHeading or row elements, the
                    ' table arrives with no columns and no rows.
                    Me.Raise(UserGetListInGroupResponseEvent, New Object() {Me, dtUserTable})

                Catch ex As Exception

                End Try

            End Sub
#End Region

#Region "GroupCallCenterGetAgentListRequest"
            ''' <summary>
            ''' Requests the agent list of the call center identified by serviceUserId; like the
            ''' other untyped request functions, it returns a boxed Boolean.
            ''' </summary>
            Public Function GroupCallCenterGetAgentListRequest(ByVal serviceUserId As String)
                Dim StrCmd As String = XMLResp.OCI.GroupCallCenterGetAgentListRequest(serviceUserId, xmlns)
                If SendData(StrCmd) Then
                    Return True
                Else
                    Return False
                End If
            End Function
            ' GetGroupCallCenterGetAgentListResponse
            Private Sub Client_GroupCallCenterGetAgentListResponse(ByVal SessionID As String, ByVal nodes As XmlNodeList)
                ' Uses the same colHeading and row parsing as the group user list, but puts the
                ' result in a table named "agentTable". The same rules hold for duplicate
                ' headings, surplus cells and heading order.
                Try
                    Dim dtStatisticsTable As New DataTable("agentTable")

                    For Each xmlNode As XmlNode In nodes
                        Dim coIndex As Integer
                        For coIndex = 0 To xmlNode.ChildNodes.Count - 1
                            Dim childNode As XmlNode = xmlNode.ChildNodes.Item(coIndex)
                            'ei colheading bagian header kolom dari table
                            If childNode.Name = "colHeading" Then
                                With dtStatisticsTable.Columns
                                    .Add(childNode.InnerXml)
                                End With
                            End If
                            ' row bagian isi dari table nya
                            If childNode.Name = "row" Then

                                Dim drReportRow As DataRow = dtStatisticsTable.NewRow()

                                Dim rowIndex As Integer
                                For rowIndex = 0 To childNode.ChildNodes.Count - 1
                                    drReportRow(rowIndex) = childNode.ChildNodes.Item(rowIndex).InnerXml

                                Next

                                dtStatisticsTable.Rows.Add(drReportRow)
                            End If
                        Next
                    Next

                    ' The agent table goes to listeners as the second argument, after Me.
                    Me.Raise(GroupCallCenterGetAgentListResponseEvent, New Object() {Me, dtStatisticsTable})

                Catch ex As Exception

                End Try
            End Sub

#End Region

#Region "GroupCallCenterGetSupervisorListRequest"
            ''' <summary>
            ''' Requests the supervisor list of the call center identified by serviceUserId.
            ''' </summary>
            Public Function GroupCallCenterGetSupervisorListRequest16(ByVal serviceUserId As String)
                Dim StrCmd As String = XMLResp.OCI.GroupCallCenterGetSupervisorListRequest16(serviceUserId, xmlns)
                If SendData(StrCmd) Then
                    Return True
                Else
                    Return False
                End If
            End Function
            ''' <summary>
            ''' Parses the supervisor reply into "supervisorTable" with the same column and row
            ''' rules, and raises GroupCallCenterGetSupervisorListResponse16Event.
            ''' </summary>
            Private Sub Client_GroupCallCenterGetSupervisorListResponse16(ByVal SessionID As String, ByVal nodes As XmlNodeList)
                Try
                    ' A new table is created for each response, so the rows of earlier replies
                    ' never carry over into this one.
                    Dim dtStatisticsTable As New DataTable("supervisorTable")

                    For Each xmlNode As XmlNode In nodes
                        Dim coIndex As Integer
                        For coIndex = 0 To xmlNode.ChildNodes.Count - 1
                            Dim childNode As XmlNode = xmlNode.ChildNodes.Item(coIndex)
                            'ei colheading bagian header kolom dari table
                            If childNode.Name = "colHeading" Then
                                With dtStatisticsTable.Columns
                                    .Add(childNode.InnerXml)
                                End With
                            End If
                            ' row bagian isi dari table nya
                            If childNode.Name = "row" Then

                                Dim drReportRow As DataRow = dtStatisticsTable.NewRow()

                                Dim rowIndex As Integer
                                For rowIndex = 0 To childNode.ChildNodes.Count - 1
                                    drReportRow(rowIndex) = childNode.ChildNodes.Item(rowIndex).InnerXml

                                Next

                                dtStatisticsTable.Rows.Add(drReportRow)
                            End If
                        Next
                    Next

                    Me.Raise(GroupCallCenterGetSupervisorListResponse16Event, New Object() {Me, dtStatisticsTable})

                Catch ex As Exception

                End Try
            End Sub
#End Region

#Region "Get Instance and Statistics"
            ''' <summary>
            ''' Lists the call centers of a group, narrowed by groupDepartmentName, which is passed
            ''' to the builder along with the provider and group IDs.
            ''' </summary>
            Public Function GroupCallCenterGetInstanceListRequest(ByVal ServiceProviderID As String, ByVal GroupID As String, ByVal groupDepartmentName As String) As Boolean
                Dim StrCmd As String = XMLResp.OCI.GroupCallCenterGetInstanceListRequest(ServiceProviderID, GroupID, groupDepartmentName, xmlns)
                If SendData(StrCmd) Then
                    Return True
                Else
                    Return False
                End If
            End Function
            ''' <summary>
            ''' Requests the access device list of a group. The Boolean result reflects only whether
            ''' the send succeeded.
            ''' </summary>
            Public Function GroupAccessDeviceGetListRequest(ByVal ServiceProviderID As String, ByVal GroupID As String) As Boolean
                Dim StrCmd As String = XMLResp.OCI.GroupAccessDeviceGetListRequest(ServiceProviderID, GroupID, xmlns)
                If SendData(StrCmd) Then
                    Return True
                Else
                    Return False
                End If
            End Function
            ''' <summary>
            ''' Parses the call-center instance list into "callCenterTable" using the same
            ''' heading-then-row scheme. Even though its name ends in Request, it handles the reply
            ''' and raises the instance list response event.
            ''' </summary>
            Private Sub Client_GroupCallCenterGetInstanceListRequest(ByVal SessionID As String, ByVal nodes As XmlNodeList)
                Try
                    Dim dtStatisticsTable As New DataTable("callCenterTable")

                    For Each xmlNode As XmlNode In nodes
                        Dim coIndex As Integer
                        For coIndex = 0 To xmlNode.ChildNodes.Count - 1
                            Dim childNode As XmlNode = xmlNode.ChildNodes.Item(coIndex)
                            'ei colheading bagian header kolom dari table
                            If childNode.Name = "colHeading" Then
                                With dtStatisticsTable.Columns
                                    .Add(childNode.InnerXml)
                                End With
                            End If
                            ' row bagian isi dari table nya
                            If childNode.Name = "row" Then

                                Dim drReportRow As DataRow = dtStatisticsTable.NewRow()

                                Dim rowIndex As Integer
                                For rowIndex = 0 To childNode.ChildNodes.Count - 1
                                    drReportRow(rowIndex) = childNode.ChildNodes.Item(rowIndex).InnerXml

                                Next

                                dtStatisticsTable.Rows.Add(drReportRow)
                            End If
                        Next
                    Next

                    ' Listeners get Me and the call-center table. If any step above threw, this
                    ' line is never reached and no event is raised.
                    Me.Raise(GroupCallCenterGetInstanceListResponseEvent, New Object() {Me, dtStatisticsTable})

                Catch ex As Exception

                End Try
            End Sub
            ''' <summary>
            ''' Requests statistics for one call-center user over the range from rangeStart to
            ''' rangeEnd. Both bounds are passed to the builder as strings, exactly as given, and
            ''' the function returns the send result.
            ''' </summary>
            Public Function GroupCallCenterGetInstanceStatisticsRequest14sp9(ByVal CallCenterUserID As String, ByVal rangeStart As String, ByVal rangeEnd As String) As Boolean
                Dim StrCmd As String = XMLResp.OCI.GroupCallCenterGetInstanceStatisticsRequest14sp9(CallCenterUserID, rangeStart, rangeEnd, xmlns)
                If SendData(StrCmd) Then
                    Return True
                Else
                    Return False
                End If
            End Function
#End Region
        End Class

	End Class
End Class
