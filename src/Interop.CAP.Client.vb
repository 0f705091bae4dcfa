' Keeps one TCP session with a call-control server and turns what the server sends into events and
' table rows. The constructor checks a key derived from the machine and builds the session, call
' history and active call tables. Login saves the user, and ConnectToServer connects with a
' ten-second limit, sends the authentication request and starts a read loop. In that loop doRead
' decodes bytes, TCPSock_dataReceived cuts the text into whole documents, and ProcessXML
' dispatches each one by its commandType. A five-minute timer sends heartbeats, and Raise delivers
' events on each subscriber's own thread. The connected flag, read buffer, decoder and connect
' hand-off fields are Shared, so every instance uses the same ones.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Xml
Imports System.Text
Imports System.Threading
Imports System.Timers
Imports System.Data
Imports System.ComponentModel

Partial Public Class Interop
    Partial Public Class CAP
        Partial Public Class Client
            ''' <summary>
            ''' Defaults to True and goes into the authentication request built as soon as the
            ''' connection opens, so it must be set before Login to have any effect.
            ''' </summary>
            Private m_IsClientLicense3 As Boolean = True
            Public Property IsClientLicense3() As Boolean
                Get
                    Return m_IsClientLicense3
                End Get
                Set(value As Boolean)
                    m_IsClientLicense3 = value
                End Set
            End Property
            Public Event IncomingCall As IncomingCallEventHandler
            Public Event OutgoingCall As OutgoingCallEventHandler
            Public Event CallControlInfo As CallControlInfoEventHandler

            Public Event queueUpdate As queueUpdateEventHandler
            Public Event queueProfileUpdate As queueProfileUpdateEventHandler

            ''' <summary>
            ''' Set to True only after a successful connect and back to False when a heartbeat send
            ''' fails; SendData writes nothing while it is False, so Dial and heartbeats fail until
            ''' Login succeeds.
            ''' </summary>
            Public Shared isConnected As Boolean = False
            ''' <summary>
            ''' VB array bounds are upper indices, so this allocates BYTES_TO_READ + 1 = 8193 bytes,
            ''' while each read asks for at most 8192.
            ''' </summary>
            Private Shared byReadBuffer As Byte() = New Byte(BYTES_TO_READ) {}
            ''' <summary>
            ''' Decodes the reads of the connection, keeping a character split across two reads.
            ''' </summary>
            Private Shared ReadDecoder As Decoder
            Private Const BYTES_TO_READ As Integer = 8192
            Private Shared BytesRead As Integer

            ''' <summary>
            ''' These three fields pass the result from CallBackMethod to Connect: the callback
            ''' fills them and signals TimeoutObject, and Connect waits on it and then reads them.
            ''' </summary>
            Private Shared IsConnectionSuccessful As Boolean = False
            Private Shared TimeoutObject As New ManualResetEvent(False)
            Private Shared connectException As Exception
            ''' <summary>
            ''' Columns are added only when the constructor's key matches, so an unlicensed instance
            ''' keeps both tables without columns.
            ''' </summary>
            Public CallHistory As New DataTable("CallHistory")
            Public ActiveCalls As New DataTable("ActiveCalls")
            Private Licensed As Boolean = False
            Private Username As String = ""
            Private Password As String = ""
            Private UID As String = ""
            ''' <summary>
            ''' Being a System.Timers.Timer, its Elapsed handler runs on a thread-pool thread, not
            ''' on the thread that created the client.
            ''' </summary>
            Private WithEvents SessionTimer As New Timers.Timer
            ''' <summary>
            ''' Holds the text received after the last complete document; ConnectToServer clears it
            ''' so a partial document from an earlier connection is not joined to new data.
            ''' </summary>
            Private XMLBuffer As String = ""
            Private ConnectionExceptionMessage As String
            Private loginUserType As UserType

            ''' <summary>
            ''' The key must equal the encrypted form of the machine name followed by the processor
            ''' count, so a key only matches on a machine with that name and count. Only then is
            ''' Licensed set and are the tables built; otherwise Login raises "Not Licensed" and
            ''' never connects.
            ''' </summary>
            Public Sub New(ByVal key As String)
                Dim sMachineID As String
                Dim sProcessorCnt As String
                Dim CurrentKey As String
                sMachineID = Environment.MachineName
                ' ProcessorCount is an Integer turned into text here, so a machine named PC1 with
                ' 8 processors gives "PC18" before encryption.
                sProcessorCnt = Environment.ProcessorCount
                CurrentKey = LicensingEncryption.encrypt(sMachineID & sProcessorCnt)
                If key = CurrentKey Then
                    ' create session table
                    Licensed = True
                    Me.SessionDT = New DataTable("SessionDT")
                    With Me.SessionDT.Columns
                        .Add("UserName", GetType(String))
                        .Add("UserType", GetType(String))
                        .Add("Password", GetType(String))
                        .Add("UID", GetType(String))
                        .Add("EncryptPass", GetType(String))
                        .Add("SessionKey", GetType(String))
                        .Add("ClientLicense", GetType(String))
                    End With
                    ' create call history table
                    With CallHistory.Columns
                        .Add("DateTime")
                        .Add("CallID")
                        .Add("extTrackingID")
                        .Add("CallCenterUserID")
                        .Add("ReleaseCause")
                        .Add("RemoteName")
                        .Add("RemoteNumber")
                        .Add("RedirectFromName")
                        .Add("RedirectFromNumber")
                        .Add("RedirectToNumber")
                        .Add("RedirectToReason")
                        .Add("CallStartTime")
                        .Add("CallAnswerTime")
                        .Add("OriginalCalledNumber")
                        .Add("CallWaitTime")
                        .Add("LongestWaitTime")
                    End With

                    ' create active calls table
                    With ActiveCalls.Columns
                        .Add("RecordID")
                        .Add("CallID")
                        .Add("extTrackingID")
                        .Add("CallCenterUserID")
                        .Add("State")
                        .Add("Personality")
                        .Add("RemoteName")
                        .Add("RemoteNumber")
                        .Add("RedirectFromName")
                        .Add("RedirectFromNumber")
                        .Add("RedirectToNumber")
                        .Add("RedirectToReason")
                        .Add("CallStartTime")
                        .Add("CallAnswerTime")
                        .Add("OriginalCalledNumber")
                        .Add("CallWaitTime")
                        .Add("LongestWaitTime")
                    End With
                    ' RecordID numbers rows 1, 2, 3 in the order they are added. CallID is the
                    ' primary key, so adding a second row with the same CallID throws
                    ' ConstraintException, and rows can be found with Rows.Find on the call ID.
                    With ActiveCalls.Columns("RecordID")
                        .AutoIncrement = True
                        .AutoIncrementSeed = 1
                        .AutoIncrementStep = 1
                    End With
                    ActiveCalls.PrimaryKey = New DataColumn() {ActiveCalls.Columns("CallID")}
                Else
                    Licensed = False
                End If
            End Sub

            ''' <summary>
            ''' Each subscriber is called on its own. When its target is an ISynchronizeInvoke that
            ''' needs invoking, such as a form, the call is posted with BeginInvoke and not awaited.
            ''' Otherwise DynamicInvoke runs it on the current thread. An exception from such a
            ''' handler is caught here and ends the loop, so the handlers after it are not called.
            ''' data must match the handler's parameters in count and type.
            ''' </summary>
            Private Sub Raise(ByVal [event] As [Delegate], ByVal ParamArray data As Object())
                Try
                    ' A Nothing delegate means the event has no subscribers.
                    If [event] Is Nothing Then
                        Return
                    End If
                    For Each handler As [Delegate] In [event].GetInvocationList()
                        Dim synch As ISynchronizeInvoke = TryCast(handler.Target, ISynchronizeInvoke)
                        If synch IsNot Nothing AndAlso synch.InvokeRequired Then
                            synch.BeginInvoke(handler, data)
                        Else
                            handler.DynamicInvoke(data)
                        End If
                    Next
                Catch ex As Exception
                End Try
            End Sub

            ''' <summary>
            ''' This frames the text stream into whole documents: what arrives is added to XMLBuffer,
            ''' each document ended by the closing tag is processed, and the rest is kept for the next
            ''' read. For example, "A&lt;/BroadsoftDocument&gt;B" processes
            ''' "A&lt;/BroadsoftDocument&gt;" and keeps "B" in XMLBuffer until a later chunk completes
            ''' it.
            ''' </summary>
            Private Sub TCPSock_dataReceived(ByVal szData As String, ByVal dataavailable As Integer, ByVal dataread As Integer)
                Dim xmlCloseProtocol As String = "</BroadsoftDocument>"
                Dim endLoc As Integer

                Try
                    XMLBuffer = XMLBuffer & szData
                    endLoc = XMLBuffer.IndexOf(xmlCloseProtocol)
                    While endLoc >= 0
                        ' endLoc is where the closing tag starts, so adding its 20 characters
                        ' takes the tag too: for "A" followed by the tag and "B", endLoc is 1 and
                        ' the document is 21 characters long.
                        Dim document As String = XMLBuffer.Substring(0, endLoc + xmlCloseProtocol.Length)
                        XMLBuffer = XMLBuffer.Substring(document.Length)
                        ' Trim removes whitespace, such as the CRLF between documents, that would
                        ' otherwise lead the next document.
                        ProcessXML(document.Trim)
                        endLoc = XMLBuffer.IndexOf(xmlCloseProtocol)
                    End While
                Catch ex As Exception
                End Try
            End Sub

            ''' <summary>
            ''' Runs before the first read is started, using the user name and user type that Login
            ''' saved, so the authentication request is the first thing written on a new connection.
            ''' </summary>
            Private Sub TCPSock_serverConnected(ByVal tcp As TcpClient)
                SendData(XMLResp.CAP.Auth(m_IsClientLicense3, Username, CType(loginUserType, XMLResp.CAP.UserType)))
            End Sub

            ''' <summary>
            ''' Loads the document after filtering out characters XML forbids, reads the protocol
            ''' attribute of the root element and keeps the last child element named command. Only
            ''' protocol CAP is acted on. A command of type Error raises AppErrorEvent with its
            ''' summary text, or an empty string without one, and skips dispatch. Otherwise the
            ''' commandType value chooses a handler, which receives the whole XmlDocument, and
            ''' unknown types are ignored. Only XmlException is caught here; other exceptions reach
            ''' TCPSock_dataReceived.
            ''' </summary>
            Private Sub ProcessXML(ByVal xmlText As String)
                Dim ResponseType As String = ""
                Dim XMLCommand As XmlNode = Nothing
                Dim CommandType As String = ""
                Dim i As Integer = 0
                Dim k As Integer = 0
                Dim j As Integer = 0
                Dim blnErrorFound As Boolean = False

                Try
                    Dim doc As New XmlDocument()
                    Dim summary As String
                    doc.LoadXml(RemoveIllegalXMLCharacters(xmlText))
                    ' Enumerating the document visits its top-level nodes, such as an XML
                    ' declaration and the root element; only a root named BroadsoftDocument is
                    ' examined.
                    For Each node As XmlNode In doc

                        If node.Name = "BroadsoftDocument" Then
                            For j = 0 To node.Attributes.Count - 1
                                If node.Attributes.Item(j).Name = "protocol" Then
                                    ResponseType = node.Attributes.Item(j).InnerXml
                                End If
                            Next

                            For k = 0 To node.ChildNodes.Count - 1
                                Dim el As XmlElement = node.ChildNodes.Item(k)
                                If el.Name = "command" Then
                                    XMLCommand = el
                                End If
                            Next
                        End If
                    Next
                    Select Case ResponseType
                        Case "CAP"
                            For i = 0 To XMLCommand.Attributes.Count - 1
                                If XMLCommand.Attributes.Item(i).Name = "type" Then
                                    If XMLCommand.Attributes.Item(i).Value = "Error" Then
                                        summary = ""
                                        For j = 0 To XMLCommand.ChildNodes.Count - 1
                                            If XMLCommand.ChildNodes.Item(j).Name = "summary" Then
                                                summary = XMLCommand.ChildNodes.Item(j).InnerXml
                                            End If
                                        Next
                                        blnErrorFound = True
                                        'Error Summary String
                                        Raise(AppErrorEvent, New Object() {Me, "ProcessXML", summary})
                                    End If
                                End If
                            Next

                            ' The Error check has already gone through every attribute, so an
                            ' error document never reaches a handler, whatever order its
                            ' attributes are in.
                            If blnErrorFound = False Then
                                For i = 0 To XMLCommand.Attributes.Count - 1
                                    If XMLCommand.Attributes.Item(i).Name = "commandType" Then
                                        CommandType = XMLCommand.Attributes.Item(i).Value
                                        Select Case CommandType
                                            Case "responseAuthentication"
                                                Client_responseAuthentication(doc)
                                            Case "registerResponse"
                                                Client_registerResponse(doc)
                                            Case "callUpdate"
                                                Client_callUpdate(doc)
                                            Case "profileUpdate"
                                                Client_profileUpdate(doc)
                                            Case "queueUpdate"
                                                Client_queueUpdate(doc)
                                            Case "queueProfileUpdate"
                                                Client_queueProfileUpdate(doc)
                                            Case "sessionUpdate"
                                                Client_sessionUpdate(doc)
                                            Case "callActionResponse"
                                                Client_callActionResponse(doc)
                                            Case "callControlInfo"
                                                Client_CallControlInfo(doc)
                                            Case "infoResponse"
                                                Client_infoResponse(doc)
                                        End Select
                                    End If
                                Next
                            End If
                    End Select

                Catch ex As XmlException
                    Raise(AppErrorEvent, New Object() {Me, "XMLProcessing", ex.Message})
                End Try
            End Sub

            ''' <summary>
            ''' Keeps only the characters the XML 1.0 Char rule allows: tab, LF, CR, 0x20 to 0xD7FF,
            ''' 0xE000 to 0xFFFD, and both halves of a surrogate pair. For example "a" &amp; ChrW(1)
            ''' &amp; "b" becomes "ab", and a lone surrogate half or 0xFFFE is dropped. Nothing or
            ''' an empty string gives an empty string.
            ''' </summary>
            Private Function RemoveIllegalXMLCharacters(ByVal Content As String) As String
                Dim sb As New StringBuilder()
                Dim c As Char

                If Content Is Nothing OrElse Content = String.Empty Then
                    Return String.Empty
                End If

                For i As Integer = 0 To Content.Length - 1
                    c = Content(i)

                    ' A character above &HFFFF is a surrogate pair of two Chars: both halves stay.
                    If AscW(c) = &H9 OrElse AscW(c) = &HA OrElse AscW(c) = &HD OrElse (AscW(c) >= &H20 AndAlso AscW(c) <= &HD7FF) OrElse (AscW(c) >= &HE000 AndAlso AscW(c) <= &HFFFD) OrElse (AscW(c) >= &H10000 AndAlso AscW(c) <= &H10FFFF) OrElse Char.IsSurrogatePair(Content, i) OrElse (i > 0 AndAlso Char.IsSurrogatePair(Content, i - 1)) Then
                        sb.Append(c)
                    End If
                Next

                Return sb.ToString()
            End Function

            ''' <summary>
            ''' Runs on a pool thread when BeginConnect completes. EndConnect throws if the
            ''' connection failed, and the exception is kept for Connect to rethrow. The Finally
            ''' block signals in every case, so Connect's wait ends on failure as well as success.
            ''' </summary>
            Private Shared Sub CallBackMethod(ByVal asyncresult As IAsyncResult)
                Try
                    IsConnectionSuccessful = False

                    Dim tcp As TcpClient = TryCast(asyncresult.AsyncState, TcpClient)

                    ' EndConnect is called only while the TcpClient still has an underlying
                    ' socket; otherwise the result stays unsuccessful.
                    If tcp.Client IsNot Nothing Then
                        tcp.EndConnect(asyncresult)
                        IsConnectionSuccessful = True
                    End If
                Catch ex As Exception
                    IsConnectionSuccessful = False
                    connectException = ex
                Finally
                    TimeoutObject.[Set]()
                End Try
            End Sub

            ''' <summary>
            ''' Completes one read, passes the decoded text on and then starts the next read, so one
            ''' read is pending at a time and each callback chains the next. If the client is no
            ''' longer connected, or EndRead throws and leaves iRx at 0, the chain ends and no more
            ''' data is processed until ConnectToServer runs again.
            ''' </summary>
            Private Sub doRead(ByVal ar As IAsyncResult)
                Dim iRx As Integer
                Try
                    If tcpConn.Connected Then
                        iRx = tcpConn.GetStream.EndRead(ar)
                    Else
                        Exit Sub
                    End If
                Catch ex As Exception

                End Try
                ' A zero-byte read means the peer closed the stream: reading stops.
                If iRx > 0 Then
                    ' One decoder serves the connection, so a multi-byte UTF-8 character split
                    ' across two reads is kept until its last byte arrives.
                    Dim chars(ReadDecoder.GetCharCount(byReadBuffer, 0, iRx) - 1) As Char
                    ReadDecoder.GetChars(byReadBuffer, 0, iRx, chars, 0)
                    TCPSock_dataReceived(New String(chars), tcpConn.Available, iRx)
                Else
                    Exit Sub
                End If
                Try
                    tcpConn.GetStream.BeginRead(byReadBuffer, 0, BYTES_TO_READ, AddressOf doRead, Nothing)
                Catch ex As Exception
                End Try
            End Sub


            ''' <summary>
            ''' Shared, so it writes to the one connection whatever instance calls it. Each message
            ''' ends with CRLF and is written by a new StreamWriter, which uses UTF-8 without a
            ''' byte-order mark by default. The writer is flushed but not closed, because closing it
            ''' would also close the connection's stream. Returns False when not connected or when
            ''' writing throws.
            ''' </summary>
            Private Shared Function SendData(ByVal data As String) As Boolean
                Try
                    If isConnected Then
                        tcpConn.GetStream.Flush()
                        Dim sw As New StreamWriter(tcpConn.GetStream)
                        sw.Write(data & vbCrLf)
                        sw.Flush()
                        Return True
                    Else
                        Return False
                    End If
                Catch ex As Exception
                    Return False
                End Try
            End Function

            Private Sub HeartBeat()
                ' A failed send is reported once as a logout with reason ConnectionDrop: the
                ' heartbeat stops. This runs on a timer thread, so Raise marshals the event to any
                ' UI handler.
                Dim sCmd As String = XMLResp.CAP.serverStatusRequest(Me.UID)
                If SendData(sCmd) = False Then
                    SessionTimer.Stop()
                    isConnected = False
                    Raise(UserLoggedOutEvent, New Object() {Me, Me.Username, Me.UID, LogoutReason.ConnectionDrop})
                End If
            End Sub

            ''' <summary>
            ''' Makes BeginConnect blocking with a time limit: the event is reset, the connect is
            ''' started with the client as its state, and the thread waits up to timeoutMSec for
            ''' CallBackMethod. On success the connected client is returned; on failure the
            ''' exception caught in the callback is thrown here again.
            ''' </summary>
            Private Shared Function Connect(ByVal ip As String, ByVal port As String, ByVal timeoutMSec As Integer) As TcpClient
                TimeoutObject.Reset()
                connectException = Nothing

                Dim _ip As String = ip
                ' The port string is converted implicitly, so a non-numeric value throws
                ' InvalidCastException. ConnectToServer reports that through ConnectionExceptionMessage.
                Dim _port As Integer = port
                Dim _socket As New System.Net.Sockets.TcpClient()

                _socket.BeginConnect(_ip, _port, New AsyncCallback(AddressOf CallBackMethod), _socket)

                If TimeoutObject.WaitOne(timeoutMSec, False) Then
                    If IsConnectionSuccessful Then
                        Return _socket
                    Else
                        Throw connectException
                    End If
                Else
                    ' On timeout the pending socket is closed. The caller receives
                    ' TimeoutException; ConnectToServer passes a timeout of 10000 ms, which is 10 seconds.
                    _socket.Close()
                    Throw New TimeoutException("TimeOut Exception")
                End If
            End Function

            Private Sub SessionTimer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles SessionTimer.Elapsed
                '   Call a routine to do the heartbeat check
                HeartBeat()
            End Sub

            ''' <summary>
            ''' Saves the credentials and user type before connecting, because
            ''' TCPSock_serverConnected builds the authentication request from them. Returns True
            ''' only when licensed and the connection opened. A failure raises AppErrorEvent with
            ''' the user name and the text ConnectToServer saved in ConnectionExceptionMessage.
            ''' </summary>
            Public Function Login(ByVal sUsername As String, ByVal sPassword As String, ByVal Server As String, ByVal Port As String, ByVal _userType As UserType) As Boolean
                If Licensed = True Then
                    loginUserType = _userType
                    Username = sUsername
                    Password = sPassword

                    ' set a row in the session table and connect to server
                    Dim keys(0) As DataColumn
                    Dim sessionRow As DataRow
                    Dim dInterval As Double

                    keys(0) = SessionDT.Columns("UserName")
                    ' UserName is the key: a user who logged in before on this instance gets a
                    ' new row in place of the earlier one.
                    SessionDT.PrimaryKey = keys
                    sessionRow = SessionDT.Rows.Find(sUsername)
                    If sessionRow IsNot Nothing Then SessionDT.Rows.Remove(sessionRow)
                    sessionRow = SessionDT.NewRow

                    sessionRow("UserName") = sUsername
                    sessionRow("Password") = sPassword
                    SessionDT.Rows.Add(sessionRow)
                    ' True here means the socket is open and the authentication request was sent,
                    ' not that the server accepted it; that reply arrives later through
                    ' ProcessXML.
                    If ConnectToServer(Server, Port) = True Then
                        dInterval = 300000 '5 minutes
                        SessionTimer.Interval = dInterval
                        ' Starts the timer: the first heartbeat goes out five minutes after Login
                        ' and repeats every five minutes until a send fails.
                        SessionTimer.Enabled = True
                        Return True
                    Else
                        'Error with connection
                        Raise(AppErrorEvent, New Object() {Me, sUsername, "Could not connect to EWS server." & ConnectionExceptionMessage & "."})
                        Return False
                    End If
                Else
                    'Not Licensed
                    Raise(AppErrorEvent, New Object() {Me, sUsername, "Not Licensed"})
                    Return False
                End If
            End Function

            ''' <summary>
            ''' A literal IP address is used as given; any other name goes through DNS and only the
            ''' first address returned is tried. A failure from DNS or Connect, including the
            ''' TimeoutException, is caught, its message saved in ConnectionExceptionMessage, and
            ''' False returned. Each successful connect gets a fresh UTF-8 decoder and an empty
            ''' buffer before the authentication request is sent and the read loop starts.
            ''' </summary>
            Public Function ConnectToServer(ByVal hostname As String, ByVal port As String) As Boolean
                Try
                    ConnectionExceptionMessage = ""
                    Dim ip As IPAddress = Nothing
                    ' TryParse leaves ip as Nothing when hostname is not an address, which sends
                    ' it to the DNS lookup.
                    IPAddress.TryParse(hostname, ip)
                    If ip Is Nothing Then
                        Dim he As IPHostEntry = Dns.GetHostEntry(hostname)
                        ip = he.AddressList(0)
                    End If

                    ' An empty port returns False without setting ConnectionExceptionMessage, so
                    ' Login's error text then has nothing after its first sentence.
                    If ip.ToString() <> "" And port <> "" Then
                        tcpConn = Connect(ip.ToString(), port, 10000)
                        If tcpConn.Connected = True Then
                            isConnected = True
                            ReadDecoder = System.Text.Encoding.UTF8.GetDecoder()
                            XMLBuffer = ""
                            TCPSock_serverConnected(tcpConn)
                            ' This wait blocks Login until the server sends its first data or the
                            ' read fails, for at most 10 seconds. The callback in doRead may still
                            ' be running when Login returns.
                            Dim asyncResult As IAsyncResult = tcpConn.GetStream.BeginRead(byReadBuffer, 0, BYTES_TO_READ, AddressOf doRead, tcpConn)
                            ' Using the AsyncWaitHandle property, WaitHandle.WaitOne can be called to suspend 
                            ' processing explicitly until the operation has completed. Just remember to call 
                            ' EndRead after the handle is signaled.
                            asyncResult.AsyncWaitHandle.WaitOne(10000)
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        Return False
                    End If

                Catch socketEx As SocketException
                    ConnectionExceptionMessage = socketEx.Message
                    Return False
                Catch ex As Exception
                    ConnectionExceptionMessage = ex.Message
                    Return False
                End Try
            End Function

            ''' <summary>
            ''' Removes spaces, parentheses and hyphens, so "(555) 123-4567" is sent as
            ''' "5551234567"; other characters such as "+" or "." stay. The dial request is sent for
            ''' the logged-in user name. The result is True when the request was written, not when
            ''' the call connects, and it is returned as an Object because the function declares no
            ''' return type.
            ''' </summary>
            Public Function Dial(ByVal PhoneNumber As String)
                PhoneNumber = PhoneNumber.Replace(" ", "")
                PhoneNumber = PhoneNumber.Replace("(", "")
                PhoneNumber = PhoneNumber.Replace(")", "")
                PhoneNumber = PhoneNumber.Replace("-", "")

                Dim params As New ArrayList
                ' params is an empty list, so the request carries only the number parameter.
                Dim sCmd As String = XMLResp.CAP.CallAction(Username, ActionType.Dial, ActionParamName.Number, PhoneNumber, False, params)

                If SendData(sCmd) = True Then
                    Return True
                Else
                    Return False
                End If
            End Function
        End Class

    End Class

End Class
