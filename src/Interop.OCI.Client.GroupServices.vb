' Sends group-level OCI requests for hunt groups, call pickup, instant group call, schedules and
' call centers, and turns the replies into events. Each public request method builds its message
' through XMLResp.OCI with the shared xmlns value and hands it to SendData. It returns only
' whether that send succeeded. The data itself comes back through a private handler, which
' receives a SessionID and the reply's XmlNodeList. Each handler copies element text into strings,
' ArrayLists or DataTables whose columns come from colHeading elements, then raises one event with
' the result. An exception before that event is caught and printed, so the event is skipped for
' that reply.
Imports System.Xml

Partial Public Class Interop
    Partial Public Class OCI
        Partial Public Class Client

            '*****************************************************************************************************************************
            'GroupHuntGroupGetInstanceListRequest
            '*****************************************************************************************************************************
            Private Sub Client_GroupHuntGroupGetInstanceListResponse(ByVal SessionID As String, ByVal nodes As XmlNodeList)
                ' Each entry of nodes is treated as a container whose children are colHeading and
                ' row elements. If nodes holds several such containers, their headings and rows
                ' all land in one table. The event therefore carries a single table, which has no
                ' columns or rows when nothing matched.
                Try
                    Dim huntGroupTable As New DataTable("huntGroupTable")
                    For Each node As XmlNode In nodes
                        For x = 0 To node.ChildNodes.Count - 1
                            Dim childNode = node.ChildNodes.Item(x)
                            Select Case childNode.Name
                                Case "colHeading"
                                    With huntGroupTable.Columns
                                        ' Columns.Add with only a name creates a String column, so
                                        ' every cell stays text. A repeated heading name makes Add
                                        ' throw, which lands in the Catch and suppresses the
                                        ' event.
                                        .Add(childNode.InnerXml)
                                    End With
                                Case "row"
                                    Dim newRow As DataRow
                                    newRow = huntGroupTable.NewRow()
                                    For y = 0 To childNode.ChildNodes.Count - 1
                                        ' Cells are matched to columns by position, not by name:
                                        ' the third child of a row fills the third heading. A row
                                        ' with more children than the headings seen so far throws
                                        ' on the extra index, so headings must come before rows.
                                        newRow(y) = childNode.ChildNodes.Item(y).InnerXml
                                    Next

                                    huntGroupTable.Rows.Add(newRow)


                            End Select
                        Next
                    Next

                    ' Listeners receive the finished table only after every node is read, never
                    ' one row at a time.
                    RaiseEvent GroupHuntGroupGetInstanceListResponse(Me, huntGroupTable)
                Catch ex As Exception
                    ' Failures are only printed to the debug output. Unlike the instance handler
                    ' below, nothing reports them to the application.
                    Debug.Print(ex.Message)
                End Try
            End Sub

            Public Function GroupHuntGroupGetInstanceRequest17(ByVal serviceUserId As String)
                Dim s As String = XMLResp.OCI.GroupHuntGroupGetInstanceRequest17(serviceUserId, xmlns)

                ' SendData's Boolean is passed straight through. With no declared return type,
                ' callers receive it as an Object holding True or False.
                If SendData(s) Then Return True
                Return False
            End Function
            Private Sub Client_GroupHuntGroupGetInstanceResponse17(ByVal SessionID As String, ByVal nodes As XmlNodeList)
                Try
                    ' Every field starts as an empty string, so an element missing from the reply
                    ' reaches the event as "" rather than Nothing.
                    Dim policy As String = ""
                    Dim huntAfterNoAnswer As String = ""
                    Dim noAnswerNumberOfRings As String = ""
                    Dim forwardAfterTimeout As String = ""
                    Dim forwardTimeoutSeconds As String = ""
                    Dim forwardToPhoneNumber As String = ""
                    Dim allowCallWaitingForAgents As String = ""

                    Dim name As String = ""
                    Dim callingLineIdLastName As String = ""
                    Dim callingLineIdFirstName As String = ""
                    Dim hiraganaLastName As String = ""
                    Dim hiraganaFirstName As String = ""

                    Dim UserPhoneNumber As String = ""
                    Dim UserExtension As String = ""

                    Dim TimeZone As String = ""
                    Dim TimeZoneDisplayName As String = ""

                    Dim agentTable As New DataTable("agentUserTable")

                    For Each node As XmlNode In nodes
                        Select Case node.Name
                            ' Only direct children of serviceInstanceProfile are read, by name, so
                            ' their order inside the profile does not matter. A second profile
                            ' element would overwrite all nine values.
                            Case "serviceInstanceProfile"
                                ' An absent child of serviceInstanceProfile reads as empty.
                                name = If(node.SelectSingleNode("name")?.InnerXml, "")
                                callingLineIdLastName = If(node.SelectSingleNode("callingLineIdLastName")?.InnerXml, "")
                                callingLineIdFirstName = If(node.SelectSingleNode("callingLineIdFirstName")?.InnerXml, "")
                                hiraganaLastName = If(node.SelectSingleNode("hiraganaLastName")?.InnerXml, "")
                                hiraganaFirstName = If(node.SelectSingleNode("hiraganaFirstName")?.InnerXml, "")

                                UserPhoneNumber = If(node.SelectSingleNode("phoneNumber")?.InnerXml, "")
                                UserExtension = If(node.SelectSingleNode("extension")?.InnerXml, "")

                                TimeZone = If(node.SelectSingleNode("timeZone")?.InnerXml, "")
                                TimeZoneDisplayName = If(node.SelectSingleNode("timeZoneDisplayName")?.InnerXml, "")

                            ' Scalar settings keep the raw inner markup of their element. If an
                            ' element occurs twice, the later one wins.
                            Case "policy"
                                policy = node.InnerXml
                            Case "huntAfterNoAnswer"
                                huntAfterNoAnswer = node.InnerXml
                            Case "noAnswerNumberOfRings"
                                noAnswerNumberOfRings = node.InnerXml
                            Case "forwardAfterTimeout"
                                forwardAfterTimeout = node.InnerXml
                            Case "forwardTimeoutSeconds"
                                forwardTimeoutSeconds = node.InnerXml
                            Case "forwardToPhoneNumber"
                                forwardToPhoneNumber = node.InnerXml
                            Case "allowCallWaitingForAgents"
                                allowCallWaitingForAgents = node.InnerXml
                            Case "agentUserTable"

                                ' This uses the same colHeading/row decoding as the list handler
                                ' above, but it is applied to the children of the agentUserTable
                                ' element only.
                                For Each childNode As XmlNode In node.ChildNodes
                                    If childNode.Name = "colHeading" Then
                                        With agentTable.Columns
                                            .Add(childNode.InnerXml)
                                        End With
                                    End If
                                    If childNode.Name = "row" Then
                                        Dim newRow As DataRow = agentTable.NewRow()
                                        For x = 0 To childNode.ChildNodes.Count - 1
                                            ' As above, a row with more cells than headings
                                            ' throws, and the Catch then drops the whole event,
                                            ' not just the agent table.
                                            newRow(x) = childNode.ChildNodes.Item(x).InnerXml
                                        Next

                                        agentTable.Rows.Add(newRow)
                                    End If

                                Next

                        End Select

                    Next

                    ' The argument order is fixed: hunt settings first, then the profile name
                    ' fields, number and extension, time zone, and the agent table last.
                    ' Subscribers must match it exactly.
                    RaiseEvent GroupHuntGroupGetInstanceResponse17(Me, policy, huntAfterNoAnswer, noAnswerNumberOfRings, forwardAfterTimeout, forwardTimeoutSeconds,
                                                                   forwardToPhoneNumber,
                                                                   allowCallWaitingForAgents,
                                                                   name,
                                                                   callingLineIdLastName,
                                                                   callingLineIdFirstName,
                                                                   hiraganaLastName,
                                                                   hiraganaFirstName,
                                                                   UserPhoneNumber,
                                                                   UserExtension,
                                                                   TimeZone,
                                                                   TimeZoneDisplayName,
                                                                   agentTable)

                Catch ex As Exception
                    Debug.Print(ex.Message)
                    ' This handler alone also passes the message to Raise with AppErrorEvent and
                    ' the "XMLProcessing" label, while the response event itself is skipped.
                    Raise(AppErrorEvent, Me, "XMLProcessing", ex.Message)
                End Try
            End Sub
            '*****************************************************************************************************************************
            'GroupCallPickupGetInstanceListRequestResponse
            '*****************************************************************************************************************************
            ''' <summary>
            ''' Declared without a return type, so the result is an Object holding SendData's
            ''' Boolean outcome.
            ''' </summary>
            Public Function GroupCallPickupGetInstanceListRequest(ByVal serviceProviderId As String, ByVal GroupId As String)
                Dim s As String = XMLResp.OCI.GroupCallPickupGetInstanceListRequest(serviceProviderId, GroupId, xmlns)

                If SendData(s) Then Return True
                Return False
            End Function
            Private Sub Client_GroupCallPickupGetInstanceListRequestResponse(ByVal SessionID As String, ByVal nodes As XmlNodeList)

                Try
                    ' Despite the variable name, this is a flat ArrayList of instance names in
                    ' reply order. Duplicates are kept, and the list is empty, not Nothing, when
                    ' no name element arrives.
                    Dim instantGroupCallTable As New ArrayList
                    For Each node As XmlNode In nodes
                        ' Only top-level name elements are read; any other node is ignored.
                        Select Case node.Name
                            Case "name"
                                instantGroupCallTable.Add(node.InnerXml)
                        End Select
                    Next
                    ' The list is raised even when empty, so an empty list means the reply named
                    ' no instances.
                    RaiseEvent GroupCallPickupGetInstanceListResponse(Me, instantGroupCallTable)
                Catch ex As Exception
                    Debug.Print(ex.Message)
                End Try
            End Sub
            '*****************************************************************************************************************************
            'GroupCallPickupGetInstanceRequestResponse
            '*****************************************************************************************************************************
            ''' <summary>
            ''' Returns only whether SendData succeeded. The members of the named instance come back
            ''' through a separate handler.
            ''' </summary>
            Public Function GroupCallPickupGetInstanceRequest(ByVal serviceProviderId As String, ByVal GroupId As String, ByVal name As String)
                Dim s As String = XMLResp.OCI.GroupCallPickupGetInstanceRequest(serviceProviderId, GroupId, name, xmlns)

                If SendData(s) Then Return True
                Return False
            End Function
            Private Sub Client_GroupCallPickupGetInstanceRequestResponse(ByVal SessionID As String, ByVal nodes As XmlNodeList)

                ' Decoding mirrors the hunt group list handler: one table built from every node's
                ' colHeading and row children, with cells placed by position.
                Try
                    Dim userTable As New DataTable("userTable")
                    For Each node As XmlNode In nodes
                        For x = 0 To node.ChildNodes.Count - 1
                            Dim childNode = node.ChildNodes.Item(x)
                            Select Case childNode.Name
                                Case "colHeading"
                                    With userTable.Columns
                                        .Add(childNode.InnerXml)
                                    End With
                                Case "row"
                                    Dim newRow As DataRow
                                    newRow = userTable.NewRow()
                                    For y = 0 To childNode.ChildNodes.Count - 1
                                        newRow(y) = childNode.ChildNodes.Item(y).InnerXml
                                    Next

                                    userTable.Rows.Add(newRow)


                            End Select
                        Next
                    Next

                    RaiseEvent GroupCallPickupGetInstancResponse(Me, userTable)
                Catch ex As Exception
                    Debug.Print(ex.Message)
                End Try

            End Sub

            '*****************************************************************************************************************************
            'GroupInstantGroupCallGetInstanceListRequestResponse
            '*****************************************************************************************************************************
            ''' <summary>
            ''' Declared without a return type, so the Boolean comes back as Object.
            ''' </summary>
            Public Function GroupInstantGroupCallGetInstanceListRequest(ByVal serviceProviderId As String, ByVal GroupId As String)
                Dim s As String = XMLResp.OCI.GroupInstantGroupCallGetInstanceListRequest(serviceProviderId, GroupId, xmlns)

                If SendData(s) Then Return True
                Return False
            End Function
            Private Sub Client_GroupInstantGroupCallGetInstanceListResponse(ByVal SessionID As String, ByVal nodes As XmlNodeList)

                Try
                    ' This is built the same way as the hunt group list: headings become String
                    ' columns, and a row longer than the heading list throws and cancels the
                    ' event.
                    Dim instantGroupCallTable As New DataTable("instantGroupCallTable")
                    For Each node As XmlNode In nodes
                        For x = 0 To node.ChildNodes.Count - 1
                            Dim childNode = node.ChildNodes.Item(x)
                            Select Case childNode.Name
                                Case "colHeading"
                                    With instantGroupCallTable.Columns
                                        .Add(childNode.InnerXml)
                                    End With
                                Case "row"
                                    Dim newRow As DataRow
                                    newRow = instantGroupCallTable.NewRow()
                                    For y = 0 To childNode.ChildNodes.Count - 1
                                        newRow(y) = childNode.ChildNodes.Item(y).InnerXml
                                    Next

                                    instantGroupCallTable.Rows.Add(newRow)


                            End Select
                        Next
                    Next

                    RaiseEvent GroupInstantGroupCallGetInstanceListResponse(Me, instantGroupCallTable)
                Catch ex As Exception
                    Debug.Print(ex.Message)
                End Try

            End Sub

            '*****************************************************************************************************************************
            'GroupScheduleGetListRequest
            '*****************************************************************************************************************************
            ''' <summary>
            ''' Returns only the SendData outcome.
            ''' </summary>
            Public Function GroupScheduleGetListRequest(ByVal serviceProviderId As String, ByVal GroupId As String)
                Dim s As String = XMLResp.OCI.GroupScheduleGetListRequest(serviceProviderId, GroupId, xmlns)

                If SendData(s) Then Return True
                Return False
            End Function
            Private Sub Client_GroupScheduleGetListResponse(ByVal SessionID As String, ByVal nodes As XmlNodeList)
                Try
                    ' The columns are fixed here because this reply is read as flat, repeated
                    ' scheduleName, scheduleType and scheduleLevel elements, not as a colHeading
                    ' table.
                    Dim table As New DataTable()
                    table.Columns.Add("scheduleName")
                    table.Columns.Add("scheduleType")
                    table.Columns.Add("scheduleLevel")

                    ' typeIndex and levelIndex point at the next row to fill. Each scheduleName
                    ' adds a row, and each type or level fills the row at its own counter.
                    Dim typeIndex As Integer = 0
                    Dim levelIndex As Integer = 0

                    For Each node As XmlNode In nodes
                        Select Case node.Name
                            Case "scheduleName"
                                Dim row As DataRow = table.NewRow
                                row(0) = node.InnerXml
                                table.Rows.Add(row)
                            Case "scheduleType"
                                ' Worked example: names A and B, then types T1 and T2, put T1 in
                                ' row 0 and T2 in row 1. A type arriving before any name indexes a
                                ' row that does not exist, throws, and the Catch drops the event.
                                table.Rows.Item(typeIndex).Item(1) = node.InnerXml
                                typeIndex += 1
                            Case "scheduleLevel"
                                ' This counter advances on its own, separate from typeIndex, so a missing
                                ' scheduleLevel shifts every later level up by one row.
                                table.Rows.Item(levelIndex).Item(2) = node.InnerXml
                                levelIndex += 1
                        End Select
                    Next
                    ' Cells with no matching type or level element stay DBNull, not an empty
                    ' string, because NewRow leaves unset String cells at DBNull.
                    RaiseEvent GroupScheduleGetListResponse(Me, table)
                Catch ex As Exception
                    Debug.Print(ex.Message)
                End Try
            End Sub

            '*****************************************************************************************************************************
            'GroupScheduleGetEventListRequest
            '*****************************************************************************************************************************
            ''' <summary>
            ''' scheduleName and scheduleType are passed together because a schedule is looked up by
            ''' both.
            ''' </summary>
            Public Function GroupScheduleGetEventListRequest(ByVal serviceProviderId As String, ByVal GroupId As String, ByVal scheduleName As String, ByVal scheduleType As String)
                Dim s As String = XMLResp.OCI.GroupScheduleGetEventListRequest(serviceProviderId, GroupId, scheduleName, scheduleType, xmlns)

                If SendData(s) Then Return True
                Return False
            End Function
            Private Sub Client_GroupScheduleGetEventListResponse(ByVal SessionID As String, ByVal nodes As XmlNodeList)

                Try
                    ' Only eventName elements are collected, in reply order. The list is empty
                    ' when the reply holds no eventName elements.
                    Dim eventNameList As New ArrayList
                    For Each node As XmlNode In nodes
                        Select Case node.Name
                            Case "eventName"
                                eventNameList.Add(node.InnerXml)
                        End Select
                    Next
                    RaiseEvent GroupScheduleGetEventListResponse(Me, eventNameList)
                Catch ex As Exception
                    Debug.Print(ex.Message)
                End Try
            End Sub
            '*****************************************************************************************************************************
            '   GroupScheduleGetEventRequest
            '*****************************************************************************************************************************

            Public Function GroupScheduleGetEventRequest(ByVal serviceProviderId As String, ByVal GroupId As String, ByVal scheduleName As String, ByVal scheduleType As String, ByVal eventName As String)
                Dim s As String = XMLResp.OCI.GroupScheduleGetEventRequest(serviceProviderId, GroupId, scheduleName, scheduleType, eventName, xmlns)

                If SendData(s) Then Return True
                Return False
            End Function

            Private Sub Client_GroupScheduleGetEventResponse(ByVal SessionID As String, ByVal nodes As XmlNodeList)
                Try
                    ' Unset parts stay "", so a reply without endDate or endTime reaches the event
                    ' with empty strings for those fields.
                    Dim startDate As String = ""
                    Dim startTimeHour As String = ""
                    Dim startTimeMinute As String = ""
                    Dim endDate As String = ""
                    Dim endTimeHour As String = ""
                    Dim endTimeMinute As String = ""
                    Dim recurrence As String = ""
                    Dim recurForEverBool As String = ""
                    Dim weeklyValuesList As New ArrayList

                    For Each node As XmlNode In nodes
                        Select Case node.Name
                            Case "startDate"
                                startDate = node.InnerXml
                            Case "startTime"
                                ' hour and minute are read as separate child elements, and either
                                ' may be absent without affecting the other.
                                Dim value = node.SelectSingleNode("hour")
                                If value IsNot Nothing Then
                                    startTimeHour = value.InnerXml
                                End If
                                value = node.SelectSingleNode("minute")
                                If value IsNot Nothing Then
                                    startTimeMinute = value.InnerXml
                                End If
                            Case "endDate"
                                endDate = node.InnerXml
                            Case "endTime"
                                Dim value = node.SelectSingleNode("hour")
                                If value IsNot Nothing Then
                                    endTimeHour = value.InnerXml
                                End If
                                value = node.SelectSingleNode("minute")
                                If value IsNot Nothing Then
                                    endTimeMinute = value.InnerXml
                                End If
                            Case "recurrence"
                                ' recurrence keeps only the element name of the first child, such
                                ' as recurWeekly, not its settings. A recurrence element with no
                                ' child makes Name fail on Nothing, and the Catch then skips the
                                ' event.
                                Dim recurrenceNode = node.FirstChild
                                recurrence = recurrenceNode.Name
                                ' Only recurWeekly contributes values. The daily, monthly and
                                ' yearly cases are listed but leave weeklyValuesList empty.
                                Select Case recurrenceNode.Name
                                    Case "recurDaily"
                                    Case "recurWeekly"
                                        ' The list holds values only, not element names, so its
                                        ' meaning depends on element order. For example,
                                        ' recurInterval 2, then sunday false and monday true,
                                        ' yields "2", "false", "true". An absent day element
                                        ' simply shortens the list.
                                        For Each nestnode As XmlNode In recurrenceNode
                                            Select Case nestnode.Name
                                                Case "recurInterval"
                                                    ' InnerText is used here, so entities are decoded.
                                                    ' The other fields in this file use InnerXml and
                                                    ' keep them escaped: a value containing "&" arrives
                                                    ' there as "&amp;".
                                                    weeklyValuesList.Add(nestnode.InnerText)
                                                Case "sunday"
                                                    weeklyValuesList.Add(nestnode.InnerText)
                                                Case "monday"
                                                    weeklyValuesList.Add(nestnode.InnerText)
                                                Case "tuesday"
                                                    weeklyValuesList.Add(nestnode.InnerText)
                                                Case "wednesday"
                                                    weeklyValuesList.Add(nestnode.InnerText)
                                                Case "thursday"
                                                    weeklyValuesList.Add(nestnode.InnerText)
                                                Case "friday"
                                                    weeklyValuesList.Add(nestnode.InnerText)
                                                Case "saturday"
                                                    weeklyValuesList.Add(nestnode.InnerText)
                                            End Select
                                        Next
                                    Case "recurMonthlyByDay"
                                    Case "recurMonthlyByWeek"
                                    Case "recurYearlyByDay"
                                    Case "recurYearlyByWeek"
                                End Select
                                ' recurForEver is looked up as a direct child of recurrence,
                                ' beside the pattern element rather than inside it. When absent,
                                ' recurForEverBool stays "".
                                Dim value = node.SelectSingleNode("recurForEver")
                                If value IsNot Nothing Then
                                    recurForEverBool = value.InnerXml
                                End If
                        End Select
                    Next
                    ' One event carries every field. weeklyValuesList is the list built above and
                    ' is empty for every pattern other than weekly.
                    RaiseEvent GroupScheduleGetEventResponse(Me, startDate, startTimeHour, startTimeMinute, endDate, endTimeHour, endTimeMinute, recurrence, recurForEverBool, weeklyValuesList)
                Catch ex As Exception
                    Debug.Print(ex.Message)
                End Try
            End Sub
            '*****************************************************************************************************************************
            'GroupCallCenterGetInstanceRequest17Response
            '*****************************************************************************************************************************
            ''' <summary>
            ''' This is the only request here declared As Boolean, so callers get a typed result.
            ''' </summary>
            Public Function GroupCallCenterGetInstanceRequest17(ByVal userId As String) As Boolean
                Dim s As String = XMLResp.OCI.GroupCallCenterGetInstanceRequest17(userId, xmlns)

                If SendData(s) Then Return True
                Return False
            End Function
            Private Sub Client_GroupCallCenterGetInstanceResponse17(ByVal SessionID As String, ByVal nodes As XmlNodeList)

                Try
                    ' Each setting starts as "" and is overwritten by its element, with the last
                    ' one winning on repeats. Absent settings therefore reach the event as empty
                    ' strings.
                    Dim serviceInstanceProfile As String = ""
                    Dim callCenterType As String = ""
                    Dim policy As String = ""
                    Dim enableVideo As String = ""
                    Dim queueLength As String = ""
                    Dim reportingServerName As String = ""
                    Dim allowCallerToDialEscapeDigit As String = ""
                    Dim escapeDigit As String = ""
                    Dim resetCallStatisticsUponEntryInQueue As String = ""
                    Dim allowAgentLogoff As String = ""
                    Dim allowCallWaitingForAgents As String = ""
                    Dim allowCallsToAgentsInWrapUp As String = ""
                    Dim overrideAgentWrapUpTime As String = ""
                    Dim wrapUpSeconds As String = ""
                    Dim forceDeliveryOfCalls As String = ""
                    Dim forceDeliveryWaitTimeSeconds As String = ""
                    Dim enableAutomaticStateChangeForAgents As String = ""
                    Dim agentStateAfterCall As String = ""
                    Dim agentUnavailableCode As String = ""
                    Dim externalPreferredAudioCodec As String = ""
                    Dim internalPreferredAudioCodec As String = ""
                    Dim playRingingWhenOfferingCall As String = ""

                    For Each node As XmlNode In nodes
                        Select Case node.Name
                            Case "serviceInstanceProfile"
                                ' Unlike the hunt group handler, the profile is kept as one string
                                ' of its full inner markup, child tags included. It is not split
                                ' into name, number and time zone.
                                serviceInstanceProfile = node.InnerXml
                            Case "type"
                                ' The element is named type, but its value travels as the
                                ' callCenterType argument.
                                callCenterType = node.InnerXml
                            Case "policy"
                                policy = node.InnerXml
                            Case "enableVideo"
                                enableVideo = node.InnerXml
                            Case "queueLength"
                                queueLength = node.InnerXml
                            Case "reportingServerName"
                                reportingServerName = node.InnerXml
                            Case "allowCallerToDialEscapeDigit"
                                allowCallerToDialEscapeDigit = node.InnerXml
                            Case "escapeDigit"
                                escapeDigit = node.InnerXml
                            Case "resetCallStatisticsUponEntryInQueue"
                                resetCallStatisticsUponEntryInQueue = node.InnerXml
                            Case "allowAgentLogoff"
                                allowAgentLogoff = node.InnerXml
                            Case "allowCallWaitingForAgents"
                                allowCallWaitingForAgents = node.InnerXml
                            Case "allowCallsToAgentsInWrapUp"
                                allowCallsToAgentsInWrapUp = node.InnerXml
                            Case "overrideAgentWrapUpTime"
                                overrideAgentWrapUpTime = node.InnerXml
                            Case "wrapUpSeconds"
                                wrapUpSeconds = node.InnerXml
                            Case "forceDeliveryOfCalls"
                                forceDeliveryOfCalls = node.InnerXml
                            Case "forceDeliveryWaitTimeSeconds"
                                forceDeliveryWaitTimeSeconds = node.InnerXml
                            Case "enableAutomaticStateChangeForAgents"
                                enableAutomaticStateChangeForAgents = node.InnerXml
                            Case "agentStateAfterCall"
                                agentStateAfterCall = node.InnerXml
                            Case "agentUnavailableCode"
                                agentUnavailableCode = node.InnerXml
                            Case "externalPreferredAudioCodec"
                                externalPreferredAudioCodec = node.InnerXml
                            Case "internalPreferredAudioCodec"
                                internalPreferredAudioCodec = node.InnerXml
                            Case "playRingingWhenOfferingCall"
                                playRingingWhenOfferingCall = node.InnerXml
                        End Select
                    Next
                    ' Argument order follows the declarations above, not the order in which
                    ' elements arrive, so the event signature and this list must change together.
                    RaiseEvent GroupCallCenterGetInstanceResponse17(Me, serviceInstanceProfile,
                                                                    callCenterType,
                                                                    policy,
                                                                    enableVideo,
                                                                    queueLength,
                                                                    reportingServerName,
                                                                    allowCallerToDialEscapeDigit,
                                                                    escapeDigit,
                                                                    resetCallStatisticsUponEntryInQueue,
                                                                    allowAgentLogoff,
                                                                    allowCallWaitingForAgents,
                                                                    allowCallsToAgentsInWrapUp,
                                                                    overrideAgentWrapUpTime,
                                                                    wrapUpSeconds,
                                                                    forceDeliveryOfCalls,
                                                                    forceDeliveryWaitTimeSeconds,
                                                                    enableAutomaticStateChangeForAgents,
                                                                    agentStateAfterCall,
                                                                    agentUnavailableCode,
                                                                    externalPreferredAudioCodec,
                                                                    internalPreferredAudioCodec,
                                                                    playRingingWhenOfferingCall)
                Catch ex As Exception
                    ' The error is only printed; no application error is raised for this handler.
                    Debug.Print(ex.Message)
                End Try
            End Sub
        End Class
    End Class
End Class
