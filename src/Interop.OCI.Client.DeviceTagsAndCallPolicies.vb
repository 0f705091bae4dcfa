' Builds outgoing OCI request messages for a partial Client class and turns the matching XML
' replies into events. Each public request function asks XMLResp.OCI for a message string, passing
' its arguments and the shared xmlns value. It hands that string to SendData and returns whether
' sending succeeded, so True says nothing about the server's answer. Replies come back separately
' through the private Client_ handlers, which copy text or tables out of the reply's nodes and
' raise a matching event with Me as sender. Each handler wraps its work in Try/Catch, so any
' parsing error drops the reply and raises no event.
Option Strict Off
Option Explicit On

Imports System.Xml

Partial Public Class Interop
    Partial Public Class OCI
        Partial Public Class Client

            ''' <summary>
            ''' Rebuilds the custom tag list as a DataTable from the reply's table elements. For
            ''' every top-level node it walks the children in order: a colHeading adds a column
            ''' named by its text, and a row fills a new DataRow by position. For example, headings
            ''' "a" and "b" followed by a row with cells "1" and "2" give one row with a=1 and b=2.
            ''' Headings and rows from several top-level nodes all merge into this one table.
            ''' </summary>
            Private Sub Client_GroupAccessDeviceCustomTagGetListResponse(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    ' Starts with no columns, so headings must come before the rows that use them.
                    Dim tagTable As New DataTable("tagTable")
                    For Each node As XmlNode In nodes
                        For i As Integer = 0 To node.ChildNodes.Count - 1
                            Dim nd As XmlNode = node.ChildNodes.Item(i)
                            If nd.Name = "colHeading" Then
                                With tagTable.Columns
                                    .Add(nd.InnerXml)
                                End With
                            End If
                            If nd.Name = "row" Then
                                Dim row As DataRow
                                row = tagTable.NewRow
                                For j As Integer = 0 To nd.ChildNodes.Count - 1
                                    ' Cells are placed by index, not matched by name. If a row has
                                    ' more cells than there are columns so far, Item(j) throws and
                                    ' the Catch discards the whole reply. A row with fewer cells
                                    ' leaves the remaining columns empty.
                                    row.Item(j) = nd.ChildNodes.Item(j).InnerXml
                                Next
                                tagTable.Rows.Add(row)
                            End If
                        Next
                    Next

                    ' Raised only when every heading and row was added without error. If the reply
                    ' held no table elements, subscribers get an empty table with no columns.
                    Raise(GroupAccessDeviceCustomTagGetListResponseEvent, Me, tagTable)

                Catch ex As Exception
                    ' Do nothing, just discard the message
                End Try
            End Sub

            ''' <summary>
            ''' The add reply carries nothing that is read here, so arriving at this handler is
            ''' itself the success signal passed to subscribers.
            ''' </summary>
            Private Sub Client_GroupAccessDeviceCustomTagAddResponse(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    Raise(GroupAccessDeviceCustomTagAddResponseEvent, Me)
                Catch ex As Exception
                    ' Do nothing, just discard the message
                End Try
            End Sub
            'GroupCPEConfigRebuildDeviceConfigFileRequest
            Public Function GroupCPEConfigRebuildDeviceConfigFileRequest(ByVal serviceProviderId As String, ByVal groupId As String, ByVal deviceName As String) As Boolean
                ' All three identifiers go to the message builder unchanged. The result is only
                ' whether SendData accepted the string, and the rebuild outcome arrives later
                ' through the handler below.
                Dim strSendData As String
                strSendData = CStr(XMLResp.OCI.GroupCPEConfigRebuildDeviceConfigFileRequest(serviceProviderId, groupId, deviceName, xmlns))
                If SendData(strSendData) = True Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' Raises the rebuild event with no payload. An exception from Raise itself is
            ''' swallowed, so subscribers that throw stop the event quietly.
            ''' </summary>
            Private Sub Client_GroupCPEConfigRebuildDeviceConfigFileResponse(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    Raise(GroupCPEConfigRebuildDeviceConfigFileResponseEvent, Me)

                Catch ex As Exception
                    Return
                End Try
            End Sub

            ''' <summary>
            ''' The two flags are passed straight to the builder. This method does not merge them
            ''' with current settings, so a caller changing one flag must still pass the value it
            ''' wants for the other.
            ''' </summary>
            Public Function UserCallingNameDeliveryModifyRequest(ByVal userId As String, ByVal isActiveForExternalCalls As Boolean, ByVal isActiveForInternalCalls As Boolean) As Boolean

                Dim strSendData As String
                strSendData = CStr(XMLResp.OCI.UserCallingNameDeliveryModifyRequest(userId, isActiveForExternalCalls, isActiveForInternalCalls, xmlns))
                If SendData(strSendData) = True Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' Raises only a completion event, and the reply's nodes are not inspected.
            ''' </summary>
            Private Sub Client_UserCallingNameDeliveryModifyRequestResponse(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    Raise(UserCallingNameDeliveryModifyRequestResponseEvent, Me)
                Catch ex As Exception
                    Return
                End Try
            End Sub

            ''' <summary>
            ''' Uses the same argument pattern as the calling name modify request above, but builds
            ''' a calling number delivery message.
            ''' </summary>
            Public Function UserCallingNumberDeliveryModifyRequest(ByVal userId As String, ByVal isActiveForExternalCalls As Boolean, ByVal isActiveForInternalCalls As Boolean) As Boolean

                Dim strSendData As String
                strSendData = CStr(XMLResp.OCI.UserCallingNumberDeliveryModifyRequest(userId, isActiveForExternalCalls, isActiveForInternalCalls, xmlns))
                If SendData(strSendData) = True Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' Signals completion of the number delivery modify without reading the reply.
            ''' </summary>
            Private Sub Client_UserCallingNumberDeliveryModifyRequestResponse(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    Raise(UserCallingNumberDeliveryModifyRequestResponseEvent, Me)
                Catch ex As Exception
                    Return
                End Try
            End Sub

            ''' <summary>
            ''' Sends the call policies query for one user. The two policy values arrive later
            ''' through Client_UserCallPoliciesGetRequest17Response.
            ''' </summary>
            Public Function UserCallPoliciesGetRequest17(ByVal userId As String) As Boolean
                Dim strSendData As String
                strSendData = CStr(XMLResp.OCI.UserCallPoliciesGetRequest17(userId, xmlns))
                If SendData(strSendData) = True Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' Scans only the reply's top-level nodes for the two policy elements. Their inner XML
            ''' goes out as strings without validation.
            ''' </summary>
            Private Sub Client_UserCallPoliciesGetRequest17Response(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try

                    ' Starting from empty strings means a missing element reaches subscribers as
                    ' "" rather than Nothing.
                    Dim redirectedCallsCOLPPrivacy As String = ""
                    Dim callBeingForwardedResponseCallType As String = ""

                    ' If the same element appears twice, the later occurrence overwrites the
                    ' earlier one. Any other element names are ignored.
                    For Each nd As System.Xml.XmlNode In nodes
                        Select Case nd.Name
                            Case "redirectedCallsCOLPPrivacy"
                                redirectedCallsCOLPPrivacy = nd.InnerXml
                            Case "callBeingForwardedResponseCallType"
                                callBeingForwardedResponseCallType = nd.InnerXml
                        End Select
                    Next

                    ' The payload order matches the order of the modify request's parameters, so a
                    ' subscriber can send the values straight back.
                    Raise(UserCallPoliciesGetRequest17ResponseEvent, Me, redirectedCallsCOLPPrivacy, callBeingForwardedResponseCallType)
                Catch ex As Exception
                    Return
                End Try
            End Sub

            'UserCallPoliciesModifyRequest
            Public Function UserCallPoliciesModifyRequest(ByVal userId As String, _
                                                          ByVal redirectedCallsCOLPPrivacy As String, _
                                                          ByVal callBeingForwardedResponseCallType As String) As Boolean

                ' Both policy values are strings passed verbatim, and checking them is left to the
                ' builder or the server.
                Dim strSendData As String
                strSendData = CStr(XMLResp.OCI.UserCallPoliciesModifyRequest(userId, _
                                                                             redirectedCallsCOLPPrivacy, _
                                                                             callBeingForwardedResponseCallType, _
                                                                             xmlns))

                If SendData(strSendData) = True Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' Raises a completion event only. Any policy data in the reply is ignored.
            ''' </summary>
            Private Sub Client_UserCallPoliciesModifyRequestResponse(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    Raise(UserCallPoliciesModifyRequestResponseEvent, Me)
                Catch ex As Exception
                    Return
                End Try
            End Sub


            ''' <summary>
            ''' The monitored user list goes to the builder as an untyped ArrayList. The builder
            ''' decides how its items are written into the message, including how an empty list is
            ''' handled.
            ''' </summary>
            Public Function UserBusyLampFieldModifyRequest(ByVal userId As String, _
                                                           ByVal monitoredUserIdList As ArrayList) As Boolean
                Dim strSendData As String
                strSendData = CStr(XMLResp.OCI.UserBusyLampFieldModifyRequest(userId, monitoredUserIdList, xmlns))
                If SendData(strSendData) = True Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' Confirms that the busy lamp field change completed, with no payload.
            ''' </summary>
            Private Sub Client_UserBusyLampFieldModifyRequestResponse(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    Raise(UserBusyLampFieldModifyRequestResponseEvent, Me)
                Catch ex As Exception
                    Return
                End Try
            End Sub

            ''' <summary>
            ''' All five values pass unchanged to the builder, including associationLimitHours,
            ''' which this method does not range-check against enableAssociationLimit.
            ''' </summary>
            Public Function UserHotelingHostModifyRequest(ByVal userId As String, ByVal isActive As Boolean, ByVal enableAssociationLimit As Boolean, ByVal associationLimitHours As Integer, ByVal accessLevel As String) As Boolean
                Dim strSendData As String
                strSendData = CStr(XMLResp.OCI.UserHotelingHostModifyRequest(userId, isActive, enableAssociationLimit, associationLimitHours, accessLevel, xmlns))
                If SendData(strSendData) = True Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' Raises the hoteling host completion event without reading the reply.
            ''' </summary>
            Private Sub Client_UserHotelingHostModifyRequestResponse(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    Raise(UserHotelingHostModifyRequestResponseEvent, Me)
                Catch ex As Exception
                    Return
                End Try
            End Sub

            ''' <summary>
            ''' Guest settings mirror the host request but take a hostUserId instead of an access
            ''' level. The association is described entirely by what the builder puts into the
            ''' message.
            ''' </summary>
            Public Function UserHotelingGuestModifyRequest(ByVal userId As String, _
                                                           ByVal isActive As Boolean, _
                                                           ByVal enableAssociationLimit As Boolean, _
                                                           ByVal associationLimitHours As Integer, _
                                                           ByVal hostUserId As String) As Boolean
                Dim strSendData As String
                strSendData = CStr(XMLResp.OCI.UserHotelingGuestModifyRequest(userId, _
                                                                              isActive, _
                                                                              enableAssociationLimit, _
                                                                              associationLimitHours, _
                                                                              hostUserId, _
                                                                              xmlns))
                If SendData(strSendData) = True Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' Raises the hoteling guest completion event without reading the reply.
            ''' </summary>
            Private Sub Client_UserHotelingGuestModifyRequestResponse(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    Raise(UserHotelingGuestModifyRequestResponseEvent, Me)
                Catch ex As Exception
                    Return
                End Try
            End Sub

            ''' <summary>
            ''' Sends the service assignment query. The two assignment tables arrive through
            ''' Client_UserServiceGetAssignmentListRequestResponse.
            ''' </summary>
            Public Function UserServiceGetAssignmentListRequest(ByVal userId As String) As Boolean
                Dim strSendData As String
                strSendData = CStr(XMLResp.OCI.UserServiceGetAssignmentListRequest(userId, xmlns))
                If SendData(strSendData) = True Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' Builds two independent tables, one for service packs and one for user services, each
            ''' from the heading and row elements inside its own named section.
            ''' </summary>
            Private Sub Client_UserServiceGetAssignmentListRequestResponse(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    Dim servicePacksAssignmentTable As New DataTable("servicePacksAssignmentTable")
                    Dim userServicesAssignmentTable As New DataTable("userServicesAssignmentTable")

                    ' Sections are chosen by element name, so their order in the reply does not
                    ' matter. If a section is absent, its table is still raised, empty and without
                    ' columns.
                    For Each nd As XmlNode In nodes
                        Select Case nd.Name
                            Case "servicePacksAssignmentTable"
                                For Each nds As XmlNode In nd.ChildNodes
                                    If nds.Name = "colHeading" Then
                                        With servicePacksAssignmentTable.Columns
                                            .Add(nds.InnerXml)
                                        End With
                                    End If
                                    If nds.Name = "row" Then
                                        Dim rows As DataRow
                                        rows = servicePacksAssignmentTable.NewRow
                                        ' Cells are filled by position, as in the tag list
                                        ' handler. A row wider than the headings read so far
                                        ' throws, and the whole reply is lost, including the other
                                        ' table.
                                        For j As Integer = 0 To nds.ChildNodes.Count - 1
                                            rows.Item(j) = nds.ChildNodes.Item(j).InnerXml
                                        Next
                                        servicePacksAssignmentTable.Rows.Add(rows)
                                    End If
                                Next

                            ' This branch uses the same heading-then-row logic as the service pack
                            ' section, but writes into the user services table.
                            Case "userServicesAssignmentTable"
                                For Each nds As XmlNode In nd.ChildNodes
                                    If nds.Name = "colHeading" Then
                                        With userServicesAssignmentTable.Columns
                                            .Add(nds.InnerXml)
                                        End With
                                    End If
                                    If nds.Name = "row" Then
                                        Dim row As DataRow
                                        row = userServicesAssignmentTable.NewRow
                                        For j As Integer = 0 To nds.ChildNodes.Count - 1
                                            row.Item(j) = nds.ChildNodes.Item(j).InnerXml
                                        Next
                                        userServicesAssignmentTable.Rows.Add(row)
                                    End If
                                Next
                        End Select
                    Next

                    ' The service packs table is always the first argument and the user services
                    ' table the second, whatever order the sections had in the reply.
                    Raise(UserServiceGetAssignmentListRequestResponseEvent, Me, servicePacksAssignmentTable, userServicesAssignmentTable)
                Catch ex As Exception
                    Return
                End Try
            End Sub

            'UserCallingNameDeliveryGetRequest
            Public Function UserCallingNameDeliveryGetRequest(ByVal userId As String) As Boolean
                ' Sends the calling name delivery query, and the reply goes to
                ' Client_UserCallingNameDeliveryGetResponse.
                Dim strSendData As String
                strSendData = CStr(XMLResp.OCI.UserCallingNameDeliveryGetRequest(userId, xmlns))
                If SendData(strSendData) = True Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' Reads the external and internal activation flags from the top-level nodes as raw
            ''' text.
            ''' </summary>
            Private Sub Client_UserCallingNameDeliveryGetResponse(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    ' The first variable holds the isActiveForExternalCalls text and the second
                    ' holds the isActiveForInternalCalls text, despite their names. Both default
                    ' to "" when their element is missing.
                    Dim callingNameDeliveryGetResponse As String = ""
                    Dim callingNameDeliveryGetResponse17sp4 As String = ""

                    For Each nd As System.Xml.XmlNode In nodes
                        Select Case nd.Name
                            Case "isActiveForExternalCalls"
                                callingNameDeliveryGetResponse = nd.InnerXml
                            Case "isActiveForInternalCalls"
                                callingNameDeliveryGetResponse17sp4 = nd.InnerXml
                        End Select
                    Next

                    ' Subscribers get the external flag first and the internal flag second, in the
                    ' same order as the modify request's parameters.
                    Raise(UserCallingNameDeliveryGetResponseEvent, Me, callingNameDeliveryGetResponse, callingNameDeliveryGetResponse17sp4)
                Catch ex As Exception
                    Return
                End Try
            End Sub

            'UserCallingNumberDeliveryGetRequest
            Public Function UserCallingNumberDeliveryGetRequest(ByVal userId As String) As Boolean
                ' Sends the calling number delivery query, and the reply goes to
                ' Client_UserCallingNumberDeliveryGetResponse.
                Dim strSendData As String
                strSendData = CStr(XMLResp.OCI.UserCallingNumberDeliveryGetRequest(userId, xmlns))
                If SendData(strSendData) = True Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' Follows the same parsing as the name delivery handler, but for calling number
            ''' delivery.
            ''' </summary>
            Private Sub Client_UserCallingNumberDeliveryGetResponse(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    ' These variables have no initial value, so an element missing from the reply
                    ' reaches subscribers as Nothing rather than an empty string.
                    Dim callingNumberDeliveryGetResponse As String
                    Dim callingNumberDeliveryGetResponse17sp4 As String

                    For Each nd As System.Xml.XmlNode In nodes
                        Select Case nd.Name
                            Case "isActiveForExternalCalls"
                                callingNumberDeliveryGetResponse = nd.InnerXml
                            Case "isActiveForInternalCalls"
                                callingNumberDeliveryGetResponse17sp4 = nd.InnerXml
                        End Select
                    Next

                    ' As with name delivery, the external flag comes first and the internal flag
                    ' second.
                    Raise(UserCallingNumberDeliveryGetResponseEvent, Me, callingNumberDeliveryGetResponse, callingNumberDeliveryGetResponse17sp4)
                Catch ex As Exception
                    Return
                End Try
            End Sub

            'UserBasicCallLogsGetListRequest
            Public Function UserBasicCallLogsGetListRequest(ByVal userId As String) As Boolean
                ' Sends the basic call log query. The logs come back split into placed, received
                ' and missed tables.
                Dim strSendData As String
                strSendData = CStr(XMLResp.OCI.UserBasicCallLogsGetListRequest(userId, xmlns))
                If SendData(strSendData) = True Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' Sorts each top-level call log entry into one of three tables by its element name.
            ''' Entries with any other name are skipped.
            ''' </summary>
            Private Sub Client_UserBasicCallLogsGetListResponse(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    ' All three tables share the same fixed four columns, so rows can be compared
                    ' or merged across them.
                    Dim placedCallLogsList As New DataTable("placedCalls")
                    placedCallLogsList.Columns.Add("countryCode")
                    placedCallLogsList.Columns.Add("phoneNumber")
                    placedCallLogsList.Columns.Add("name")
                    placedCallLogsList.Columns.Add("time")

                    Dim receivedCallLogsList As New DataTable("receivedCalls")
                    receivedCallLogsList.Columns.Add("countryCode")
                    receivedCallLogsList.Columns.Add("phoneNumber")
                    receivedCallLogsList.Columns.Add("name")
                    receivedCallLogsList.Columns.Add("time")

                    Dim missedCallLogsList As New DataTable("missedCalls")
                    missedCallLogsList.Columns.Add("countryCode")
                    missedCallLogsList.Columns.Add("phoneNumber")
                    missedCallLogsList.Columns.Add("name")
                    missedCallLogsList.Columns.Add("time")

                    ' Fields are found by child element name rather than position, so their order
                    ' inside an entry does not matter. For example, an entry holding only a
                    ' phoneNumber and a time gives a row with empty countryCode and name.
                    For Each nd As System.Xml.XmlNode In nodes
                        Select Case nd.Name
                            Case "placed"
                                Dim row As DataRow = placedCallLogsList.NewRow
                                ' An absent child element reads as empty.
                                row(0) = If(nd.SelectSingleNode("countryCode")?.InnerXml, "")
                                row(1) = If(nd.SelectSingleNode("phoneNumber")?.InnerXml, "")
                                row(2) = If(nd.SelectSingleNode("name")?.InnerXml, "")
                                row(3) = If(nd.SelectSingleNode("time")?.InnerXml, "")
                                placedCallLogsList.Rows.Add(row)

                            ' Received entries go to their own table, using the same name-based
                            ' field lookup.
                            Case "received"
                                Dim receivedRow As DataRow = receivedCallLogsList.NewRow
                                receivedRow(0) = If(nd.SelectSingleNode("countryCode")?.InnerXml, "")
                                receivedRow(1) = If(nd.SelectSingleNode("phoneNumber")?.InnerXml, "")
                                receivedRow(2) = If(nd.SelectSingleNode("name")?.InnerXml, "")
                                receivedRow(3) = If(nd.SelectSingleNode("time")?.InnerXml, "")
                                receivedCallLogsList.Rows.Add(receivedRow)

                            ' Missed entries go to their own table, using the same name-based
                            ' field lookup.
                            Case "missed"
                                Dim missedRow As DataRow = missedCallLogsList.NewRow
                                missedRow(0) = If(nd.SelectSingleNode("countryCode")?.InnerXml, "")
                                missedRow(1) = If(nd.SelectSingleNode("phoneNumber")?.InnerXml, "")
                                missedRow(2) = If(nd.SelectSingleNode("name")?.InnerXml, "")
                                missedRow(3) = If(nd.SelectSingleNode("time")?.InnerXml, "")
                                missedCallLogsList.Rows.Add(missedRow)

                        End Select
                    Next

                    ' The argument order is placed, received, missed. Any table can be empty if
                    ' the reply had no entries of that kind.
                    Raise(UserBasicCallLogsGetListResponseEvent, Me, placedCallLogsList, receivedCallLogsList, missedCallLogsList)
                Catch ex As Exception
                    Return
                End Try
            End Sub

            ''' <summary>
            ''' Service names and service pack names are separate lists. Each goes to the builder as
            ''' given, so a caller assigning only one kind passes whatever the builder accepts for
            ''' the other.
            ''' </summary>
            Public Function UserServiceAssignListRequest(ByVal userId As String, ByVal serviceNames As ArrayList, ByVal servicePackNames As ArrayList) As Boolean
                Dim strSendData As String
                strSendData = CStr(XMLResp.OCI.UserServiceAssignListRequest(userId, serviceNames, servicePackNames, xmlns))
                If SendData(strSendData) = True Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' Raises only a completion event, without reporting which services were assigned.
            ''' </summary>
            Private Sub Client_UserServiceAssignListResponse(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    Raise(UserServiceAssignListResponseEvent, Me)
                Catch ex As Exception
                    Return
                End Try
            End Sub

            ''' <summary>
            ''' Sends the department list query for a group. The department paths come back through
            ''' Client_GroupDepartmentGetListRequestResponse.
            ''' </summary>
            Public Function GroupDepartmentGetListRequest(ByVal serviceProviderId As String, ByVal GroupId As String) As Boolean
                Dim strSendData As String
                strSendData = CStr(XMLResp.OCI.GroupDepartmentGetListRequest(serviceProviderId, GroupId, xmlns))
                If SendData(strSendData) = True Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' Collects every top-level fullPathName value into an ArrayList, keeping reply order
            ''' and duplicates.
            ''' </summary>
            Private Sub Client_GroupDepartmentGetListRequestResponse(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    Dim arrayListFullPath As New ArrayList
                    For Each nd As System.Xml.XmlNode In nodes
                        Select Case nd.Name
                            Case "fullPathName"
                                arrayListFullPath.Add(nd.InnerXml)
                        End Select
                    Next
                    ' If the reply has no departments, subscribers get an empty list rather than
                    ' no event.
                    Raise(GroupDepartmentGetListRequestResponseEvent, Me, arrayListFullPath)
                Catch ex As Exception
                    ' Do nothing, just discard the message
                End Try
            End Sub

            ''' <summary>
            ''' No return type is declared, so under Option Strict Off this returns Object holding
            ''' the Boolean from SendData, and callers must convert it.
            ''' </summary>
            Public Function GroupAutoAttendantGetInstanceListRequest(ByVal serviceProviderId As String, ByVal GroupId As String)
                Dim strSendData As String
                strSendData = CStr(XMLResp.OCI.GroupAutoAttendantGetInstanceListRequest(serviceProviderId, GroupId, xmlns))
                If SendData(strSendData) = True Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' Builds the auto attendant instance table from heading and row elements, using the
            ''' same positional logic as the tag list handler.
            ''' </summary>
            Private Sub Client_GroupAutoAttendantGetInstanceListRequestResponse(ByVal SessionID As String, ByVal nodes As System.Xml.XmlNodeList)
                Try
                    Dim tempUserTable As New DataTable("autoAttendantTable")

                    ' Every top-level node's headings and rows feed the same table. A row that
                    ' outgrows the headings throws, and the Catch then discards the whole reply.
                    For Each node As XmlNode In nodes
                        For i As Integer = 0 To node.ChildNodes.Count - 1
                            Dim nd As XmlNode = node.ChildNodes.Item(i)
                            If nd.Name = "colHeading" Then
                                With tempUserTable.Columns
                                    .Add(nd.InnerXml)
                                End With
                            End If
                            If nd.Name = "row" Then
                                Dim row As DataRow
                                row = tempUserTable.NewRow
                                For j As Integer = 0 To nd.ChildNodes.Count - 1
                                    row.Item(j) = nd.ChildNodes.Item(j).InnerXml
                                Next
                                tempUserTable.Rows.Add(row)
                            End If
                        Next
                    Next

                    ' Raised only after all rows were added. Subscribers get the single merged
                    ' table.
                    Raise(GroupAutoAttendantGetInstanceListRequestResponseEvent, Me, tempUserTable)

                Catch ex As Exception
                    ' Do nothing, just discard the message
                End Try
            End Sub

            ''' <summary>
            ''' Like the auto attendant request, this has no declared return type and returns the
            ''' SendData result boxed as Object.
            ''' </summary>
            Public Function GroupHuntGroupGetInstanceListRequest(ByVal serviceProviderId As String, ByVal GroupId As String)
                Dim strSendData As String
                strSendData = CStr(XMLResp.OCI.GroupHuntGroupGetInstanceListRequest(serviceProviderId, GroupId, xmlns))
                If SendData(strSendData) = True Then
                    Return True
                Else
                    Return False
                End If
            End Function
        End Class
    End Class
End Class
