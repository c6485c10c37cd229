''' <summary>
''' Form class whose OK button Click event is wired to a handler.
''' </summary>
Public Class frmRegFP

    Private Sub Ok_Click(sender As System.Object, e As System.EventArgs) Handles Ok.Click

    End Sub

End Class
