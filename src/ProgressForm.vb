''' <summary>
''' A modal dialog that runs its DoWork event on a background worker once it is shown, and closes
''' when the work ends: OK when it finished, Cancel when the Cancel button was clicked, Abort when
''' the work threw. Result keeps the worker's completion arguments.
''' </summary>
Public Class ProgressForm

    Public Event DoWork(ByVal sender As ProgressForm, ByVal e As System.ComponentModel.DoWorkEventArgs)

    Public Property Result As System.ComponentModel.RunWorkerCompletedEventArgs

    Private Sub ProgressForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        worker.RunWorkerAsync()
    End Sub

    Private Sub worker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles worker.DoWork
        RaiseEvent DoWork(Me, e)
    End Sub

    Private Sub worker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles worker.RunWorkerCompleted
        Result = e
        If e.Error IsNot Nothing Then
            Me.DialogResult = System.Windows.Forms.DialogResult.Abort
        ElseIf e.Cancelled OrElse worker.CancellationPending Then
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        worker.CancelAsync()
    End Sub

End Class
