' Form whose load event and refresh button click are bound to empty handlers.
Imports CModule
Public Class frmDebug
    Private Sub frmDebug_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub butRefresh_Click(sender As Object, e As EventArgs) Handles butRefresh.Click

    End Sub
End Class
