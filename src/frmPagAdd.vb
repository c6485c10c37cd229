' Records a payment against one enrolment or subscription of a user, using a SQLite connection,
' and can print a receipt for it. On load the user combo is filled. Choosing a user rebuilds the
' object combo from that user's enrolments and subscriptions, and choosing an object enables the
' payment fields. listOgg is kept index-aligned with cOgg's items, so a combo index picks the
' matching object. Saving either updates the supplied pag or creates a new one, then logs the
' payment, flags the main form to refresh and optionally prints the receipt.
Imports System.Data.SQLite

Public Class frmPagAdd
    Friend user As ia_user = Nothing
    Friend pag As ia_pagamento = Nothing
    Friend listOgg As New List(Of Iogg_pagabile)

    Private Sub frmPagAdd_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The label's Tag holds the fixed prefix, and the selected currency is appended to it.
        labPagValuta.Text = String.Format("{0}{1}", labPagValuta.Tag.ToString, valuta.Selected)
        dPag.Value = Now
        cMetodo.SelectedIndex = 0
        If pag IsNot Nothing Then
            ' Only a positive amount is preloaded, and selecting an object later overwrites it
            ' with that object's outstanding amount.
            If pag.Importo > 0 Then nImporto.Value = pag.Importo
        End If
        ' When a user is passed in, selecting it fires cUser_SelectedIndexChanged, which rebuilds
        ' the object list using pag.
        popolaUtenti(user)
        If pag Is Nothing Then
            popolaOggetti(user, pag)
        End If
        ' A user passed in by the caller is locked and cannot be changed.
        If user IsNot Nothing Then cUser.Enabled = False
    End Sub

    Public Sub popolaUtenti(Optional utente As ia_user = Nothing)
        Using cn As SQLiteConnection = NewCN()
            popolaUtenti(cn, utente)
        End Using
    End Sub
    Public Sub popolaUtenti(ByRef cn As SQLiteConnection, utente As ia_user)
        cUser.Items.Clear()
        cUser.Items.Add("Selezionare utente..")
        Dim scelto As String = ""
        ' Users with Stato 2 are excluded, and each entry is shown as "ID: Cognome Nome".
        Dim dt As DataTable = FillFromDA("SELECT ID,Cognome || ' ' || Nome AS NomeUtente FROM Utenti WHERE Stato <> 2 ORDER BY Cognome,Nome,ID", cn)
        For Each row As DataRow In dt.Rows
            Dim toAdd As String = row.Item("ID").ToString & ": " & row.Item("NomeUtente")
            ' The preselected user is found by ID, and the text is kept so the combo can be set by
            ' text afterwards.
            If utente IsNot Nothing AndAlso row.Item("ID") = utente.id Then scelto = toAdd
            AddComboItem(cUser, toAdd, row.Item("ID"))
        Next
        dt.Dispose()

        If scelto <> "" Then
            ' Setting Text selects the matching item, which raises SelectedIndexChanged.
            cUser.Text = scelto
        Else
            cUser.SelectedIndex = 0
        End If
    End Sub
    Public Sub popolaOggetti(utente As ia_user, pagamento As ia_pagamento)
        listOgg.Clear()
        ' The Nothing at index 0 matches the placeholder item, so listOgg(i) corresponds to cOgg
        ' item i.
        listOgg.Add(Nothing)
        cOgg.Items.Clear()
        cOgg.Items.Add("Selezionare oggetto..")
        Dim scelto As String = ""
        If utente IsNot Nothing Then
            ' Deleted enrolments are skipped. Unless checkPagati is ticked, only items with an
            ' outstanding amount are listed, so an item with 0 left to pay is hidden.
            For Each iscr As ia_iscrizione In utente.iscr.Where(Function(x) x.Stato <> iscr_state.eliminata)
                Dim add As Boolean = True
                If Not checkPagati.Checked Then add = iscr.Calcola_ImportoSospeso > 0
                If add Then
                    Dim toAdd As String = String.Format("Iscrizione n.{0}: dal {1} al {2}",
                                                            iscr.id, Format(iscr.DataInizio, "dd/MM/yyyy"),
                                                            Format(iscr.Datafine, "dd/MM/yyyy"))
                    ' If the payment being edited belongs to this enrolment, it becomes the
                    ' preselected item.
                    If pagamento IsNot Nothing AndAlso pagamento.oggetto.tipo = cosa_paga.iscrizione AndAlso pagamento.oggetto.id = iscr.id Then
                        scelto = toAdd
                    End If
                    listOgg.Add(iscr)
                    cOgg.Items.Add(toAdd)
                End If
            Next

            ' Subscriptions follow the enrolments and use the same filtering and preselection,
            ' matched by type and id.
            For Each abb As ia_abbonamento_utente In utente.abb.Where(Function(x) x.stato <> abb_state.eliminato)
                Dim add As Boolean = True
                If Not checkPagati.Checked Then add = abb.Calcola_ImportoSospeso > 0
                If add Then
                    Dim toAdd As String = String.Format("Abbonamento {0} del {1}", abb.DescAndId, Format(abb.DataInizio, "dd/MM/yyyy"))
                    If pagamento IsNot Nothing AndAlso pagamento.oggetto.tipo = cosa_paga.abbonamento AndAlso pagamento.oggetto.id = abb.id Then scelto = toAdd
                    listOgg.Add(abb)
                    cOgg.Items.Add(toAdd)
                End If
            Next
        End If

        If scelto <> "" Then
            cOgg.Text = scelto
        Else
            cOgg.SelectedIndex = 0
        End If
    End Sub

    Private Sub cUser_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cUser.SelectedIndexChanged
        Try
            ' Index 0 is the placeholder, so the object list is built only for a real user.
            If cUser.SelectedIndex > 0 Then
                cOgg.Enabled = True
                checkPagati.Visible = True

                ' The user is rebuilt from the ID stored with the combo item, replacing any user
                ' the caller passed in.
                user = New ia_user(CInt(cUser.SelectedItem.value))
                popolaOggetti(user, pag)
            Else
                user = Nothing
                ' Clearing pag means a later save cannot reuse a payment from the previous user.
                pag = Nothing
                cOgg.Enabled = False
                checkPagati.Visible = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Si è verificato il seguente errore:", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub cOgg_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cOgg.SelectedIndexChanged
        Try
            If cOgg.SelectedIndex > 0 Then
                ' Works because listOgg is index-aligned with cOgg.
                Dim ogg As Iogg_pagabile = listOgg.Item(cOgg.SelectedIndex)
                ' The amount defaults to what is still outstanding on the chosen object.
                nImporto.Value = ogg.Calcola_ImportoSospeso
                gPagamento.Enabled = True
                Salva.Enabled = True
            Else
                Salva.Enabled = False
                gPagamento.Enabled = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Si è verificato il seguente errore:", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub checkAbbScad_CheckedChanged(sender As Object, e As EventArgs) Handles checkPagati.CheckedChanged
        If cOgg.Enabled AndAlso cUser.SelectedIndex > 0 Then
            ' Rebuilding drops the current object choice unless it matches pag.
            popolaOggetti(user, pag)
        End If
    End Sub
    Private Sub Salva_Click(sender As Object, e As EventArgs) Handles Salva.Click
        cMetodo.Text = Trim(cMetodo.Text)
        txNote.Text = Trim(txNote.Text)
        txNumRic.Text = Trim(txNumRic.Text)
        ' Save does nothing, with no message, while either combo is on its placeholder.
        If cUser.SelectedIndex = 0 Or cOgg.SelectedIndex = 0 Then Return

        Dim metodo As String = cMetodo.Text
        Dim note As String = txNote.Text
        Dim numRic As String = txNumRic.Text

        Dim importo As Double = nImporto.Value

        If metodo.Length = 0 Then
            MessageBox.Show("Selezionare o digitare il metodo di pagamento!", "Attenzione!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            cMetodo.Focus()
            Return
        End If
        ' Only an amount of exactly zero is rejected here.
        If importo = 0 Then
            MessageBox.Show("Digitare un importo per il pagamento!", "Attenzione!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            nImporto.Focus()
            Return
        End If
        ' A manual receipt number is needed only when a receipt is requested and manual numbering
        ' is chosen.
        If checkRicevuta.Checked And rRicNumMan.Checked And numRic.Length = 0 Then
            MessageBox.Show("Digitare un numero per la ricevuta o selezionare la numerazione automatica!", "Attenzione!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txNumRic.Focus()
            Return
        End If

        Dim ogg As Iogg_pagabile = listOgg.Item(cOgg.SelectedIndex)
        ' An existing pag is updated in place if it belongs to the chosen object. Otherwise a new
        ' payment is created for the chosen object.
        If pag Is Nothing OrElse pag.oggetto.tipo <> ogg.tipo OrElse pag.oggetto.id <> ogg.id Then
            pag = New ia_pagamento(ogg)
        End If
        pag.Importo = importo
        ' The time part is dropped, so only the calendar date is stored.
        pag.DataPag = dPag.Value.Date

        pag.Metodo = metodo
        pag.Extra = note
        ' With automatic numbering the number is left as Nothing.
        pag.num = If(rRicNumMan.Checked, numRic, Nothing)

        Using cn As SQLiteConnection = NewCN()
            ' Logging, the refresh flag and printing happen only when save returns True. Otherwise
            ' the form stays open with no message.
            If pag.save(cn) Then
                ScriviLog(String.Format("Registrato pagamento: iscritto '{0}', importo {1} {2} per {3}", user.NameAndId, valuta.Selected, pag.Importo, cOgg.Text), cn)
                ' Tells the main form that its payment view needs reloading.
                My.Forms.frmMain.forzaRefresh_Pag = True

                If checkRicevuta.Checked Then
                    pag.stampa_ricevuta()
                End If

                MessageBox.Show("Registrazione pagamento avvenuta con successo!", "Fatto!", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Setting DialogResult closes the form when it is shown modally.
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        End Using
    End Sub

    Private Sub checks_CheckedChanged(sender As Object, e As EventArgs) Handles rRicNumAuto.CheckedChanged, rRicNumMan.CheckedChanged
        ' The number box is usable only with manual numbering.
        txNumRic.Enabled = rRicNumMan.Checked
        If rRicNumMan.Checked Then txNumRic.Focus()
    End Sub

    Private Sub Bu_Ricevuta_Config_Click(sender As Object, e As EventArgs) Handles Bu_Ricevuta_Config.Click
        ' The form is disabled during the password check and the settings dialog, then re-enabled
        ' whatever the outcome.
        Me.Enabled = False
        If APP.checkPwd(adm_pwd_settings) Then
            Dim formSet As New frmSettings()
            ' The settings dialog opens directly on the receipt tab.
            formSet.tSettings.SelectedTab = formSet.tRicevuta
            formSet.ShowDialog()
        End If
        Me.Enabled = True
    End Sub
End Class
