' Lists a user's certificates, colouring each expiry date red when it has passed and green
' otherwise. Selecting one item loads its description and notes from the Certificati table into a
' side panel and widens the form. Deleting and editing both need the password check. After either
' one, the list is rebuilt and the main form is told to refresh. The user field must be set before
' the form loads, since loading reads it.
Imports System.Data.SQLite

Public Class frmCert_List
    Friend user As ia_user

    Private Sub frmCert_List_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = String.Format("Utente {0} - Certificati", user.NameAndId)
        popolaListCert()
        colDesc.Width = 232
        colPres.Width = 77
        colScad.Width = 77
    End Sub
    ''' <summary>
    ''' Popola la lista dei Certificati bloccanti per l'utente iscritto.
    ''' </summary>
    Friend Sub popolaListCert(Optional riseleziona As Integer = 0)
        popolaListCert(user, riseleziona)
    End Sub
    ''' <summary>
    ''' Each rebuild narrows the form and hides the detail panel, because clearing the items drops
    ''' any selection.
    ''' </summary>
    Friend Sub popolaListCert(ByRef user As ia_user, Optional riseleziona As Integer = 0)
        Me.Width = 428
        groupCertSel.Visible = False
        listCert.Items.Clear()
        'Carica dati Certificati
        For Each cert As ia_certificato In user.cert
            Dim itm As New ListViewItem
            ' Without this, the per-subitem back colours set below would be ignored and the row
            ' style used.
            itm.UseItemStyleForSubItems = False
            ' The item Name holds the certificate id; the selection, edit and delete handlers all
            ' look records up by it.
            itm.Name = cert.id.ToString
            itm.Text = cert.Descrizione.ToString
            itm.SubItems.Add(Format(cert.DataPresentazione, "dd/MM/yyyy"))
            ' Only a date strictly before today counts as expired, so a certificate expiring today
            ' shows green.
            If cert.DataScadenza < Today.Date Then
                itm.SubItems.Add(Format(cert.DataScadenza, "dd/MM/yyyy"), DefaultForeColor, Color.Tomato, DefaultFont)
            Else
                itm.SubItems.Add(Format(cert.DataScadenza, "dd/MM/yyyy"), DefaultForeColor, Color.PaleGreen, DefaultFont)
            End If
            listCert.Items.Add(itm)
        Next
        ' Zero means no reselection. Otherwise the first item whose Name converts equal to the id
        ' is selected, which raises SelectedIndexChanged and reopens the panel.
        If riseleziona > 0 AndAlso listCert.Items.Count > 0 Then
            For x As Integer = 0 To listCert.Items.Count - 1
                If riseleziona = listCert.Items(x).Name Then
                    listCert.Items(x).Selected() = True
                    Exit For
                End If
            Next
        End If
    End Sub

    Private Sub listCert_SelectedIndexChanged(sender As Object, e As EventArgs) Handles listCert.SelectedIndexChanged
        If listCert.SelectedItems.Count = 1 Then
            Dim dt As DataTable = FillFromDA("Select * FROM Certificati WHERE ID = " & listCert.SelectedItems(0).Name)
            If dt.Rows.Count > 0 Then
                Dim row As DataRow = dt.Rows(0)
                labDesc.Text = row.Item("Descrizione").ToString
                ' Long descriptions are cut to 34 characters plus "..", so a 40-character text
                ' becomes 36 characters.
                If labDesc.Text.Length > 35 Then labDesc.Text = labDesc.Text.Substring(0, 34) & ".."
                ' Reuses the expiry cell's red or green colour from subitem index 2.
                labDesc.BackColor = listCert.SelectedItems(0).SubItems(2).BackColor
                txNote.Text = row.Item("Note").ToString
                Me.Width = 657
                groupCertSel.Visible = True
            Else
                Me.Width = 428
                groupCertSel.Visible = False
            End If
        Else
            Me.Width = 428
            groupCertSel.Visible = False
        End If
    End Sub

    Private Sub CertElimina_Click(sender As Object, e As EventArgs) Handles CertElimina.Click
        If MessageBox.Show("Eliminare le informazioni sul certificato selezionato?", "Conferma eliminazione..", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.No Then
            If APP.checkPwd(adm_pwd_iscr_editItems) Then
                Using cn = NewCN()
                    Dim aCert = user.cert.Where(Function(x) x.id = listCert.SelectedItems(0).Name).FirstOrDefault
                    If aCert.delete(cn) Then
                        user.cert.Remove(aCert)
                        ' The description is read from the selected item here, before the rebuild
                        ' on the next line clears the list.
                        ScriviLog(String.Format("Cancellato certificato n.{0} '{1}' per iscritto {2}", aCert.id, listCert.SelectedItems(0).SubItems(0).Text, user.NameAndId), cn)
                        popolaListCert(user, 0)
                        frmMain.forzaRefresh_Cert = True
                        If APP.Settings.BloccoCert Then frmMain.forzaRefresh_Utenti = True
                        ' The main form's certificate view is updated directly only when its users
                        ' tab is the one showing.
                        If frmMain.tabWellness.SelectedTab.Name = frmMain.tabUtenti.Name Then frmMain.utente_aggiornaCertificati(user)
                        frmMain.forzaRefresh_Cert = True
                    End If
                End Using
            End If
        End If
    End Sub

    Private Sub listCert_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles listCert.MouseDoubleClick
        ' The panel is visible only when exactly one item is selected and its record was found.
        If groupCertSel.Visible Then CertModifica.PerformClick()
    End Sub

    Private Sub CertModifica_Click(sender As Object, e As EventArgs) Handles CertModifica.Click
        If APP.checkPwd(adm_pwd_iscr_editItems) Then
            Dim frm As New frmCert_New With {.user = user, .cert = user.cert.Where(Function(x) x.id = listCert.SelectedItems(0).Name).FirstOrDefault}
            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' The id is read before the rebuild clears the list, then passed so the same
                ' certificate is selected again.
                popolaListCert(CInt(listCert.SelectedItems(0).Name))
                frmMain.forzaRefresh_Cert = True
            End If

        End If
    End Sub
End Class
