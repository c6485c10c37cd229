Imports System.Data.SQLite

Public Class frmUserNote

    Friend user As ia_user

    Private Sub frmUserNote_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Needs user set before the form is shown, as both the caption and the note box read it.
        Me.Text = "Note - " & user.NameAndId
        txNote.Text = user.Note1
    End Sub

    '-- salva la nota (ia_user.save non scrive Note1)
    Private Sub Salva_Click(sender As System.Object, e As System.EventArgs) Handles Salva.Click
        Using cn As SQLiteConnection = NewCN()
            If ScriviQuery("UPDATE Utenti SET Note1 = @note WHERE ID = @id", cn, txNote.Text, user.id) Then
                ' The in-memory note changes only after the UPDATE succeeds, so a failed save
                ' leaves user as stored; setting DialogResult then closes the modal dialog with
                ' OK.
                user.Note1 = txNote.Text
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Else
                MessageBox.Show("Salvataggio fallito!", "Oops!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Using
    End Sub
End Class
