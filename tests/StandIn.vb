''' <summary>
''' The server stand-in of stubs/, started once for the test run on free ports, and clients
''' connected to it.
''' </summary>
Public Module StandIn

    Private ReadOnly started As New Lazy(Of PasscoderesetTool.ServerStandIn)(
        Function()
            Dim server As New PasscoderesetTool.ServerStandIn(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ServerData.xml"), 0, 0)
            server.Start()
            Return server
        End Function)

    Public Const ServiceProviderId As String = "Velmelix-Ent"

    Public ReadOnly Property Server As PasscoderesetTool.ServerStandIn
        Get
            Return started.Value
        End Get
    End Property

    ''' <summary>
    ''' A provisioning client connected through its public ConnectToServer, as the main window is
    ''' tried behind the licence check: the client holds no key.
    ''' </summary>
    Public Function ConnectOci() As PasscoderesetTool.Interop.OCI.Client
        Dim client As New PasscoderesetTool.Interop.OCI.Client("")
        Assert.True(client.ConnectToServer("127.0.0.1", CStr(Server.OciPort)))
        Return client
    End Function

End Module
