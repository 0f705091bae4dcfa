' Turns profile and session update XML commands into client events. Each private sub reads the id,
' userType and userUid attributes of the user elements and reports each failureCause under
' user/failure through the error event. Only for userType CallClient does it then gather child
' elements into locals and pass them in one positional array to Raise, along with the backing
' delegate of the ProfileUpdate or SessionUpdate event. The profile path also raises
' PublishDoNotDisturb directly as soon as it reads an ON or OFF dnd element, so handlers see it
' before the profile event. Neither sub lets an exception escape; Option Strict Off lets the
' session path assign element text straight to Boolean locals.
Option Strict Off
Option Explicit On

Partial Public Class Interop

    Partial Public Class CAP

        Partial Public Class Client

            '****user properties and methods****

            '****EVENT HANDLERS****

            'PAS specific/general events

            'Session specific events
            Public Event SessionUpdate As SessionUpdateEventHandler

            'User related events
            Public Event ProfileUpdate As ProfileUpdateEventHandler

            'Global events
            Public Event PublishDoNotDisturb As PublishDoNotDisturbEventHandler

            '****FUNCTIONS AND SUBROUTINES****
            Private Sub Client_profileUpdate(ByVal xml As System.Xml.XmlDocument)

                ' Any exception raised while parsing ends in the Catch below, which reports the
                ' exception text as an error tagged "ProfileUpdate" instead of throwing to the
                ' caller.
                Try

                    Dim i As Integer = 0

                    Dim command As Xml.XmlNodeList = xml.SelectNodes("/BroadsoftDocument/command/commandData")
                    ' Every user element under commandData is matched. All loops over this list
                    ' overwrite the same locals, so when several user elements are present the
                    ' last one's values win.
                    Dim User As Xml.XmlNodeList = xml.SelectNodes("/BroadsoftDocument/command/commandData/user")
                    ' Matches callCenter elements nested in any user element, not only the user
                    ' whose attributes were kept above.
                    Dim CallCenterUsersXmlList As Xml.XmlNodeList = xml.SelectNodes("/BroadsoftDocument/command/commandData/user/callCenter")
                    Dim userId As String = ""
                    Dim UserUID As String = ""
                    Dim userType As String = ""
                    Dim FirstName As String = ""
                    Dim lastName As String = ""
                    Dim Email As String = ""
                    Dim GroupName As String = ""
                    Dim PhoneNumber As String = ""
                    Dim Extension As String = ""
                    Dim Location As String = ""
                    Dim CountryCode As String = ""
                    Dim NationalPrefix As String = ""
                    Dim ServiceProviderName As String = ""
                    Dim SupportEmail As String = ""
                    Dim hotelingHost As String = ""
                    Dim CPE As String = ""
                    Dim dateTimeString As String = ""
                    Dim AuthToken As String = ""
                    Dim UnavailabilityCode As String = ""
                    Dim WrapUpCallCenterCallId As String = ""
                    ' Stays at the enum's default (zero) value when no acdState element is present
                    ' or its text matches none of the cases below.
                    Dim ACDState As ACDState

                    ' Holds one "id:joinCallCenter" string per callCenter element, built in the
                    ' loop further down.
                    Dim callCenterUsers As New ArrayList

                    Dim callTransfer As Boolean = False
                    Dim introduceOnly As Boolean = False
                    Dim enterprise As Boolean = False
                    Dim dnd As Boolean = False
                    Dim threeWayCall As Boolean = False
                    Dim CFA As Boolean = False
                    Dim LNRD As Boolean = False
                    Dim cwt As Boolean = False
                    Dim isVoiceMessaging As Boolean = False
                    Dim roaming As Boolean = False
                    Dim hasVMMessages As Boolean = False
                    Dim nWayCall As Boolean = False
                    Dim hasAccessToCallLog As Boolean = False
                    Dim initialUpdate As Boolean = False
                    Dim simring As Boolean = False

                    ' Three separate passes over the attributes pick up id, userType and userUid.
                    ' A missing attribute leaves its local as an empty string.
                    For Each xn As Xml.XmlNode In User
                        For i = 0 To xn.Attributes.Count - 1
                            If xn.Attributes.Item(i).Name = "id" Then
                                ' InnerXml returns the escaped form, so a value containing &
                                ' arrives as &amp;. The failure cause below uses Value, which is
                                ' unescaped.
                                userId = xn.Attributes.Item(i).InnerXml
                            End If
                        Next i
                        For i = 0 To xn.Attributes.Count - 1
                            If xn.Attributes.Item(i).Name = "userType" Then
                                userType = xn.Attributes.Item(i).InnerXml
                            End If
                        Next i
                        For i = 0 To xn.Attributes.Count - 1
                            If xn.Attributes.Item(i).Name = "userUid" Then
                                UserUID = xn.Attributes.Item(i).InnerXml
                            End If
                        Next i
                    Next

                    ' Failures are reported before the userType check, so they reach the error
                    ' event even when no profile event follows. Each failureCause raises its own
                    ' error, and parsing then continues.
                    Dim failure As Xml.XmlNodeList = xml.SelectNodes("/BroadsoftDocument/command/commandData/user/failure")

                    For Each xn As Xml.XmlNode In failure
                        For i = 0 To xn.Attributes.Count - 1
                            If xn.Attributes.Item(i).Name = "failureCause" Then
                                Raise(AppErrorEvent, New Object() {Me, "ProfileUpdate", xn.Attributes.Item(i).Value})
                            End If
                        Next i
                    Next

                    ' Any other userType, including an empty one when the attribute is absent,
                    ' produces no ProfileUpdate and no PublishDoNotDisturb.
                    If userType = "CallClient" Then

                        For Each xn As Xml.XmlNode In User
                            For i = 0 To xn.ChildNodes.Count - 1
                                ' Only the presence of an initialUpdate child counts; its content
                                ' is never read.
                                If xn.ChildNodes.Item(i).Name = "initialUpdate" Then initialUpdate = True
                            Next
                        Next

                        For Each xn As Xml.XmlNode In User
                            For i = 0 To xn.ChildNodes.Count - 1
                                ' Text fields copy InnerXml, so markup or escaped characters
                                ' inside an element arrive as written in the XML rather than as
                                ' plain text.
                                If xn.ChildNodes.Item(i).Name = "extension" Then Extension = xn.ChildNodes.Item(i).InnerXml
                                If xn.ChildNodes.Item(i).Name = "phone" Then PhoneNumber = xn.ChildNodes.Item(i).InnerXml
                                If xn.ChildNodes.Item(i).Name = "firstName" Then FirstName = xn.ChildNodes.Item(i).InnerXml
                                If xn.ChildNodes.Item(i).Name = "lastName" Then lastName = xn.ChildNodes.Item(i).InnerXml
                                If xn.ChildNodes.Item(i).Name = "email" Then Email = xn.ChildNodes.Item(i).InnerXml
                                If xn.ChildNodes.Item(i).Name = "groupName" Then GroupName = xn.ChildNodes.Item(i).InnerXml
                                If xn.ChildNodes.Item(i).Name = "locationCode" Then Location = xn.ChildNodes.Item(i).InnerXml
                                If xn.ChildNodes.Item(i).Name = "countryCode" Then CountryCode = xn.ChildNodes.Item(i).InnerXml
                                If xn.ChildNodes.Item(i).Name = "nationalPrefix" Then NationalPrefix = xn.ChildNodes.Item(i).InnerXml
                                If xn.ChildNodes.Item(i).Name = "serviceProviderName" Then ServiceProviderName = xn.ChildNodes.Item(i).InnerXml
                                If xn.ChildNodes.Item(i).Name = "supportEmail" Then SupportEmail = xn.ChildNodes.Item(i).InnerXml
                                ' Flags like this one test only for non-empty content. For
                                ' example, <callTransfer>false</callTransfer> still sets the flag
                                ' to True, while an empty <callTransfer/> leaves it False.
                                If xn.ChildNodes.Item(i).Name = "enterpriseUser" Then If xn.ChildNodes.Item(i).InnerXml <> "" Then enterprise = True
                                If xn.ChildNodes.Item(i).Name = "callTransfer" Then If xn.ChildNodes.Item(i).InnerXml <> "" Then callTransfer = True
                                If xn.ChildNodes.Item(i).Name = "threeWayCall" Then If xn.ChildNodes.Item(i).InnerXml <> "" Then threeWayCall = True
                                If xn.ChildNodes.Item(i).Name = "nWayCall" Then If xn.ChildNodes.Item(i).InnerXml <> "" Then nWayCall = True
                                If xn.ChildNodes.Item(i).Name = "cwt" Then If xn.ChildNodes.Item(i).InnerXml <> "" Then cwt = True
                                ' The match is trimmed and case-insensitive, so " on " counts as
                                ' ON. Each recognised value raises PublishDoNotDisturb
                                ' immediately, before the profile event is raised. Any other text
                                ' leaves dnd False and raises nothing.
                                If xn.ChildNodes.Item(i).Name = "dnd" Then
                                    If xn.ChildNodes.Item(i).InnerXml.Trim.ToUpper = "OFF" Then
                                        dnd = False
                                        RaiseEvent PublishDoNotDisturb(dnd)
                                    ElseIf xn.ChildNodes.Item(i).InnerXml.Trim.ToUpper = "ON" Then
                                        dnd = True
                                        RaiseEvent PublishDoNotDisturb(dnd)
                                    End If
                                End If
                                If xn.ChildNodes.Item(i).Name = "cpe" Then CPE = xn.ChildNodes.Item(i).InnerXml
                                If xn.ChildNodes.Item(i).Name = "cfa" Then If xn.ChildNodes.Item(i).InnerXml <> "" Then CFA = True
                                If xn.ChildNodes.Item(i).Name = "lnrd" Then If xn.ChildNodes.Item(i).InnerXml <> "" Then LNRD = True
                                If xn.ChildNodes.Item(i).Name = "ro" Then If xn.ChildNodes.Item(i).InnerXml <> "" Then roaming = True
                                If xn.ChildNodes.Item(i).Name = "simring" Then If xn.ChildNodes.Item(i).InnerXml <> "" Then simring = True
                                If xn.ChildNodes.Item(i).Name = "voiceMessaging" Then If xn.ChildNodes.Item(i).InnerXml <> "" Then isVoiceMessaging = True
                                If xn.ChildNodes.Item(i).Name = "hasVMMessages" Then If xn.ChildNodes.Item(i).InnerXml <> "" Then hasVMMessages = True
                                If xn.ChildNodes.Item(i).Name = "callLogs" Then If xn.ChildNodes.Item(i).InnerXml <> "" Then hasAccessToCallLog = True
                                If xn.ChildNodes.Item(i).Name = "acdState" Then
                                    ' The comparison is case-sensitive and exact. For example,
                                    ' "available" matches no case and leaves ACDState unchanged.
                                    Select Case xn.ChildNodes.Item(i).InnerXml
                                        Case "Sign-in" : ACDState = CAP.ACDState.SignIn
                                        Case "Sign-out" : ACDState = CAP.ACDState.SignOut
                                        Case "Available" : ACDState = CAP.ACDState.Available
                                        Case "Unavailable" : ACDState = CAP.ACDState.Unavailable
                                        Case "Wrap-up" : ACDState = CAP.ACDState.WrapUp
                                    End Select
                                End If
                                If xn.ChildNodes.Item(i).Name = "acdStateTime" Then AuthToken = xn.ChildNodes.Item(i).InnerXml
                                If xn.ChildNodes.Item(i).Name = "hotelingHost" Then hotelingHost = xn.ChildNodes.Item(i).InnerXml
                                If xn.ChildNodes.Item(i).Name = "unavailabilityCode" Then UnavailabilityCode = xn.ChildNodes.Item(i).InnerXml
                                If xn.ChildNodes.Item(i).Name = "wrapUpCallCenterCallId" Then WrapUpCallCenterCallId = xn.ChildNodes.Item(i).InnerXml
                            Next
                        Next

                        ' Each callCenter element adds exactly one entry, even when parts are
                        ' missing. For example, id "cc1" with joinCallCenter "true" gives
                        ' "cc1:true", and an element with neither gives ":".
                        For Each xn As Xml.XmlNode In CallCenterUsersXmlList
                            Dim NodeId As String = ""
                            Dim NodeJoinCallCenter As String = ""
                            For i = 0 To xn.Attributes.Count - 1
                                If xn.Attributes.Item(i).Name = "id" Then
                                    NodeId = xn.Attributes.Item(i).InnerXml
                                End If
                            Next
                            For i = 0 To xn.ChildNodes.Count - 1
                                If xn.ChildNodes.Item(i).Name = "joinCallCenter" Then
                                    NodeJoinCallCenter = xn.ChildNodes.Item(i).InnerXml
                                End If
                            Next
                            callCenterUsers.Add(NodeId & ":" & NodeJoinCallCenter)
                        Next

                        'NOTE: IF YOU PUT ATTRIBUTES IN XML ADD IT TO THE EXTERNAL ARRAY FOR ACCESS IN APPLICATION
                        Raise(ProfileUpdateEvent, New Object() {Me, UserUID, userId, initialUpdate, FirstName, lastName, PhoneNumber, _
                                                  Extension, Location, CountryCode, NationalPrefix, enterprise, Email, GroupName, _
                                                  ServiceProviderName, SupportEmail, threeWayCall, nWayCall, callTransfer, CFA, _
                                                  CPE, dnd, LNRD, roaming, isVoiceMessaging, hasVMMessages, hasAccessToCallLog, _
                                                  ACDState, introduceOnly, dateTimeString, simring, AuthToken, cwt, _
                                                  hotelingHost, UnavailabilityCode, WrapUpCallCenterCallId, callCenterUsers})
                    End If
                Catch ex As Exception
                    ' ex.ToString includes the exception type, message and stack trace, not just
                    ' the message.
                    Raise(AppErrorEvent, New Object() {Me, "ProfileUpdate", ex.ToString})
                End Try
            End Sub


            ''' <summary>
            ''' Follows the same attribute and failure handling as the profile path, but then
            ''' collects hook state, call counts, conference state and call-in ids.
            ''' </summary>
            Private Sub Client_sessionUpdate(ByVal xml As System.Xml.XmlDocument)

                ' Exceptions are caught below and reported through the error event, including the
                ' cast errors that can come from the Boolean assignments.
                Try

                    Dim i As Integer = 0

                    Dim userId As String = ""
                    Dim userType As String = ""
                    Dim command As Xml.XmlNodeList = xml.SelectNodes("/BroadsoftDocument/command/commandData")
                    Dim User As Xml.XmlNodeList = xml.SelectNodes("/BroadsoftDocument/command/commandData/user")
                    ' Conference elements from every user element are read together, with nothing
                    ' tying them to the user whose attributes were kept.
                    Dim conferenceXMLList As Xml.XmlNodeList = xml.SelectNodes("/BroadsoftDocument/command/commandData/user/conference")
                    Dim callInList As Xml.XmlNodeList = xml.SelectNodes("/BroadsoftDocument/command/commandData/user/conference/callIn")
                    Dim userUid As String = ""
                    Dim offHook As Boolean = False
                    Dim maxCalls As String = ""
                    Dim epControl As Boolean = False
                    Dim scaInSync As Boolean = False
                    Dim numCalls As String = ""
                    ' Stays at the enum's default (zero) value when no conference carries a
                    ' recognised conferenceState.
                    Dim conferenceState As ConferenceState
                    Dim callInEvents As New ArrayList

                    For Each xn As Xml.XmlNode In User
                        For i = 0 To xn.Attributes.Count - 1
                            If xn.Attributes.Item(i).Name = "id" Then
                                userId = xn.Attributes.Item(i).InnerXml
                            End If
                        Next i
                        For i = 0 To xn.Attributes.Count - 1
                            If xn.Attributes.Item(i).Name = "userType" Then
                                userType = xn.Attributes.Item(i).InnerXml
                            End If
                        Next i
                        For i = 0 To xn.Attributes.Count - 1
                            If xn.Attributes.Item(i).Name = "userUid" Then
                                userUid = xn.Attributes.Item(i).InnerXml
                            End If
                        Next i
                    Next

                    ' As in the profile path, each failureCause raises its own error whatever the
                    ' userType, here tagged "SessionUpdate".
                    Dim failure As Xml.XmlNodeList = xml.SelectNodes("/BroadsoftDocument/command/commandData/user/failure")

                    For Each xn As Xml.XmlNode In failure
                        For i = 0 To xn.Attributes.Count - 1
                            If xn.Attributes.Item(i).Name = "failureCause" Then
                                Raise(AppErrorEvent, New Object() {Me, "SessionUpdate", xn.Attributes.Item(i).Value})
                            End If
                        Next i
                    Next

                    If userType = "CallClient" Then

                        For Each xn As Xml.XmlNode In User
                            For i = 0 To xn.ChildNodes.Count - 1
                                ' With Option Strict Off, the text is converted to Boolean at run
                                ' time. "true" or "false" in any case works, "0" gives False and
                                ' other numbers give True. Empty or other text throws
                                ' InvalidCastException, which the Catch turns into an error event
                                ' with no SessionUpdate.
                                If xn.ChildNodes.Item(i).Name = "offHook" Then offHook = xn.ChildNodes.Item(i).InnerXml
                                ' numCalls and maxCalls are kept as the raw text, not parsed into
                                ' numbers.
                                If xn.ChildNodes.Item(i).Name = "numCalls" Then numCalls = xn.ChildNodes.Item(i).InnerXml
                                If xn.ChildNodes.Item(i).Name = "maxCalls" Then maxCalls = xn.ChildNodes.Item(i).InnerXml
                                If xn.ChildNodes.Item(i).Name = "epControl" Then epControl = xn.ChildNodes.Item(i).InnerXml
                            Next
                        Next

                        ' Every conference element is scanned, and a later one overwrites
                        ' conferenceState from an earlier one.
                        For Each xn As Xml.XmlNode In conferenceXMLList


                            For i = 0 To xn.Attributes.Count - 1
                                If xn.Attributes.Item(i).Name = "conferenceState" Then
                                    ' scaInSync becomes True as soon as any conference has a
                                    ' conferenceState attribute, even one whose value matches none
                                    ' of the cases below.
                                    scaInSync = True

                                    ' The match is case-sensitive. An unrecognised value leaves
                                    ' the state from an earlier conference, or the default if
                                    ' there was none.
                                    Select Case xn.Attributes.Item(i).InnerXml
                                        Case "Active" : conferenceState = CAP.ConferenceState.Active
                                        Case "Released" : conferenceState = CAP.ConferenceState.Released
                                        Case "Held" : conferenceState = CAP.ConferenceState.Held
                                    End Select

                                End If
                            Next
                        Next

                        ' Call-in ids from all conferences go into one flat list in document
                        ' order, so the list does not record which conference each id came from.
                        For Each xn As Xml.XmlNode In callInList
                            For i = 0 To xn.Attributes.Count - 1
                                If xn.Attributes.Item(i).Name = "callInId" Then
                                    Dim callInId As String = xn.Attributes.Item(i).InnerXml

                                    callInEvents.Add(callInId)

                                End If
                            Next
                        Next

                        'NOTE: IF YOU PUT ATTRIBUTES IN XML ADD IT TO THE EXTERNAL ARRAY FOR ACCESS IN APPLICATION
                        Raise(SessionUpdateEvent, New Object() {Me, userUid, userId, offHook, numCalls, maxCalls, epControl, scaInSync, conferenceState, callInEvents})
                    End If
                Catch ex As Exception
                    Raise(AppErrorEvent, New Object() {Me, Username, ex.ToString})
                End Try
            End Sub


        End Class

    End Class
End Class
