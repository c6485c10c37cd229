Public Class dlgWait

    Friend IsOpen As Boolean = False
    Friend description As String = ""

    Private Sub DlgWait_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Close() from code also reports UserClosing and is refused; a DialogResult set by the worker
        ' closes it (Mono reports that close as UserClosing too).
        If e.CloseReason = CloseReason.UserClosing AndAlso DialogResult = DialogResult.None Then
            e.Cancel = True
        End If
    End Sub

    Private Sub DlgWait_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Me.Icon = APP.Icon
        ' Read only once, at load.
        labOperation.Text = description
    End Sub
End Class
