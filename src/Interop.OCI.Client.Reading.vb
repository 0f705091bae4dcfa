Imports System.Net.Sockets
Imports System.Threading
Imports System.IO
Imports System.Text
Imports System.Xml
Imports System.Security.Cryptography

Partial Public Class Interop
    Partial Public Class OCI
        Partial Public Class Client

            ''' <summary>
            ''' Starts False. Only the constructor sets Licensed, and only to True when the key
            ''' matches.
            ''' </summary>
            Dim m_r17 As Boolean = False
            ''' <summary>
            ''' Username and UID are what the logout event reports when the connection drops.
            ''' Username is also what the authentication request is built from once connected.
            ''' </summary>
            Dim Licensed As Boolean = False, Username As String = "", Password As String = "", UID As String = "", Server As String = "", Port As String = ""
            Dim RandomClass As New Random
            ''' <summary>
            ''' Random.Next excludes the upper bound, so the key is a value from 7000 to 7999, drawn
            ''' once per instance.
            ''' </summary>
            Dim SessionKey As Integer = RandomClass.Next(7000, 8000)
            ''' <summary>
            ''' Each event is raised through Raise with its values passed by position, so a
            ''' handler's parameter list must match the order of the array given at the raise site.
            ''' </summary>
            Public Event GroupCallCenterGetSupervisorListResponse16 As GroupCallCenterGetSupervisorListResponse16EventHandler
            Public Event GroupCallCenterGetAnnouncementResponse17 As GroupCallCenterGetAnnouncementResponse17EventHandler
            Public Event UserGetResponseR17 As UserGetResponseR17EventHandler
            Public Event UserAddRequest14sp9Response As UserAddRequest14sp9ResponseEventHandler
            Public Event GroupGetRequest14sp7Response As GroupGetRequest14sp7ResponseEventHandler
            Public Event UserSharedCallAppearanceDeleteEndpointListResponse As UserSharedCallAppearanceDeleteEndpointListResponseEventHandler
            Public Event GroupAccessDeviceAddResponse As GroupAccessDeviceAddResponseEventHandler
            Public Event UserSharedCallAppearanceAddEndpointResponse As UserSharedCallAppearanceAddEndpointResponseEventHandler
            Public Event UserSharedCallAppearanceModifyResponse As UserSharedCallAppearanceModifyResponseEventHandler
            Public Event GroupAccessDeviceDeleteResponse As GroupAccessDeviceDeleteResponseEventHandler
            Public Event GroupAccessDeviceCustomTagDeleteListResponse As GroupAccessDeviceCustomTagDeleteListResponseEventHandler
            Public Event GroupMusicOnHoldGetInstanceResponse16 As GroupMusicOnHoldGetInstanceResponse16EventHandler


            'Private to hold non processed Buffer 
            Dim XMLBuffer As String = ""
            ''' <summary>
            ''' Delivers an event to each subscriber in turn. Event delegates are Nothing when no
            ''' one subscribed, so this check avoids a null call.
            ''' </summary>
            Private Sub Raise(ByVal [event] As [Delegate], ByVal ParamArray data As Object())
                If [event] IsNot Nothing Then
                    For Each handler As [Delegate] In [event].GetInvocationList()
                        Dim synch As ComponentModel.ISynchronizeInvoke = _
                            TryCast(handler.Target, ComponentModel.ISynchronizeInvoke)

                        ' A handler whose target is a control on another thread is queued there
                        ' with BeginInvoke and may run after Raise returns. Every other handler
                        ' runs now, on the reading thread, with DynamicInvoke.
                        If (Not synch Is Nothing) AndAlso synch.InvokeRequired Then
                            synch.BeginInvoke(handler, data)
                        Else
                            handler.DynamicInvoke(data)
                        End If
                    Next
                End If
            End Sub

            Sub New(ByVal key As String)
                Dim MachineName As String = Environment.MachineName
                Dim keycheck As String
                ' The processor count is turned into text implicitly. For example, a machine named
                ' PC1 with 4 processors yields the string PC14 before encryption.
                Dim proc As String = Environment.ProcessorCount
                keycheck = LicensingEncryption.encrypt(MachineName & proc)
                ' The key must equal the encrypted machine string exactly. Any other key leaves
                ' the client unlicensed and builds no session table here.
                If key = keycheck Then
                    Licensed = True
                    SessionDT = New DataTable("SessionDT")
                    With SessionDT.Columns
                        .Add("UserName", GetType(String))
                        .Add("UserType", GetType(String))
                        .Add("Password", GetType(String))
                        .Add("UID", GetType(String))
                        .Add("EncryptPass", GetType(String))
                        .Add("SessionKey", GetType(String))
                        .Add("ClientLicense", GetType(String))
                    End With
                Else
                    Licensed = False
                End If
            End Sub

            ''' <summary>
            ''' Joins incoming chunks into XMLBuffer and hands each complete BroadsoftDocument to
            ''' ProcessXML. Text after the last end tag waits for the next chunk.
            ''' </summary>
            Private Sub TCPSock_DataReceived(ByVal szData As String, ByVal dataavailable As Integer, ByVal dataread As Integer)
                ' Exceptions end this call silently, so doRead still goes on to post the next
                ' read.
                Try
                    'This event upon receiving a data calls the process XML funtion to determine what to do with it 
                    Dim XMLBroadsoftDocumentEnd As String = "</BroadsoftDocument>"

                    'Clean string to be able to process using broadsoft format
                    If szData.Contains("<?xml version=""1.0"" encoding=""UTF-8""?>") Then
                        szData = szData.Replace("<?xml version=""1.0"" encoding=""UTF-8""?>", "")
                    End If
                    ' Line breaks are stripped before buffering, so an end tag split across two
                    ' reads matches once the chunks are joined.
                    szData = szData.Replace(vbCr, "").Replace(vbLf, "")
                    XMLBuffer = XMLBuffer & szData
                    ' For example, with a buffer of <a/></BroadsoftDocument>tail, InStr gives 5
                    ' and the substring length is 5 + 20 - 1 = 24. That covers the whole document,
                    ' and "tail" stays buffered.
                    While XMLBuffer.Length > 0
                        'Determine first line in buffer containing end of broadsoft document
                        Dim XMLBroadsoftDocumentEndLoc As Integer = InStr(XMLBuffer, XMLBroadsoftDocumentEnd)
                        'If end of broadsoft document in the stream, process the data
                        If XMLBroadsoftDocumentEndLoc > 0 Then
                            'Create variable to store the sub string
                            Dim NewDataSubString As String = XMLBuffer.Substring(0, InStr(XMLBuffer, XMLBroadsoftDocumentEnd) + XMLBroadsoftDocumentEnd.Length - 1)
                            'Remove this sub string from the buffer first, so a response whose processing
                            'fails is not read again
                            XMLBuffer = XMLBuffer.Substring(NewDataSubString.Length)

                            'Send to Process the XML if large buffer contains only 1 response
                            ProcessXML(NewDataSubString)
                        Else
                            ' No complete document is buffered yet, so the loop stops and the
                            ' partial text is kept.
                            Exit While
                        End If
                    End While
                Catch ex As Exception

                End Try

            End Sub

            ''' <summary>
            ''' Reads the connection the read was posted on, which it carries as its state. A
            ''' zero-byte read ends the reading; on the current connection it is a dropped one.
            ''' </summary>
            Private Sub doRead(ByVal ar As IAsyncResult)
                ' rc stays 0 if EndRead throws, so a failed read is handled below exactly like a
                ' closed connection.
                Dim rc As Integer
                Dim conn As TcpClient = ar.AsyncState
                Try
                    rc = conn.GetStream().EndRead(ar)
                Catch ex As Exception
                End Try

                If rc > 0 Then
                    Dim szReadData As String
                    ' The array is sized by GetCharCount, so GetChars fills it exactly for the rc
                    ' bytes read.
                    Dim chars(ReadDecoder.GetCharCount(byReadBuffer, 0, rc) - 1) As Char

                    ReadDecoder.GetChars(byReadBuffer, 0, rc, chars, 0)
                    szReadData = New String(chars)
                    TCPSock_DataReceived(szReadData, conn.Available, rc)
                Else
                    ' Only the current connection, while marked connected, reports a drop. A read
                    ' ending on any other TcpClient returns without an event.
                    If conn Is tcpConn AndAlso isConnected Then
                        isConnected = False
                        Raise(UserLoggedOutEvent, Me, Username, UID, LogoutReason.ConnectionDrop)
                    End If
                    ' No new read is posted, so reading on this connection stops here.
                    Exit Sub
                End If

                Try
                    ' The next read is posted only after this chunk is processed, so chunks are
                    ' handled in arrival order. Passing conn as state keeps each callback on the
                    ' same connection.
                    conn.GetStream().BeginRead(byReadBuffer, 0, BYTES_TO_READ, AddressOf doRead, conn)

                Catch ex As Exception
                End Try


            End Sub

            ''' <summary>
            ''' Shared, so it works on the shared tcpConn and isConnected. It returns False when not
            ''' connected or when any write step throws.
            ''' </summary>
            Private Shared Function SendData(ByVal data As String) As Boolean
                Try
                    If isConnected Then 'when connected we can send data to socket   
                        tcpConn.GetStream().Flush()
                        ' A StreamWriter made on the stream writes UTF-8 without a byte-order
                        ' mark. It is not disposed, so the network stream stays open.
                        Dim MyWriter As StreamWriter = New StreamWriter(tcpConn.GetStream())
                        MyWriter.Write(data & vbCrLf)
                        MyWriter.Flush()
                        Return True
                    Else
                        Return False
                    End If
                Catch ex As Exception
                    Return False
                End Try
            End Function

            Private Sub TCPSock_ServerConnectedEvent(ByVal tcpclient As System.Net.Sockets.TcpClient)
                ' Every request builder in the class passes xmlns, so it is set here, from the
                ' current thread's name, before the first request.
                xmlns = Thread.CurrentThread.Name()
                ' The result of SendData is not checked. A failed send of the authentication
                ' request goes unreported here.
                SendData(XMLResp.OCI.AuthenticationRequest(Username, xmlns))
            End Sub
        End Class
    End Class
End Class
