''' <summary>
''' The startup form: logs the administrator in to the server and opens the main window.
''' </summary>
Public Class frmLogin
    Public WithEvents broadworks As Interop.OCI.Client

    Private Sub btnLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogin.Click
        lblStatus.Text = "Logging in.."
        broadworks = New Interop.OCI.Client(My.Settings.LicenseKey)
        broadworks.Login(txtUserId.Text, txtPassword.Text, txtServer.Text, txtPort.Text)
    End Sub

    Private Sub broadworks_UserLoggedIn(ByVal sender As Object, ByVal SessionID As String, ByVal logintype As String, ByVal locale As String, ByVal encoding As String, ByVal groupID As String, ByVal serviceProviderID As String, ByVal isEnterprise As Boolean, ByVal passwordExpiryDays As String, ByVal userDomain As String) Handles broadworks.UserLoggedIn
        lblStatus.Text = ""
        Dim main As New frmMain(serviceProviderID, userDomain, groupID, isEnterprise, broadworks)
        main.Show()
        Me.Hide()
    End Sub

    Private Sub broadworks_AppError(ByVal sender As Object, ByVal strType As String, ByVal strReason As String) Handles broadworks.AppError
        lblStatus.Text = strReason
    End Sub
End Class
