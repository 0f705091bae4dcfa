''' <summary>
''' Modal dialog that shows a message, a username and a password in labels, and reports the user's
''' choice through DialogResult, OK or Cancel, closing itself on either button.
''' </summary>
Public Class ChangeComplete

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' The labels can only be filled after InitializeComponent has created them.
    ''' </summary>
    Sub New(blurb As String, username As String, password As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.lblblurb.Text = blurb
        Me.lblusername.Text = username
        Me.lblpassword.Text = password
    End Sub
End Class
