''' <summary>
''' Lets the user choose which columns of the user list are shown, stored as nine '1'/'0' flags in
''' the Settings row with Cod = 2. On load each flag that isn't "1" clears its checkbox, and any
''' checkbox change enables Ok. Ok then writes all nine flags back in one UPDATE and closes the
''' dialog, while Cancel closes it without saving.
''' </summary>
Public Class frmUserList_set
    Private Sub frmUserList_colonne_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Rows(0) assumes the Cod = 2 row exists; with no row it throws.
        Dim rs As DataRow = FillFromDA("SELECT * FROM Settings WHERE Cod = 2 LIMIT 1").Rows(0)
        ' Only an exact "1" keeps a box as it is, so "0", an empty string or DBNull all clear it.
        ' Boxes are only cleared here, never set.
        If rs("Val1").ToString <> "1" Then ckCard.Checked = False
        If rs("Val2").ToString <> "1" Then ckPsw.Checked = False
        If rs("Val3").ToString <> "1" Then ckMail.Checked = False
        If rs("Val4").ToString <> "1" Then ckTel1.Checked = False
        If rs("Val5").ToString <> "1" Then ckNascita.Checked = False
        If rs("Val6").ToString <> "1" Then ckStato.Checked = False
        If rs("Val7").ToString <> "1" Then ckTel2.Checked = False
        If rs("Val8").ToString <> "1" Then ckUltimaReg.Checked = False
        If rs("Val9").ToString <> "1" Then ckScadenza.Checked = False
        ' Clearing boxes above raises CheckedChanged, which enables Ok, so disabling must come
        ' last.
        Ok.Enabled = False
    End Sub

    Private Sub CheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles ckCard.CheckedChanged, ckPsw.CheckedChanged, ckMail.CheckedChanged, ckTel1.CheckedChanged, ckNascita.CheckedChanged, ckStato.CheckedChanged, ckID.CheckedChanged, ckNome.CheckedChanged, ckTel2.CheckedChanged, ckUltimaReg.CheckedChanged, ckScadenza.CheckedChanged
        Ok.Enabled = True
    End Sub

    Private Sub Ok_Click(sender As Object, e As EventArgs) Handles Ok.Click
        Dim strSavePosition As String = "UPDATE Settings SET Val1 = "
        ' Uses the same ValN-to-checkbox mapping as the load. For example, with only ckCard and
        ' ckMail ticked, Val1 and Val3 become '1' and the other seven become '0'.
        If ckCard.Checked Then strSavePosition &= "'1'" Else strSavePosition &= "'0'"
        strSavePosition &= ", Val2 = "
        If ckPsw.Checked Then strSavePosition &= "'1'" Else strSavePosition &= "'0'"
        strSavePosition &= ", Val3 = "
        If ckMail.Checked Then strSavePosition &= "'1'" Else strSavePosition &= "'0'"
        strSavePosition &= ", Val4 = "
        If ckTel1.Checked Then strSavePosition &= "'1'" Else strSavePosition &= "'0'"
        strSavePosition &= ", Val5 = "
        If ckNascita.Checked Then strSavePosition &= "'1'" Else strSavePosition &= "'0'"
        strSavePosition &= ", Val6 = "
        If ckStato.Checked Then strSavePosition &= "'1'" Else strSavePosition &= "'0'"
        strSavePosition &= ", Val7 = "
        If ckTel2.Checked Then strSavePosition &= "'1'" Else strSavePosition &= "'0'"
        strSavePosition &= ", Val8 = "
        If ckUltimaReg.Checked Then strSavePosition &= "'1'" Else strSavePosition &= "'0'"
        strSavePosition &= ", Val9 = "
        If ckScadenza.Checked Then strSavePosition &= "'1'" Else strSavePosition &= "'0'"
        strSavePosition &= " WHERE Cod = 2"
        ScriviQuery(strSavePosition)
        ' Setting DialogResult closes the modal form and reports OK to the caller.
        DialogResult = DialogResult.OK
    End Sub

    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click
        DialogResult = DialogResult.Cancel
    End Sub
End Class
