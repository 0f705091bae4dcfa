<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class LoginTests

    <Fact>
    Public Sub LoginWithAnInvalidKeyIsRefusedAndOpensNoConnection()
        ' No code ever accepts on this listener, so any connection attempt from the form stays
        ' queued and shows up in Pending().
        Dim listener As New System.Net.Sockets.TcpListener(System.Net.IPAddress.Loopback, 0)
        listener.Start()
        Try
            Using login As New PasscoderesetTool.frmLogin()
                login.Show()
                UI.Field(Of TextBox)(login, "txtServer").Text = "127.0.0.1"
                UI.Field(Of TextBox)(login, "txtPort").Text = CStr(CType(listener.LocalEndpoint, System.Net.IPEndPoint).Port)
                UI.Field(Of TextBox)(login, "txtUserId").Text = "admin"
                UI.Field(Of TextBox)(login, "txtPassword").Text = "secret"
                UI.Field(Of Button)(login, "btnLogin").PerformClick()

                Dim status As Label = UI.Field(Of Label)(login, "lblStatus")
                Assert.True(UI.WaitFor(Function() status.Text = "Not Licensed"), status.Text)
                ' Pending() is False, so the refused login made no connection attempt to the port
                ' it was given.
                Assert.False(listener.Pending())
            End Using
        Finally
            ' The port is released here even when an assertion above has failed.
            listener.Stop()
        End Try
    End Sub

End Class
