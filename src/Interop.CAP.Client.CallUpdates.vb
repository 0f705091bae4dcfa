' Turns call-related XML messages received from CAP into table updates and events for the client.
' Client_callUpdate pulls user, call and call-center fields out of one message. It inserts or
' refreshes the matching ActiveCalls row, keyed by the protocol call id, and moves released or
' detached calls into CallHistory before raising CallUpdate with the parsed fields.
' Client_callActionResponse reads the outcome of a requested call action and raises
' CallActionResponse, plus CAPHeartBeat for disposition-code tagging actions. Both handlers report
' failure elements and exceptions through AppError instead of throwing, and both raise their main
' event only when the user element's userType attribute is CallClient.
Option Explicit On

Imports System.Xml

Partial Public Class Interop
    Partial Public Class CAP
        Partial Public Class Client

            Private userType As CAP.UserType

            ''' <summary>
            ''' Error Event
            ''' </summary>
            Public Event AppError As AppErrorEventHandler

            ''' <summary>
            ''' Call Update Event
            ''' </summary>
            Public Event CallUpdate As CallUpdateEventHandler

            ''' <summary>
            ''' Call Action Response Event
            ''' </summary>
            Public Event CallActionResponse As CallActionResponseEventHandler

            ''' <summary>
            ''' Heart Beat Event
            ''' </summary>
            Public Event CAPHeartBeat As CAPHeartBeatEventHandler

#Region "FUNCTIONS"

#Region "XML"

            ''' <summary>
            ''' Reads a call update received from cap, updates the active calls and call history tables and raises the CallUpdate event.
            ''' </summary>
            ''' <param name="xml">XML Document to be read to obtain the data.</param>
            Private Sub Client_callUpdate(ByVal xml As Xml.XmlDocument)
                ' Exceptions below are caught at the end and reported as AppError with the source
                ' "CallUpdate", so the caller never sees them thrown. These include failed
                ' string-to-enum conversions of state, callType or releaseCause text, and a
                ' RecordID that cannot become an Integer.
                Try
                    Dim i As Integer
                    i = 0
                    Dim userRoot, callRoot, callcenterRoot As XmlNodeList
                    Dim userID, userTypeName, userUID, CallcenterID, protocolCallID, extTrackingID As String
                    Dim _CallID As Integer
                    Dim _State As CAP.CallState
                    Dim _appearance, _Personality, _RemoteName, _remoteNumber, _LinePort As String
                    ' Strings default to empty, so fields absent from the message reach the tables
                    ' and the event as "" rather than Nothing. The enum locals (state, call type,
                    ' release cause, recall type) are not initialised and so hold their zero
                    ' value.
                    userID = ""
                    userUID = ""
                    userTypeName = ""
                    extTrackingID = ""
                    protocolCallID = ""
                    CallcenterID = ""
                    _appearance = ""
                    _Personality = ""
                    Dim _ReleaseCause As CAP.ReleaseCause
                    Dim _RemoteCountryCode As String
                    Dim _RemoteTelUri As String
                    Dim _CallStartTime As String
                    _RemoteName = ""
                    _remoteNumber = ""
                    _LinePort = ""
                    _RemoteCountryCode = ""
                    _RemoteTelUri = ""
                    _CallStartTime = ""
                    Dim _CallType As CAP.CallType
                    Dim _CallAnswerTime As String
                    Dim _HoldReminder As Boolean
                    Dim _CallcenterName As String
                    Dim _RedirectFromCount, _RedirectFromCountryCode, _RedirectFromNum, _RedirectFromName,
                        _RedirectToNum, _RedirectToReason As String
                    _RedirectFromCount = ""
                    _RedirectFromCountryCode = ""
                    _RedirectFromNum = ""
                    _RedirectFromName = ""
                    _RedirectToNum = ""
                    _RedirectToReason = ""
                    Dim _RecallType As CAP.RecallType
                    Dim _orig_called_number, _OrigRedirReason As String
                    _CallcenterName = ""
                    _HoldReminder = False
                    _CallAnswerTime = ""
                    _orig_called_number = ""
                    _OrigRedirReason = ""
                    Dim _Call_Back_DNIS, _Call_Back_DNIS_Display_Name, _callWaitTime, _longestWaitTime, _numCallsInQueue As String
                    _Call_Back_DNIS = ""
                    _Call_Back_DNIS_Display_Name = ""
                    _callWaitTime = ""
                    _longestWaitTime = ""
                    _numCallsInQueue = ""

                    Dim row As DataRow()
                    ' The three queries are absolute paths, so only elements under
                    ' BroadsoftDocument/command/commandData are read. callRoot and callcenterRoot
                    ' return nodes from every user element, not just the one whose attributes are
                    ' read below.
                    userRoot = xml.SelectNodes("/BroadsoftDocument/command/commandData/user")
                    callRoot = xml.SelectNodes("/BroadsoftDocument/command/commandData/user/call")
                    callcenterRoot = xml.SelectNodes("/BroadsoftDocument/command/commandData/user/call/callCenter")
                    Dim fail As Boolean = False

                    ' If the message carries several user elements, each pass overwrites the same
                    ' variables, so the last element that has a given attribute wins. An attribute
                    ' missing from all of them leaves the empty default.
                    For Each subnode As XmlNode In userRoot
                        For i = 0 To subnode.Attributes.Count - 1
                            If subnode.Attributes.Item(i).Name = "id" Then
                                userID = subnode.Attributes.Item(i).InnerXml
                            End If
                        Next

                        For i = 0 To subnode.Attributes.Count - 1
                            If subnode.Attributes.Item(i).Name = "userType" Then
                                userTypeName = subnode.Attributes.Item(i).InnerXml
                            End If
                        Next

                        For i = 0 To subnode.Attributes.Count - 1
                            If subnode.Attributes.Item(i).Name = "userUid" Then
                                userUID = subnode.Attributes.Item(i).InnerXml
                            End If
                        Next
                    Next
                    ' The same last-one-wins rule applies to call elements: with two call
                    ' elements, protocolCallID and extTrackingID both come from the second, so one
                    ' message is handled as describing a single call.
                    For Each subnode As XmlNode In callRoot
                        For i = 0 To subnode.Attributes.Count - 1
                            If subnode.Attributes.Item(i).Name = "callId" Then
                                protocolCallID = subnode.Attributes.Item(i).InnerXml
                            End If
                        Next
                        For i = 0 To subnode.Attributes.Count - 1
                            If subnode.Attributes.Item(i).Name = "extTrackingId" Then
                                extTrackingID = subnode.Attributes.Item(i).InnerXml
                            End If
                        Next
                        ' A callCenterUserId attribute read here can still be replaced inside the
                        ' CallClient branch by a child element of the same name.
                        For i = 0 To subnode.Attributes.Count - 1
                            If subnode.Attributes.Item(i).Name = "callCenterUserId" Then
                                CallcenterID = subnode.Attributes.Item(i).InnerXml
                            End If
                        Next
                    Next

                    Dim failroot As XmlNodeList
                    ' Each failureCause attribute raises its own AppError with the attribute value
                    ' as the message, but parsing and table updates carry on afterwards, so a
                    ' failure does not stop the CallUpdate event.
                    failroot = xml.SelectNodes("/BroadsoftDocument/command/commandData/user/failure")
                    For Each subnode As XmlNode In failroot
                        For i = 0 To subnode.Attributes.Count - 1
                            If subnode.Attributes.Item(i).Name = "failureCause" Then
                                fail = True
                                Raise(AppErrorEvent, Me, "CallUpdate", subnode.Attributes.Item(i).Value)
                            End If
                        Next
                    Next

                    ' All work on ActiveCalls and CallHistory, and the CallUpdate event, happens
                    ' only for the CallClient user type. Any other type ends the method after
                    ' failure reporting.
                    If userTypeName = "CallClient" Then
                        For Each subnode As XmlNode In callRoot
                            For i = 0 To subnode.ChildNodes.Count - 1
                                If subnode.ChildNodes.Item(i).Name = "state" Then
                                    ' state, callType and releaseCause text goes straight into
                                    ' enum variables, which needs numeric text such as "3".
                                    ' Non-numeric text throws and ends the whole update through
                                    ' the Catch, so no table changes and no CallUpdate happen.
                                    _State = subnode.ChildNodes.Item(i).InnerXml
                                End If
                                If subnode.ChildNodes.Item(i).Name = "remoteNumber" Then
                                    _remoteNumber = subnode.ChildNodes.Item(i).InnerXml
                                End If
                                If subnode.ChildNodes.Item(i).Name = "remoteName" Then
                                    ' remoteName and redirectFromName use InnerText, which
                                    ' unescapes entities and drops child markup. The other fields
                                    ' use InnerXml, which keeps entities escaped, so a name "A&B"
                                    ' arrives as "A&B" here but as "A&amp;B" through InnerXml.
                                    _RemoteName = subnode.ChildNodes.Item(i).InnerText
                                End If
                                If subnode.ChildNodes.Item(i).Name = "remoteCountryCode" Then
                                    _RemoteCountryCode = subnode.ChildNodes.Item(i).InnerXml
                                End If
                                If subnode.ChildNodes.Item(i).Name = "callType" Then
                                    _CallType = subnode.ChildNodes.Item(i).InnerXml
                                End If
                                If subnode.ChildNodes.Item(i).Name = "callStartTime" Then
                                    _CallStartTime = subnode.ChildNodes.Item(i).InnerXml
                                End If
                                If subnode.ChildNodes.Item(i).Name = "callAnswerTime" Then
                                    _CallAnswerTime = subnode.ChildNodes.Item(i).InnerXml
                                End If
                                If subnode.ChildNodes.Item(i).Name = "appearance" Then
                                    _appearance = subnode.ChildNodes.Item(i).InnerXml
                                End If
                                If subnode.ChildNodes.Item(i).Name = "personality" Then
                                    _Personality = subnode.ChildNodes.Item(i).InnerXml
                                End If
                                If subnode.ChildNodes.Item(i).Name = "releaseCause" Then
                                    _ReleaseCause = subnode.ChildNodes.Item(i).InnerXml
                                End If
                                If subnode.ChildNodes.Item(i).Name = "remoteTelUri" Then
                                    _RemoteTelUri = subnode.ChildNodes.Item(i).InnerXml
                                End If
                                If subnode.ChildNodes.Item(i).Name = "linePort" Then
                                    _LinePort = subnode.ChildNodes.Item(i).InnerXml
                                End If
                                If subnode.ChildNodes.Item(i).Name = "redirectFromCountryCode" Then
                                    _RedirectFromCountryCode = subnode.ChildNodes.Item(i).InnerXml
                                End If
                                If subnode.ChildNodes.Item(i).Name = "redirectFromNumber" Then
                                    _RedirectFromNum = subnode.ChildNodes.Item(i).InnerXml
                                End If
                                If subnode.ChildNodes.Item(i).Name = "redirectFromName" Then
                                    _RedirectFromName = subnode.ChildNodes.Item(i).InnerText
                                End If
                                If subnode.ChildNodes.Item(i).Name = "redirectToNum" Then
                                    _RedirectToNum = subnode.ChildNodes.Item(i).InnerXml
                                End If
                                If subnode.ChildNodes.Item(i).Name = "redirectToReason" Then
                                    _RedirectToReason = subnode.ChildNodes.Item(i).InnerXml
                                End If
                                If subnode.ChildNodes.Item(i).Name = "redirectFromCounter" Then
                                    _RedirectFromCount = subnode.ChildNodes.Item(i).InnerXml
                                End If
                                If subnode.ChildNodes.Item(i).Name = "origCalledNum" Then
                                    _orig_called_number = subnode.ChildNodes.Item(i).InnerXml
                                End If
                                If subnode.ChildNodes.Item(i).Name = "origRedirReason" Then
                                    _OrigRedirReason = subnode.ChildNodes.Item(i).InnerXml
                                End If
                                If subnode.ChildNodes.Item(i).Name = "recallType" Then
                                    Dim recallTypeText As String
                                    recallTypeText = subnode.ChildNodes.Item(i).InnerXml
                                    ' recallType text maps to the enum only on exact matches with
                                    ' these four spellings. Any other text leaves _RecallType
                                    ' unchanged: its zero value, unless an earlier call element
                                    ' set it.
                                    If recallTypeText = "BCO" Then
                                        _RecallType = CAP.RecallType.bco
                                    ElseIf recallTypeText = "Transfer" Then
                                        _RecallType = CAP.RecallType.transfer
                                    ElseIf recallTypeText = "CallPark" Then
                                        _RecallType = CAP.RecallType.callpark
                                    ElseIf recallTypeText = "AHR" Then
                                        _RecallType = CAP.RecallType.ahr
                                    End If
                                End If
                                If subnode.ChildNodes.Item(i).Name = "callStartTime" Then
                                    _CallStartTime = subnode.ChildNodes.Item(i).InnerXml
                                End If
                                If subnode.ChildNodes.Item(i).Name = "callAnswerTime" Then
                                    _CallAnswerTime = subnode.ChildNodes.Item(i).InnerXml
                                End If
                                ' holdReminder is a presence flag: the element's content is never
                                ' read, so an empty or "false" holdReminder still sets True.
                                If subnode.ChildNodes.Item(i).Name = "holdReminder" Then
                                    _HoldReminder = True
                                End If
                                ' Because this child element is read after the attribute loop, a
                                ' callCenterUserId child overrides the attribute of the same name.
                                If subnode.ChildNodes.Item(i).Name = "callCenterUserId" Then
                                    CallcenterID = subnode.ChildNodes.Item(i).InnerXml
                                End If
                            Next
                        Next

                        ' Call-center data comes from the separate callcenterRoot query. Its id
                        ' attribute becomes _CallcenterName, which is what the CallCenterUserID
                        ' column stores and what CallUpdate receives as the call-center argument.
                        For Each subofsubnode As XmlNode In callcenterRoot
                            For i = 0 To subofsubnode.Attributes.Count - 1
                                If subofsubnode.Attributes.Item(i).Name = "id" Then
                                    _CallcenterName = subofsubnode.Attributes.Item(i).InnerXml
                                End If
                            Next

                            ' Queue figures stay raw strings. DNIS name and number reach only the
                            ' CallUpdate event, while the two wait times are also written to
                            ' ActiveCalls and CallHistory.
                            For i = 0 To subofsubnode.ChildNodes.Count - 1
                                If subofsubnode.ChildNodes.Item(i).Name = "DNISName" Then
                                    _Call_Back_DNIS_Display_Name = subofsubnode.ChildNodes.Item(i).InnerXml
                                End If
                                If subofsubnode.ChildNodes.Item(i).Name = "DNISNumber" Then
                                    _Call_Back_DNIS = subofsubnode.ChildNodes.Item(i).InnerXml
                                End If
                                If subofsubnode.ChildNodes.Item(i).Name = "callWaitTime" Then
                                    _callWaitTime = subofsubnode.ChildNodes.Item(i).InnerXml
                                End If
                                If subofsubnode.ChildNodes.Item(i).Name = "longestCallWaitTime" Then
                                    _longestWaitTime = subofsubnode.ChildNodes.Item(i).InnerXml
                                End If
                                If subofsubnode.ChildNodes.Item(i).Name = "numCallsInQueue" Then
                                    _numCallsInQueue = subofsubnode.ChildNodes.Item(i).InnerXml
                                End If
                            Next
                        Next

                        ' Doubling each single quote escapes the id inside the DataTable filter
                        ' literal: a callId of ab'c becomes the filter CallID = 'ab''c'. With no
                        ' callId attribute the filter looks for an empty CallID.
                        row = ActiveCalls.Select("CallID = '" & protocolCallID.Replace("'", "''") & "'")
                        ' No matching row means this is the first update seen for the call. A new
                        ' active row is added even when that first state is already released or
                        ' detached, because the move to CallHistory happens only in the Else
                        ' branch.
                        If row.Length = 0 Then
                            Dim new_row As DataRow

                            new_row = ActiveCalls.NewRow()
                            new_row("CallID") = protocolCallID
                            new_row("extTrackingID") = extTrackingID
                            new_row("CallCenterUserID") = _CallcenterName
                            new_row("State") = _State
                            new_row("Personality") = _Personality
                            new_row("RemoteName") = _RemoteName
                            new_row("RemoteNumber") = _remoteNumber
                            new_row("RedirectFromName") = _RedirectFromName
                            new_row("RedirectFromNumber") = _RedirectFromNum
                            new_row("RedirectToNumber") = _RedirectToNum
                            new_row("RedirectToReason") = _RedirectToReason
                            new_row("CallStartTime") = _CallStartTime
                            new_row("CallAnswerTime") = _CallAnswerTime
                            new_row("OriginalCalledNumber") = _orig_called_number
                            new_row("CallWaitTime") = _callWaitTime
                            new_row("LongestWaitTime") = _longestWaitTime

                            ActiveCalls.Rows.Add(new_row)
                            Dim addedRow As DataRow()
                            ' The row is fetched again by CallID to read RecordID, which
                            ' ActiveCalls must fill when the row is added. _CallID is that table
                            ' key, not the protocol call id; index 0 is the row just added, since
                            ' none existed before.
                            addedRow = ActiveCalls.Select("CallID = '" & protocolCallID.Replace("'", "''") & "'")
                            _CallID = addedRow(0).Item("RecordID")
                            ActiveCalls.AcceptChanges()
                        Else
                            ' An existing row keeps the extTrackingID it was created with. Every
                            ' other column listed is overwritten, with empty strings when this
                            ' message omits a field.
                            _CallID = row(0)("RecordID")
                            row(0)("CallCenterUserID") = _CallcenterName
                            row(0)("State") = _State
                            row(0)("Personality") = _Personality
                            row(0)("RemoteName") = _RemoteName
                            row(0)("RemoteNumber") = _remoteNumber
                            row(0)("RedirectFromName") = _RedirectFromName
                            row(0)("RedirectFromNumber") = _RedirectFromNum
                            row(0)("RedirectToNumber") = _RedirectToNum
                            row(0)("RedirectToReason") = _RedirectToReason
                            row(0)("CallStartTime") = _CallStartTime
                            row(0)("CallAnswerTime") = _CallAnswerTime
                            row(0)("OriginalCalledNumber") = _orig_called_number
                            row(0)("CallWaitTime") = _callWaitTime
                            row(0)("LongestWaitTime") = _longestWaitTime
                            ' Delete on an already accepted row only marks it Deleted; the
                            ' AcceptChanges after the If removes it from ActiveCalls. The history
                            ' row copies the call details but sets no State or Personality value.
                            If _State = CAP.CallState.released Or _State = CAP.CallState.detached Then
                                row(0).Delete()
                                Dim new_row As DataRow
                                new_row = CallHistory.NewRow()
                                new_row("CallID") = protocolCallID
                                new_row("extTrackingID") = extTrackingID
                                new_row("CallCenterUserID") = _CallcenterName
                                new_row("RemoteName") = _RemoteName
                                new_row("RemoteNumber") = _remoteNumber
                                new_row("RedirectFromName") = _RedirectFromName
                                new_row("RedirectFromNumber") = _RedirectFromNum
                                new_row("RedirectToNumber") = _RedirectToNum
                                new_row("RedirectToReason") = _RedirectToReason
                                new_row("CallStartTime") = _CallStartTime
                                new_row("CallAnswerTime") = _CallAnswerTime
                                new_row("OriginalCalledNumber") = _orig_called_number
                                new_row("CallWaitTime") = _callWaitTime
                                new_row("LongestWaitTime") = _longestWaitTime
                                CallHistory.Rows.Add(new_row)
                                CallHistory.AcceptChanges()
                            End If
                        End If
                        ' Committing here makes the field changes on an existing row permanent and
                        ' completes the removal of a deleted one, so ActiveCalls holds no pending
                        ' changes when CallUpdate handlers run.
                        ActiveCalls.AcceptChanges()
                        ' The event carries RecordID as _CallID alongside the protocol call id. It
                        ' also passes fields never stored in the tables, such as appearance, line
                        ' port, recall type, hold reminder and the DNIS values, so handlers can
                        ' get them only from here.
                        Raise(CallUpdateEvent,
                              Me,
                              _CallID,
                              userUID,
                              userID,
                              protocolCallID,
                              extTrackingID,
                              _CallcenterName,
                              _State,
                              _appearance,
                              _Personality,
                              _CallType,
                              _ReleaseCause,
                              _RemoteCountryCode,
                              _remoteNumber,
                              _RemoteName,
                              _LinePort,
                              _RedirectFromCount,
                              _RedirectFromCountryCode,
                              _RedirectFromNum,
                              _RedirectFromName,
                              _RedirectToNum,
                              _RedirectToReason,
                              _RecallType,
                              _RemoteTelUri,
                              _CallStartTime,
                              _CallAnswerTime,
                              _HoldReminder,
                              _orig_called_number,
                              _OrigRedirReason,
                              _Call_Back_DNIS_Display_Name,
                              _Call_Back_DNIS,
                              _callWaitTime,
                              _longestWaitTime)
                    End If
                Catch ex As Exception
                    ' The message is ex.ToString, so handlers receive the exception type, text and
                    ' stack trace together.
                    Raise(AppErrorEvent, Me, "CallUpdate", ex.ToString)
                End Try
            End Sub

            ''' <summary>
            ''' Reads a call action response received from cap and raises the CallActionResponse event.
            ''' </summary>
            ''' <param name="xml">XML Document to be read to obtain the data.</param>
            Private Sub Client_callActionResponse(ByVal xml As Xml.XmlDocument)
                ' Like Client_callUpdate, this method reports exceptions through AppError rather
                ' than throwing. Here the source argument is the Username member, not a fixed
                ' method name.
                Try
                    Dim i As Integer
                    i = 0
                    ' Result starts as False, since the integer 0 converts to False; only the
                    ' success test below sets it to True.
                    Dim Result As Boolean = 0
                    Dim userRoot, resultRoot, failroot, actionRoot As XmlNodeList
                    actionRoot = xml.SelectNodes("/BroadsoftDocument/command/commandData/user/action")
                    Dim userTypeName, userUID, CallID, actionType As String
                    Dim message As String
                    message = ""

                    actionType = ""
                    userUID = ""
                    userTypeName = ""
                    CallID = ""
                    Dim fail As Boolean = False

                    ' actionType comes from the action element's attribute; with several action
                    ' elements, the last one carrying it wins.
                    For Each subnode As XmlNode In actionRoot
                        For i = 0 To subnode.Attributes.Count - 1
                            If subnode.Attributes.Item(i).Name = "actionType" Then
                                actionType = subnode.Attributes.Item(i).InnerXml
                            End If
                        Next
                    Next

                    ' The heartbeat is raised before the user type is checked, so a
                    ' TagCallWithDispositionCode response raises CAPHeartBeat for any user type,
                    ' even when the response also carries a failure.
                    If actionType = "TagCallWithDispositionCode" Then
                        Raise(CAPHeartBeatEvent, Me, "Heart Beat")
                    End If

                    userRoot = xml.SelectNodes("/BroadsoftDocument/command/commandData/user")
                    For Each subnode As XmlNode In userRoot
                        For i = 0 To subnode.Attributes.Count - 1
                            If subnode.Attributes.Item(i).Name = "userType" Then
                                userTypeName = subnode.Attributes.Item(i).InnerXml
                            End If
                        Next
                        For i = 0 To subnode.Attributes.Count - 1
                            If subnode.Attributes.Item(i).Name = "userUid" Then
                                userUID = subnode.Attributes.Item(i).InnerXml
                            End If
                        Next
                        ' Here the call id comes from an id child element of user, not from a call
                        ' element's callId attribute. The CallID passed to CallActionResponse is
                        ' empty when that child is absent.
                        For i = 0 To subnode.ChildNodes.Count - 1
                            If subnode.ChildNodes.Item(i).Name = "id" Then
                                CallID = subnode.ChildNodes.Item(i).InnerXml
                            End If
                        Next
                    Next

                    ' Failures are reported with the source "SessionUpdate". They also set fail,
                    ' which keeps Result False below even when no message text is present.
                    failroot = xml.SelectNodes("/BroadsoftDocument/command/commandData/user/failure")
                    For Each subnode As XmlNode In failroot
                        For i = 0 To subnode.Attributes.Count - 1
                            If subnode.Attributes.Item(i).Name = "failureCause" Then
                                fail = True
                                Raise(AppErrorEvent, Me, "SessionUpdate", subnode.Attributes.Item(i).Value)
                            End If
                        Next
                    Next

                    ' Only CallClient responses raise CallActionResponse; other user types stop
                    ' after the heartbeat check and failure reporting.
                    If userTypeName = "CallClient" Then

                        ' The message text is read from message children of action/result. The
                        ' last one found wins, and because InnerXml is used, entities in it stay
                        ' escaped.
                        resultRoot = xml.SelectNodes("/BroadsoftDocument/command/commandData/user/action/result")
                        For Each subnode As XmlNode In resultRoot
                            For i = 0 To subnode.ChildNodes.Count - 1
                                If subnode.ChildNodes.Item(i).Name = "message" Then
                                    message = subnode.ChildNodes.Item(i).InnerXml
                                End If
                            Next
                        Next
                        ' Success needs an empty message and no failure element. Any message
                        ' text, even informational, makes Result False.
                        If message = "" AndAlso Not fail Then
                            Result = True
                        End If
                        ' Handlers get the userUid attribute, the id child value and the raw
                        ' message alongside Result, so they can show the message text when Result
                        ' is False.
                        Raise(CallActionResponseEvent, Me, userUID, CallID, Result, message)
                    End If
                Catch ex As Exception
                    Raise(AppErrorEvent, Me, Username, ex.ToString)
                End Try
            End Sub

#End Region

#End Region

        End Class
    End Class
End Class
