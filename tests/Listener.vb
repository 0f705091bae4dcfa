''' <summary>
''' A listener in the server's place for one connection, for what the stand-in does not do: it
''' writes the pieces it is given, each in its own write a moment apart, and then closes the
''' connection or keeps it open.
''' </summary>
Public Module Listener

    ''' <summary>
    ''' Starts the listener; returns its port.
    ''' </summary>
    Public Function Serve(ByVal thenClose As Boolean, ByVal ParamArray pieces As Byte()()) As String
        Dim server As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        server.Start()
        Dim writer As New Threading.Thread(
            Sub()
                Using connection As Net.Sockets.TcpClient = server.AcceptTcpClient()
                    server.Stop()
                    For Each piece As Byte() In pieces
                        connection.GetStream().Write(piece, 0, piece.Length)
                        Threading.Thread.Sleep(200)
                    Next
                    If Not thenClose Then Threading.Thread.Sleep(Threading.Timeout.Infinite)
                End Using
            End Sub)
        writer.IsBackground = True
        writer.Start()
        Return CStr(CType(server.LocalEndpoint, Net.IPEndPoint).Port)
    End Function

    ''' <summary>
    ''' The document's UTF-8 bytes in pieces, cut at each byte offset given.
    ''' </summary>
    Public Function Pieces(ByVal document As String, ByVal ParamArray offsets As Integer()) As Byte()()
        Dim bytes As Byte() = System.Text.Encoding.UTF8.GetBytes(document)
        Dim bounds As Integer() = {0}.Concat(offsets).Concat({bytes.Length}).ToArray()
        Return Enumerable.Range(0, bounds.Length - 1).Select(Function(i) bytes.Skip(bounds(i)).Take(bounds(i + 1) - bounds(i)).ToArray()).ToArray()
    End Function

    ''' <summary>
    ''' Where the marker starts in the document's UTF-8 bytes.
    ''' </summary>
    Public Function ByteOffset(ByVal document As String, ByVal marker As String) As Integer
        Return System.Text.Encoding.UTF8.GetByteCount(document.Substring(0, document.IndexOf(marker)))
    End Function

End Module
