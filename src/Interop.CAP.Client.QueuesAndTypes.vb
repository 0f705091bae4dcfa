' Turns parsed CAP command documents into typed notifications for a client: call control flags,
' queue contents and queue profile states are each read from fixed XPath paths under
' /BroadsoftDocument/command/commandData. The values go to Raise together with the matching event
' field. Each handler scans attributes and child elements by name, so unknown names are ignored
' and a repeated element usually overwrites earlier ones; queue calls are the exception, each
' adding a table row. Errors stay inside each handler: call control and queue updates report them
' through the AppError event field, while the version and profile handlers drop them. The
' delegates fix the argument order each Raise call follows, and the enums give the integer codes
' for ACD, action, call, release, recall, conference, logout and user kinds.
Partial Public Class Interop
#Region "CAP"
    Partial Public Class CAP
        Partial Public Class Client

            ''' <summary>
            ''' Reads users, calls and controls with separate document-wide XPath queries, so no
            ''' value is tied to its parent element. With two users, the second user's id, userType
            ''' and userUid win. Each failure element is reported before any call data is used. The
            ''' CallControlInfo event receives userUid as uid and id as username, matching the
            ''' delegate's parameter order.
            ''' </summary>
            Private Sub Client_CallControlInfo(ByVal xml As System.Xml.XmlDocument)
                Try

                    Dim count As Integer = 0
                    Dim commandData As System.Xml.XmlNodeList = xml.SelectNodes("/BroadsoftDocument/command/commandData")
                    Dim xmluserList As System.Xml.XmlNodeList = xml.SelectNodes("/BroadsoftDocument/command/commandData/user")
                    Dim callList As System.Xml.XmlNodeList = xml.SelectNodes("/BroadsoftDocument/command/commandData/user/call")
                    Dim controlList As System.Xml.XmlNodeList = xml.SelectNodes("/BroadsoftDocument/command/commandData/user/call/control")
                    Dim id, userUid, userType, callId, extTrackingId As String
                    Dim answer, hold, retrieve As Boolean
                    ' These defaults survive whenever an attribute or element is absent, so an
                    ' event can carry an empty callId with all three flags False.
                    id = "" : userUid = "" : userType = "" : callId = "" : extTrackingId = "" : answer = False : hold = False : retrieve = False

                    ' Three passes over the same attribute collection each look for one name, so
                    ' attribute order in the XML does not matter. A user lacking an attribute
                    ' keeps the value from an earlier user, or the empty default.
                    For Each xmlUser As System.Xml.XmlNode In xmluserList
                        For count = 0 To xmlUser.Attributes.Count - 1
                            Select Case xmlUser.Attributes.Item(count).Name
                                Case "id"
                                    ' InnerXml on an attribute returns the escaped text, so an id
                                    ' of A&B arrives here as "A&amp;B". Client_queueUpdate reads
                                    ' user ids with Value and would get "A&B".
                                    id = xmlUser.Attributes.Item(count).InnerXml
                            End Select
                        Next
                        For count = 0 To xmlUser.Attributes.Count - 1
                            Select Case xmlUser.Attributes.Item(count).Name
                                Case "userType"
                                    userType = xmlUser.Attributes.Item(count).InnerXml
                            End Select
                        Next
                        For count = 0 To xmlUser.Attributes.Count - 1
                            Select Case xmlUser.Attributes.Item(count).Name
                                Case "userUid"
                                    userUid = xmlUser.Attributes.Item(count).InnerXml
                            End Select
                        Next
                    Next
                    ' Failure elements are searched under every user. Each failureCause attribute
                    ' is reported by its Value, the unescaped text, with the fixed type
                    ' SessionUpdate, and processing then continues.
                    Dim failureList As System.Xml.XmlNodeList = xml.SelectNodes("/BroadsoftDocument/command/commandData/user/failure")
                    For Each xmlUser As System.Xml.XmlNode In failureList
                        For count = 0 To xmlUser.Attributes.Count - 1
                            Select Case xmlUser.Attributes.Item(count).Name
                                Case "failureCause"
                                    Raise(AppErrorEvent, Me, "SessionUpdate", xmlUser.Attributes.Item(count).Value)
                            End Select
                        Next
                    Next
                    'there should be no call control info for call agents
                    If userType = "CallClient" Then
                        ' Reached only when the userType text of the last user read is exactly
                        ' CallClient. Any other type, or a missing attribute, raises no
                        ' CallControlInfo event. The test compares strings and does not use the
                        ' UserType enum.
                        Dim uid As String = userUid
                        Dim userId As String = id


                        Dim callType, callState As String
                        callType = "" : callState = ""
                        ' callId and extTrackingId are overwritten call by call. With several call
                        ' elements anywhere in the document, the event describes only the last
                        ' one.
                        For Each xmlCall As System.Xml.XmlNode In callList
                            For count = 0 To xmlCall.Attributes.Count - 1
                                Select Case xmlCall.Attributes.Item(count).Name
                                    Case "callId"
                                        callId = xmlCall.Attributes.Item(count).InnerXml
                                End Select
                            Next
                            For count = 0 To xmlCall.Attributes.Count - 1
                                Select Case xmlCall.Attributes.Item(count).Name
                                    Case "extTrackingId"
                                        extTrackingId = xmlCall.Attributes.Item(count).InnerXml
                                End Select
                            Next
                        Next

                        ' Each control's controlType attribute decides which flag its element text
                        ' sets. Controls of other types are skipped, and a repeated type keeps the
                        ' last value.
                        For Each xmlControl As System.Xml.XmlNode In controlList
                            For count = 0 To xmlControl.Attributes.Count - 1
                                Select Case xmlControl.Attributes.Item(count).Name
                                    Case "controlType"
                                        Select Case xmlControl.Attributes.Item(count).InnerXml
                                            Case "Answer"
                                                ' The element text becomes a Boolean through Visual
                                                ' Basic's implicit String conversion: true or false
                                                ' in any letter case, or a number, where 0 gives
                                                ' False and any other number True. Other text,
                                                ' including empty content, throws
                                                ' InvalidCastException. That lands in the Catch,
                                                ' which raises AppError instead of CallControlInfo.
                                                answer = xmlControl.InnerXml
                                            Case "Hold"
                                                hold = xmlControl.InnerXml
                                            Case "Retrieve"
                                                retrieve = xmlControl.InnerXml
                                        End Select
                                End Select
                            Next
                        Next
                        ' Raised once per document, after every user, call and control has been
                        ' scanned.
                        Raise(CallControlInfoEvent, Me, userUid, id, callId, extTrackingId, answer, hold, retrieve)
                    End If
                Catch ex As Exception
                    ' Username is passed in the error-type position, whereas the failure report
                    ' above uses the fixed text SessionUpdate.
                    Raise(AppErrorEvent, Me, Username, ex.ToString)
                End Try
            End Sub
            ''' <summary>
            ''' Looks through the children of each commandData element for capVersionResponse and
            ''' keeps its InnerXml in the local version, the last match winning. Nothing is raised,
            ''' and any exception is caught without a report.
            ''' </summary>
            Private Sub Client_infoResponse(ByVal xml As System.Xml.XmlDocument)
                Try

                    Dim count As Integer = 0
                    Dim version As String
                    Dim commandData As System.Xml.XmlNodeList = xml.SelectNodes("/BroadsoftDocument/command/commandData")
                    For Each response As System.Xml.XmlNode In commandData
                        For count = 0 To response.ChildNodes.Count - 1
                            Select Case response.ChildNodes.Item(count).Name
                                Case "capVersionResponse"
                                    version = response.ChildNodes.Item(count).InnerXml
                            End Select
                        Next
                    Next
                Catch ex As Exception
                End Try
            End Sub
            ''' <summary>
            ''' Builds one DataTable named queueCall from every queue element and raises a single
            ''' queueUpdate event with it. User id and userUid are read with Value, and when several
            ''' users appear the last one wins. updateReason is likewise the last one found across
            ''' all queues, even though rows from every queue share one table.
            ''' </summary>
            Private Sub Client_queueUpdate(ByVal xml As System.Xml.XmlDocument)
                Try
                    Dim xmlUsers As System.Xml.XmlNodeList = xml.SelectNodes("/BroadsoftDocument/command/commandData/user")
                    Dim xmlQueues As System.Xml.XmlNodeList = xml.SelectNodes("/BroadsoftDocument/command/commandData/queue")

                    Dim queueTable As New system.data.datatable("queueCall")
                    Dim userID As String = Nothing
                    Dim userUID As String = Nothing
                    ' Columns.Add with only a name creates String columns, so every field is
                    ' stored as text, position and timeAdded included. A column whose element is
                    ' missing for a call holds DBNull in that row.
                    With queueTable.Columns
                        .add("callId")
                        .add("extTrackingId")
                        .add("remoteCountryCode")
                        .add("remoteNumber")
                        .add("remoteName")
                        .add("timeAdded")
                        .add("position")
                        .add("mandatoryEntrance")
                        .add("bouncedCall")
                        .add("reorderedCall")
                        .add("preservedWaitTime")
                        .add("DNISName")
                        .add("DNISNumber")
                        .add("Priority")
                        .add("addTimeInPriorityBucket")
                        .add("preservedWaitTimeInPriorityBucket")
                    End With

                    Dim newRow As system.data.datarow
                    Dim updateReason As String = Nothing
                    For Each xmlUser As System.Xml.XmlNode In xmlUsers
                        Select Case xmlUser.Name
                            Case "user"
                                For i As Integer = 0 To xmlUser.Attributes.Count - 1
                                    Select Case xmlUser.Attributes.Item(i).Name
                                        Case "id"
                                            userID = xmlUser.Attributes.Item(i).Value
                                        Case "userUid"
                                            userUID = xmlUser.Attributes.Item(i).Value
                                    End Select
                                Next
                        End Select
                    Next

                    For Each xmlQueue As System.Xml.XmlNode In xmlQueues
                        Select Case xmlQueue.Name
                            Case "queue"
                                For i As Integer = 0 To xmlQueue.Attributes.Count - 1
                                    If xmlQueue.Attributes.Item(i).Name = "updateReason" Then
                                        updateReason = xmlQueue.Attributes.Item(i).Value
                                    End If
                                Next

                                ' ChildNodes also returns text, comment and other element nodes.
                                ' The Select keeps only queueCall elements, so nothing else adds a
                                ' row.
                                For Each xmlQueueCall As System.Xml.XmlNode In xmlQueue.ChildNodes
                                    Select Case xmlQueueCall.Name
                                        Case "queueCall"
                                            ' Every queueCall adds exactly one row. One with no
                                            ' attributes or children still produces a row, with
                                            ' every column DBNull.
                                            newRow = queueTable.newrow
                                            For i As Integer = 0 To xmlQueueCall.Attributes.Count - 1
                                                ' callId and extTrackingId are attributes of
                                                ' queueCall, while the other fields are child
                                                ' elements. InnerXml keeps these two in escaped
                                                ' form.
                                                If xmlQueueCall.Attributes.Item(i).Name = "callId" Then newRow("callId") = xmlQueueCall.Attributes.Item(i).InnerXml
                                                If xmlQueueCall.Attributes.Item(i).Name = "extTrackingId" Then newRow("extTrackingId") = xmlQueueCall.Attributes.Item(i).InnerXml
                                            Next
                                            ' Child element names must match the column names
                                            ' exactly. An unlisted child is ignored, and a
                                            ' repeated one overwrites the earlier value in the
                                            ' same row.
                                            For Each xmlQueueCallAttributes As System.Xml.XmlNode In xmlQueueCall.ChildNodes
                                                Select Case xmlQueueCallAttributes.Name
                                                    Case "remoteCountryCode" : newRow("remoteCountryCode") = xmlQueueCallAttributes.InnerXml
                                                    Case "remoteNumber" : newRow("remoteNumber") = xmlQueueCallAttributes.InnerXml
                                                    ' InnerText gives the plain text, so a remote name A
                                                    ' & B is stored as "A & B".
                                                    Case "remoteName" : newRow("remoteName") = xmlQueueCallAttributes.InnerText
                                                    Case "timeAdded" : newRow("timeAdded") = xmlQueueCallAttributes.InnerXml
                                                    Case "position" : newRow("position") = xmlQueueCallAttributes.InnerXml
                                                    Case "mandatoryEntrance" : newRow("mandatoryEntrance") = xmlQueueCallAttributes.InnerXml
                                                    Case "bouncedCall" : newRow("bouncedCall") = xmlQueueCallAttributes.InnerXml
                                                    Case "reorderedCall" : newRow("reorderedCall") = xmlQueueCallAttributes.InnerXml
                                                    Case "preservedWaitTime" : newRow("preservedWaitTime") = xmlQueueCallAttributes.InnerXml

                                                    Case "DNISName" : newRow("DNISName") = xmlQueueCallAttributes.InnerXml
                                                    Case "DNISNumber" : newRow("DNISNumber") = xmlQueueCallAttributes.InnerXml
                                                    Case "Priority" : newRow("Priority") = xmlQueueCallAttributes.InnerXml
                                                    Case "addTimeInPriorityBucket" : newRow("addTimeInPriorityBucket") = xmlQueueCallAttributes.InnerXml
                                                    Case "preservedWaitTimeInPriorityBucket" : newRow("preservedWaitTimeInPriorityBucket") = xmlQueueCallAttributes.InnerXml
                                                End Select
                                            Next
                                            queueTable.Rows.Add(newRow)
                                    End Select
                                Next
                        End Select
                    Next
                    ' Fires even when there are no queue elements; the table is then empty and
                    ' updateReason is Nothing. If there is also no user element, userID and
                    ' userUID are Nothing too.
                    Raise(queueUpdateEvent, Me, userID, userUID, updateReason, queueTable)
                Catch ex As Exception
                    ' Reported under the fixed type QueueUpdate with the full exception text. The
                    ' queueUpdate event is not raised in that case.
                    Raise(AppErrorEvent, Me, "QueueUpdate", ex.ToString)
                End Try
            End Sub
            ''' <summary>
            ''' Reads each user's attributes and profile children, then raises one
            ''' queueProfileUpdate event carrying the last user's id and userUid. The four flags
            ''' start False and are only ever set True, so with several users a flag is True if any
            ''' user has it.
            ''' </summary>
            Private Sub Client_queueProfileUpdate(ByVal xml As System.Xml.XmlDocument)
                Try
                    Dim xmlUsers As System.Xml.XmlNodeList = xml.SelectNodes("/BroadsoftDocument/command/commandData/user")
                    Dim userID As String = Nothing
                    Dim userUID As String = Nothing
                    Dim initialUpdate, holidayService, nightService, forcedForwarding As Boolean
                    initialUpdate = False : holidayService = False : nightService = False : forcedForwarding = False
                    For Each xmlUser As System.Xml.XmlNode In xmlUsers
                        Select Case xmlUser.Name
                            Case "user"
                                For i As Integer = 0 To xmlUser.Attributes.Count - 1
                                    Select Case xmlUser.Attributes.Item(i).Name
                                        Case "id"
                                            userID = xmlUser.Attributes.Item(i).Value
                                        Case "userUid"
                                            userUID = xmlUser.Attributes.Item(i).Value
                                    End Select
                                Next

                                For Each xmlUserProfile As System.Xml.XmlNode In xmlUser.ChildNodes
                                    Select Case xmlUserProfile.Name
                                        ' initialUpdate turns True on the mere presence of the
                                        ' element, whatever its content.
                                        Case "initialUpdate"
                                            initialUpdate = True
                                        Case "holidayService"
                                            ' Only element text equal to On sets a service flag.
                                            ' Off, empty text or a missing element all leave it
                                            ' False.
                                            If xmlUserProfile.InnerXml = "On" Then holidayService = True
                                        Case "nightService"
                                            If xmlUserProfile.InnerXml = "On" Then nightService = True
                                        Case "forcedForwarding"
                                            If xmlUserProfile.InnerXml = "On" Then forcedForwarding = True
                                    End Select
                                Next
                        End Select
                    Next
                    ' Raised once, after all users. An exception before this point is caught and
                    ' dropped, so a malformed document produces neither this event nor an
                    ' AppError.
                    Raise(queueProfileUpdateEvent, Me, userID, userUID, initialUpdate, holidayService, nightService, forcedForwarding)
                Catch ex As Exception

                End Try
            End Sub

            ''' <summary>
            ''' These delegates give the argument lists for the event fields passed to Raise. Each
            ''' Raise call passes Me as sender, then its values in this order. For example,
            ''' CallControlInfo gets userUid before id.
            ''' </summary>
            Public Delegate Sub AppErrorEventHandler(ByVal sender As Object, ByVal strType As String, ByVal strReason As String)
            Public Delegate Sub CAPHeartBeatEventHandler(ByVal sender As Object, ByVal strReason As String)
            Public Delegate Sub CallActionResponseEventHandler(ByVal sender As Object, ByVal uid As String, ByVal username As String, ByVal success As Boolean, ByVal message As String)
            Public Delegate Sub CallControlInfoEventHandler(ByVal sender As Object, ByVal uid As String, ByVal username As String, ByVal callid As String, ByVal exttrackingid As String, ByVal answer As Boolean, ByVal hold As Boolean, ByVal retrieve As Boolean)
            Public Delegate Sub CallUpdateEventHandler(ByVal sender As Object, ByVal CallRecordId As Integer, ByVal uid As String, ByVal username As String, ByVal callId As String, ByVal extTrackingID As String, ByVal CallCenterUserID As String, ByVal state As Interop.CAP.CallState, ByVal appearance As String, ByVal personality As String, ByVal CallType As Interop.CAP.CallType, ByVal releaseCause As Interop.CAP.ReleaseCause, ByVal remotecountrycode As String, ByVal remotenumber As String, ByVal remotename As String, ByVal lineport As String, ByVal redirectFromCounter As String, ByVal redirectFromCountryCode As String, ByVal redirectFromNumber As String, ByVal redirectFromName As String, ByVal RedirectToNum As String, ByVal RedirectToReason As String, ByVal recalltype As Interop.CAP.RecallType, ByVal remoteTelUri As String, ByVal callStartTime As String, ByVal callanswertime As String, ByVal holdReminder As Boolean, ByVal origCalledNum As String, ByVal origRedirReason As String, ByVal DNISName As String, ByVal DNISNumber As String, ByVal callwaittime As String, ByVal longestCallWaitTime As String)
            Public Delegate Sub IncomingCallEventHandler(ByVal sender As Object, ByVal uid As String, ByVal username As String, ByVal remotename As String, ByVal remotenumber As String)
            Public Delegate Sub OutgoingCallEventHandler(ByVal sender As Object, ByVal uid As String, ByVal username As String, ByVal remotename As String, ByVal remotenumber As String)
            Public Delegate Sub ProfileUpdateEventHandler(ByVal sender As Object, ByVal uid As String, ByVal username As String, ByVal InitialUpdate As Boolean, ByVal FirstName As String, ByVal LastName As String, ByVal Phone As String, ByVal Extension As String, ByVal LocationCode As String, ByVal CountryCode As String, ByVal NationalPrefix As String, ByVal EnterpriseUser As Boolean, ByVal Email As String, ByVal GroupName As String, ByVal ServiceProviderName As String, ByVal SupportEmail As String, ByVal threewaycall As Boolean, ByVal nwaycall As Boolean, ByVal CallTransfer As Boolean, ByVal cfa As Boolean, ByVal cpe As String, ByVal dnd As Boolean, ByVal lnrd As Boolean, ByVal remoteoffice As Boolean, ByVal vm As Boolean, ByVal hasVM As Boolean, ByVal calllogs As Boolean, ByVal acdstate As Interop.CAP.ACDState, ByVal CCAgent As Boolean, ByVal CCID As String, ByVal SimRing As Boolean, ByVal ACDStateTime As String, ByVal cwt As Boolean, ByVal hotelinghost As String, ByVal unavailabilitycode As String, ByVal wrapupCCID As String, ByVal CallCenterArrayList As ArrayList)
            ''' <summary>
            ''' Unlike the other handlers, this one takes no sender, only the flag.
            ''' </summary>
            Public Delegate Sub PublishDoNotDisturbEventHandler(ByVal dnd As Boolean)
            Public Delegate Sub SessionUpdateEventHandler(ByVal sender As Object, ByVal uid As String, ByVal username As String, ByVal offhook As Boolean, ByVal numcalls As String, ByVal maxcalls As String, ByVal epcontrol As Boolean, ByVal Conference As Boolean, ByVal ConferenceState As Interop.CAP.ConferenceState, ByVal ConfArray As ArrayList)
            Public Delegate Sub UserLoggedInEventHandler(ByVal sender As Object, ByVal userID As String, ByVal UID As String)
            Public Delegate Sub UserLoggedOutEventHandler(ByVal sender As Object, ByVal userID As String, ByVal UID As String, ByVal reason As Interop.CAP.LogoutReason)
            Public Delegate Sub queueProfileUpdateEventHandler(ByVal sender As Object, ByVal UserID As String, ByVal UserUID As String, ByVal initialUpdate As Boolean, ByVal holidayService As Boolean, ByVal nightService As Boolean, ByVal forcedForwarding As Boolean)
            ''' <summary>
            ''' The DataTable passed here is the queueCall table built in Client_queueUpdate, all of
            ''' whose columns are String.
            ''' </summary>
            Public Delegate Sub queueUpdateEventHandler(ByVal sender As Object, ByVal UserID As String, ByVal UserUID As String, ByVal UpdateReason As String, ByVal queueTable As System.Data.DataTable)
        End Class

        ''' <summary>
        ''' Numbering starts at 1, so the values are SignIn 1, SignOut 2, Available 3, Unavailable
        ''' 4, WrapUp 5 and None 6. No member has the value 0, which is what an unassigned ACDState
        ''' variable holds.
        ''' </summary>
        Public Enum ACDState As Integer
            SignIn = 1
            SignOut
            Available
            Unavailable
            WrapUp
            None
        End Enum

        ''' <summary>
        ''' Numbered from 0: Number 0, CallID 1, DNISNumber 2, DispositionCode 3 and None 4. Adding
        ''' a member before None shifts None's value.
        ''' </summary>
        Public Enum ActionParamName As Integer
            Number
            CallID
            DNISNumber
            DispositionCode
            None
        End Enum

        ''' <summary>
        ''' Numbered from 0 in declaration order: Dial 0, Hold 2, Answer 4, and so on up to
        ''' CustOriginatedTraceCall 24 and None 25. Inserting a member anywhere changes every later
        ''' value.
        ''' </summary>
        Public Enum ActionType As Integer
            Dial
            Redial
            Hold
            Release
            Answer
            Xfer
            XferCC
            XferConsult
            XferVM
            ConfStart
            ConfHold
            ConfAnswer
            ConfRelease
            ConfAdd
            CallPark
            GroupCallPark
            CallParkRetrieve
            MakeCallAsCC
            MakePersonalCall
            MakeAgentEscalationCall
            MakeAgentEmergencyCall
            SilentMonitorCall
            ConferenceUnMute
            TagCallWithDispositionCode
            CustOriginatedTraceCall
            None
        End Enum

        ''' <summary>
        ''' idle is 0, so an unassigned CallState reads as idle rather than None, which is 8.
        ''' </summary>
        Public Enum CallState As Integer
            idle
            alerting
            active
            held
            remoteheld
            released
            detached
            clientalerting
            None
        End Enum

        ''' <summary>
        ''' unknown is 0 and None is 10, so an unassigned CallType reads as unknown.
        ''' </summary>
        Public Enum CallType As Integer
            unknown
            intragroup
            enterprise
            network
            networkURL
            emergency
            repair
            callerror
            citywide
            privatedialplan
            None
        End Enum

        ''' <summary>
        ''' Here None is 0, so an unassigned ConferenceState is None, unlike CallState, where the
        ''' default is idle.
        ''' </summary>
        Public Enum ConferenceState As Integer
            None
            Active
            Released
            Held
        End Enum

        ''' <summary>
        ''' None is 0 here as well, followed by Forced 1, Requested 2 and ConnectionDrop 3.
        ''' </summary>
        Public Enum LogoutReason As Integer
            None
            Forced
            Requested
            ConnectionDrop
        End Enum

        ''' <summary>
        ''' Values run from bco 0 through ahr 3, with None 4, so an unassigned RecallType reads as
        ''' bco.
        ''' </summary>
        Public Enum RecallType As Integer
            bco
            transfer
            callpark
            ahr
            None
        End Enum

        ''' <summary>
        ''' Values run from normal 0 through insufficentcredit 14, with None 15, so an unassigned
        ''' ReleaseCause reads as normal.
        ''' </summary>
        Public Enum ReleaseCause As Integer
            normal
            flash
            abnormal
            busy
            forbidden
            routefailure
            globalfailure
            requestfailure
            serverfailure
            translationfailure
            tempunavailable
            usernotfound
            requesttimeout
            dialtonetimeout
            insufficentcredit
            None
        End Enum

        ''' <summary>
        ''' CallClient is 0 and AttendantConsole is 1. Client_CallControlInfo tests the userType
        ''' attribute against the text CallClient rather than against this enum.
        ''' </summary>
        Public Enum UserType As Integer
            CallClient
            AttendantConsole
        End Enum

    End Class
#End Region
End Class
Partial Public Class Interop
    Partial Public Class OCI

    End Class
End Class
