' Handles a member's subscriptions, payments, registration status and biometric slots on the main
' form, plus deleting subscription plans and disciplines. Click handlers first pass a checkPwd
' gate and then open a modal dialog. On OK they set the forzaRefresh_* flags and redraw the member
' views through the popolaUser_* routines, all working on the shared SEL_Utente. Plan and
' discipline deletion opens its own connection and sets Stato = 2, the value the queries here
' filter out. It then writes a log entry and repopulates the affected list.
Imports CModule
Imports System.Data.SQLite.SQLiteConnection
Imports velriDex.mdlClass

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


#Region "Registrazione utente"

    ''' <summary>
    ''' Adds a subscription for SEL_Utente. On OK from frmUserAbb, the subscription and certificate
    ''' views are flagged for reload. The handler then may record a payment, print a receipt and
    ''' offer a missing registration. Last, it redraws the member's subscription list, which happens
    ''' whenever the dialog returned OK.
    ''' </summary>
    Private Sub UserAbbAdd_Click(sender As Object, e As EventArgs) Handles UserAbbAdd.Click

        If Not checkPwd(adm_pwd_iscr_newItems) Then Exit Sub

        Dim f1 As New frmUserAbb
        f1.user = SEL_Utente

        If f1.ShowDialog = DialogResult.OK Then

            forzaRefresh_Abb = True
            forzaRefresh_Cert = True

            ' AndAlso short-circuits, so the payment password is asked only when the new
            ' subscription has a positive amount and the pay box was ticked. The payment confirmed
            ' in frmPagAdd is attached to f1.abbo.Pag in memory.
            If f1.abbo.Importo > 0 AndAlso f1.checkPaga.Checked AndAlso checkPwd(adm_pwd_pag) Then

                Dim pf1 As New frmPagAdd
                pf1.user = SEL_Utente
                pf1.pag = New ia_pagamento(f1.abbo)

                If pf1.ShowDialog = DialogResult.OK Then

                    f1.abbo.Pag.Add(pf1.pag)

                End If

            End If

            If f1.checkRicevuta.Checked Then

                ' pdf_scheda runs on its own thread with the subscription id as argument. Join
                ' blocks this handler until the thread finishes, so the registration check below
                ' starts only after it.
                Dim oTrd As New Threading.Thread(AddressOf pdf_scheda)
                oTrd.Start(f1.abbo.id)

                oTrd.Join()

            End If

            Dim sta As String = ""
            ' statoIscrizione fills sta by reference, but only its Boolean result is used here.
            ' After the registration dialog, registrations are reloaded before the label and the
            ' pending amount are redrawn, so both read the new data.
            If Not SEL_Utente.statoIscrizione(sta) Then

                If MessageBox.Show($"Nessuna iscrizione valida per l'utente selezionato!{NL}{NL}Registrarla ora?", "Iscrizione mancante", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then

                    Dim fm1 As New frmIscrizioni
                    fm1.user = SEL_Utente

                    If fm1.ShowDialog = DialogResult.OK Then

                        SEL_Utente.Popola_Iscrizioni()
                        popolaUser_Iscrizione(SEL_Utente)
                        popolaUser_ImportoSospeso(SEL_Utente)

                    End If

                End If

            End If

            popolaUser_AbbDisc(SEL_Utente)

        End If

    End Sub

#End Region


    ''' <summary>
    ''' Both slots are reset to disabled, "not registered" and no delete button before anything
    ''' else, so a previously shown member's state never carries over. A slot is switched on only
    ''' when the bio record has id &gt; 0 and that slot's data has a non-empty string form.
    ''' </summary>
    Friend Sub popolaUser_bio(user As ia_user)

        ' The tab is added only when absent, so repeated calls never duplicate it.
        If Not tabUser_all.TabPages.Contains(tabUser_bio) Then tabUser_all.TabPages.Add(tabUser_bio)

        pa_fp1.Enabled = False
        pa_fp2.Enabled = False

        la_fp1.Text = "- non registrata -"
        la_fp2.Text = "- non registrata -"

        bu_del_fp1.Visible = False
        bu_del_fp2.Visible = False

        If user.bio.id > 0 Then

            If user.bio.sData1.ToString.Length > 0 Then
                la_fp1.Text = "Presente"
                pa_fp1.Enabled = True
                bu_del_fp1.Visible = True
            End If

            If user.bio.sData2.ToString.Length > 0 Then
                la_fp2.Text = "Presente"
                pa_fp2.Enabled = True
                bu_del_fp2.Visible = True
            End If

        End If

        tabUser_bio.Refresh()

    End Sub

    ''' <summary>
    ''' When statoIscrizione returns True, msg_stop holds the end date. When it returns False, an
    ''' empty msg_stop means no registration and any other value is the expiry date. In both date
    ''' cases msg_stop must parse with CDate.
    ''' </summary>
    Friend Sub popolaUser_Iscrizione(user As ia_user)

        Dim msg_stop As String = ""

        If user.statoIscrizione(msg_stop) Then

            labUser_Iscr.Text = "VALIDA al " & Format(CDate(msg_stop), "dd/MM/yyyy")
            labUser_Iscr.ForeColor = Color.DarkGreen

        Else

            If msg_stop = "" Then

                labUser_Iscr.Text = "ISCRIZIONE ASSENTE"
                labUser_Iscr.ForeColor = Color.DarkOrange

            Else

                labUser_Iscr.Text = "SCADUTA il " & Format(CDate(msg_stop), "dd/MM/yyyy")
                labUser_Iscr.ForeColor = Color.DarkRed

            End If

        End If

    End Sub

    Friend Sub popolaUser_AbbDisc(user As ia_user)

        ' The list, the icons and the three action buttons are reset because the selection is
        ' lost. listUser_Abb_SelectedIndexChanged enables the buttons again.
        listUser_Abb.Items.Clear()

        flp_user_disc.Controls.Clear()

        UserAbbCanc.Enabled = False
        UserAbbDettagli.Enabled = False
        UserAbbScheda.Enabled = False

        ' An entry is skipped when either the member's link state or the plan's own state is
        ' eliminato. And evaluates both sides.
        For Each abb As ia_abbonamento_utente In user.abb.Where(Function(x) (x.stato <> abb_state.eliminato) And (x.abb_stato <> abb_state.eliminato))

            Dim li As New ListViewItem
            li.UseItemStyleForSubItems = False
            li.Tag = abb
            li.ImageIndex = 1
            ' Name stores the subscription id. UserAbbCanc_Click reads it back with CInt to find
            ' the object.
            li.Name = abb.id
            Dim tmT As String = abb.abb_desc
            If abb.abb_bloccato = abb_bloccato.bloccato Then
                tmT = "[Bloccato] " & tmT
                li.ForeColor = Color.DimGray
                li.ImageIndex = 15
            End If
            li.Text = tmT

            Dim dIni = abb.DataInizio
            li.SubItems.Add(Format(dIni, "dd/MM/yyyy"))

            Dim dFin = abb.DataFine
            ' Only the date part is compared, so the end date stays green on its last day and
            ' turns red from the next day.
            If Today.Date > dFin.Date Then

                li.SubItems.Add(Format(dFin, "dd/MM/yyyy"), Color.DarkRed, listUser_Abb.BackColor, DefaultFont)

            Else

                li.SubItems.Add(Format(dFin, "dd/MM/yyyy"), Color.DarkGreen, listUser_Abb.BackColor, DefaultFont)

            End If

            Dim giod As Integer = 0
            ' valida_giorni returns validity and sets giod by reference. The column shows
            ' MaxGiorni - giod as remaining / max. Example: MaxGiorni 30 and giod 12 give "18 /
            ' 30", orange because 12 < 30. An invalid result is red, and MaxGiorni 0 shows "/".
            Dim giov As Boolean = abb.valida_giorni(giod)

            If abb.MaxGiorni = 0 Then

                li.SubItems.Add("/")

            Else

                Dim tmpC As Color
                If giov Then
                    If giod < abb.MaxGiorni Then
                        tmpC = Color.DarkOrange
                    Else
                        tmpC = Color.DarkGreen
                    End If
                Else
                    tmpC = Color.DarkRed
                End If

                Dim mgg As Integer = abb.MaxGiorni - giod

                li.SubItems.Add($"{mgg} / {abb.MaxGiorni.ToString}",
                                         tmpC,
                                         listUser_Abb.BackColor, DefaultFont)

            End If

            ' Accesses with state valido or rientro count as entries. numA counts all of them and
            ' numO only those dated today.
            Dim numA = abb.Accessi.Where(Function(x) (x.stato = access_state.valido) Or (x.stato = access_state.rientro)).Count
            li.SubItems.Add(numA.ToString)

            Dim numO = abb.Accessi.Where(Function(x) (((x.stato = access_state.valido) Or (x.stato = access_state.rientro)) And x.DataOra.Date = Today)).Count

            Dim txtA As String
            Dim colP As Color

            ' The today column shows "/" when the subscription is not valid. With MaxIngressi 0 it
            ' shows today's count, or "/" when none. Otherwise it shows "numO / MaxIngressi".
            ' Example: with MaxIngressi 2, 0 entries is green, 1 gives "1 / 2" in orange, and 2 or
            ' more is red.
            If Not giov Then

                txtA = "/"
                colP = li.ForeColor

            Else

                If abb.MaxIngressi = 0 Then

                    If numO = 0 Then
                        txtA = "/"
                        colP = li.ForeColor
                    Else
                        txtA = numO.ToString
                        colP = Color.DarkGreen
                    End If

                Else

                    txtA = $"{numO} / {abb.MaxIngressi}"

                    If numO > 0 Then
                        If numO >= abb.MaxIngressi Then
                            colP = Color.DarkRed
                        Else
                            colP = Color.DarkOrange
                        End If
                    Else
                        colP = Color.DarkGreen
                    End If

                End If
            End If

            li.SubItems.Add(txtA, colP, listUser_Abb.BackColor, DefaultFont)

            Dim imp = abb.Importo
            Dim pag = abb.Pagato
            ' The paid column is green when nothing is due (imp <= 0) or the amount is fully paid,
            ' red when nothing is paid, and brown when partly paid. Example: imp 50 and pag 20
            ' give "20 / 50" in SaddleBrown.
            Dim coP As Color = Color.DarkGreen
            If imp > 0 Then
                If pag = 0 Then
                    coP = Color.DarkRed
                ElseIf pag < imp Then
                    coP = Color.SaddleBrown
                Else
                    coP = Color.DarkGreen
                End If
            End If
            li.SubItems.Add(scriviDecimali(pag) & " / " & scriviDecimali(imp),
                            coP, li.BackColor, li.Font)

            listUser_Abb.Items.Add(li)

        Next

        ' Resizing and sorting run once, after every row has been added.
        listUser_Abb.ResizeColumns
        listUser_Abb.SortByColumn

        popolaUser_ImportoSospeso(user)

        ' qui_disc holds ids already drawn, so a discipline reached through several active
        ' subscriptions gets a single icon. Each icon's name embeds the discipline id.
        Dim qui_disc As New List(Of Integer)

        For Each disc As ia_disciplina In user.GetActiveDiscipline

            If Not qui_disc.Contains(disc.id) Then

                Dim pb As New PictureBox
                pb.Size = New Size(32, 32)
                pb.Name = $"User_DiscIco{disc.id.ToString}"
                pb.Image = listaIco.Images(disc.ico)
                tipMain.SetToolTip(pb, disc.desc.ToString)
                flp_user_disc.Controls.Add(pb)

                qui_disc.Add(disc.id)

            End If

        Next

    End Sub

    ''' <summary>
    ''' The label is shown only for a positive pending amount, rounded to two decimals and prefixed
    ''' with the selected currency, and hidden otherwise. The function returns True on every path.
    ''' </summary>
    Friend Function popolaUser_ImportoSospeso(user As ia_user) As Boolean

        Dim importo As Double = user.Calcola_ImportoSospeso

        If importo > 0 Then

            lab_UserImportoSospeso.Text = $"In sospeso: {valuta.Selected} {Math.Round(importo, 2)}"
            lab_UserImportoSospeso.Visible = True

        Else

            lab_UserImportoSospeso.Visible = False

        End If

        Return True

    End Function

    Private Sub listDiscAbb_MouseClick(sender As Object, e As MouseEventArgs) Handles listDiscAbb.MouseClick

        ' With exactly one item selected, its Name becomes SEL_Abb_ID before the subscriptions tab
        ' is shown.
        If listDiscAbb.SelectedItems.Count = 1 Then

            SEL_Abb_ID = listDiscAbb.SelectedItems(0).Name

            tabWellness.SelectedTab = tabAbbonamenti

        End If

    End Sub

    ''' <summary>
    ''' One hover handler serves several list views. sender is typed Object, so GetItemAt and Cursor
    ''' are late-bound calls. Hovering over a row selects it and shows the hand cursor.
    ''' </summary>
    Private Sub list_MouseMove(sender As Object, e As MouseEventArgs) Handles listDiscAbb.MouseMove, listDiscUtenti.MouseMove, listPagSosp.MouseMove, listAbbScadenza.MouseMove, listCertScadenza.MouseMove, listOggi.MouseMove, listUserScad.MouseMove

        If IsNothing(sender.GetItemAt(e.X, e.Y)) Then

            sender.Cursor = Cursors.Default

        Else

            sender.Cursor = Cursors.Hand
            sender.GetItemAt(e.X, e.Y).Selected = True

        End If


    End Sub

    Private Sub AbbCanc_Click(sender As Object, e As EventArgs) Handles AbbCanc.Click

        ' The Using block disposes the connection on every Exit Sub below. Checks and
        ' confirmations run before the password prompt, and the update runs only after all of them
        ' pass.
        Using cn As SQLite.SQLiteConnection = NewCN

            Dim txtU As String = ""

            'Prima di cancellare l'abbonamento selezionato, 
            'controllo che non ci sia qualche cliente attivo che lo segue

            Dim msgT As String = $"SELECT DISTINCT(Link_UserAbb.idUser), Utenti.* 
                            FROM Link_UserAbb INNER JOIN Utenti ON Link_UserAbb.idUser = Utenti.ID 
                            WHERE Link_UserAbb.idAbb = {SEL_Abb_ID.ToString} AND Link_UserAbb.Stato <> 2"

            Dim dt As DataTable = FillFromDA(msgT, cn)
            Dim numU As Integer = dt.Rows.Count

            For Each dr As DataRow In dt.Rows

                txtU &= dr.Item("Cognome").ToString & " " & dr.Item("Nome").ToString & vbCrLf

            Next

            ' The extra warning appears only when at least one linked member was found. Declining
            ' it ends the deletion.
            If txtU.Length > 0 Then
                If MessageBox.Show($"Questo abbonamento è attualmente in uso da {numU} iscritti.{NL}{NL}Eliminandolo verrà rimosso a tutti gli iscritti.{NL}L'operazione non sarà reversibile{NL}{NL}Procedere comunque?",
                                   "ATTENZIONE!", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Exit Sub

            End If

            ' The confirmation and the log text use subitem 2 of the selected plan row, so a row
            ' must be selected.
            If MessageBox.Show($"{listAbbonamenti.SelectedItems(0).SubItems(2).Text.ToUpper}{NL}{NL}L'abbonamento selezionato sta per essere eliminato.{NL}{NL}Continuare?",
                               "Conferma eliminazione", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.Cancel Then Exit Sub

            If Not checkPwd(adm_pwd_abb_del) Then Exit Sub

            msgT = $"UPDATE Abbonamenti SET Stato = 2 WHERE ID = {SEL_Abb_ID.ToString}"

            If ScriviQuery(msgT, cn) Then

                ScriviLog($"Cancellato abbonamento n.{SEL_Abb_ID}: {listAbbonamenti.SelectedItems(0).SubItems(2).Text}", cn)

                popolaAbbonamenti(cn, 0)

            End If

        End Using

    End Sub

    Private Sub discCanc_Click(sender As Object, e As EventArgs) Handles discCanc.Click

        Dim numA As Integer = 0
        Dim numT As Integer = 0

        ' Counts active plans and active readers linked to the discipline. Only non-zero counts
        ' are added to the message, followed by a blank line. Example: numA 3 and numT 0 give the
        ' plans line, a blank line, then the question.
        Using cn As SQLite.SQLiteConnection = NewCN

            'Controllo abbonamenti associati...
            Dim msg As String = "SELECT Count(Abbonamenti.id) FROM Abbonamenti INNER JOIN Link_DiscAbb ON Abbonamenti.ID = Link_DiscAbb.idAbb " &
                "WHERE Link_DiscAbb.idDisc = " & SEL_Disc_ID & " AND Abbonamenti.Stato <> 2"

            Dim val As Object = LeggiQueryScalar(msg, cn)
            ' A Nothing or non-numeric scalar leaves the count at 0.
            If Not val Is Nothing AndAlso IsNumeric(val) Then numA = val

            'POI CONTROLLO TERMINALI ASSOCIATI... 
            msg = "SELECT Count(Lettori.id) FROM Lettori INNER JOIN Link_DiscTerm ON Lettori.ID = Link_DiscTerm.idTerm " &
                "WHERE Link_DiscTerm.idDisc = " & SEL_Disc_ID & " AND Lettori.Stato <> 2"

            val = LeggiQueryScalar(msg, cn)
            If Not val Is Nothing AndAlso IsNumeric(val) Then numT = val

            Dim mst As String = ""

            If numA > 0 Then

                mst = "Piani d'abbonamento associati: " & numA.ToString & NL

            End If

            If numT > 0 Then

                mst &= "Terminali associati: " & numT.ToString & NL

            End If

            If mst.Length > 0 Then mst &= NL

            mst &= "Eliminare la disciplina selezionata?"

            If MessageBox.Show(mst, listDiscipline.SelectedItems(0).Text, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then
                Exit Sub
            End If

            ' Discipline deletion uses the same password key as plan deletion, adm_pwd_abb_del.
            If Not checkPwd(adm_pwd_abb_del) Then Exit Sub

            msg = $"UPDATE Discipline SET Stato = 2 WHERE ID = {SEL_Disc_ID}"

            If ScriviQuery(msg, cn) Then

                ScriviLog($"Eliminata disciplina n.{SEL_Disc_ID}: {listDiscipline.SelectedItems(0).Text}", cn)

                popolaDiscipline(cn, 0)

            End If

        End Using

    End Sub

    Private Sub UserAbbCanc_Click(sender As Object, e As EventArgs) Handles UserAbbCanc.Click

        Dim tempAbbId As Integer
        Dim dEliminare As ia_abbonamento_utente

        If listUser_Abb.SelectedItems.Count = 1 Then

            tempAbbId = CInt(listUser_Abb.SelectedItems(0).Name)
            ' The subscription object is found by the id stored in the row's Name.
            dEliminare = SEL_Utente.abb.FirstOrDefault(Function(x) x.id = tempAbbId)

            If MessageBox.Show("Eliminare l'abbonamento per l'utente selezionato?",
                "Conferma eliminazione..",
                MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then Exit Sub

            If Not checkPwd(adm_pwd_iscr_editItems) Then Exit Sub

            ' Three-way choice: Cancel aborts, Yes also deletes the related accesses, No keeps
            ' them. cancAcc carries this into delete and decides whether the second log entry is
            ' written.
            Dim ris As DialogResult = MessageBox.Show("Eliminare anche gli accessi relativi all'abbonamento selezionato?",
                "Pulizia accessi..",
                MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)

            If ris = DialogResult.Cancel Then Exit Sub

            Dim cancAcc As Boolean = If(ris = DialogResult.Yes, True, False)

            Using cn As SQLite.SQLiteConnection = NewCN

                If dEliminare.delete(cn, cancAcc, True) Then

                    ScriviLog($"Eliminato abbonamento {dEliminare.DescAndId} per iscritto {SEL_Utente.NameAndId}", cn)

                    If cancAcc Then

                        ScriviLog($"Pulizia accessi per abbonamento {dEliminare.DescAndId} per iscritto {SEL_Utente.NameAndId}", cn)

                    End If

                    ' After a successful delete, the subscription and member views are flagged for
                    ' reload and this member's list is redrawn.
                    forzaRefresh_Abb = True
                    forzaRefresh_Utenti = True
                    popolaUser_AbbDisc(SEL_Utente)

                End If

            End Using

        End If

    End Sub

    Private Sub listUser_Abb_SelectedIndexChanged(sender As Object, e As EventArgs) Handles listUser_Abb.SelectedIndexChanged

        ' The three actions need exactly one selected row. Zero or several rows disable them.
        If listUser_Abb.SelectedItems.Count = 1 Then

            UserAbbCanc.Enabled = True
            UserAbbDettagli.Enabled = True
            UserAbbScheda.Enabled = True

        Else

            UserAbbCanc.Enabled = False
            UserAbbDettagli.Enabled = False
            UserAbbScheda.Enabled = False

        End If

    End Sub

    ''' <summary>
    ''' Opens the access dialog without a member. UserAddRecord_Click passes SEL_Utente instead.
    ''' </summary>
    Private Sub RegAccesso_Click(sender As Object, e As EventArgs) Handles RegAccesso.Click

        If Not checkPwd(adm_pwd_iscr_editItems) Then Exit Sub

        Dim f1 As New frmNuovoAccesso()

        f1.ShowDialog()

    End Sub

    Private Sub UserAddRecord_Click(sender As Object, e As EventArgs) Handles UserAddRecord.Click

        If Not checkPwd(adm_pwd_iscr_editItems) Then Exit Sub

        Dim f2 As New frmNuovoAccesso With {
            .user = SEL_Utente
        }

        f2.ShowDialog()

    End Sub

    Private Sub UserPagAdd_Click(sender As Object, e As EventArgs) Handles UserPagAdd.Click

        If Not checkPwd(adm_pwd_pag) Then Exit Sub

        Dim f2 As New frmPagAdd With {
            .user = SEL_Utente
        }

        Dim abb As ia_abbonamento_utente = Nothing

        ' A subscription is preset as the payment object only when the panel is enabled and
        ' exactly one row is selected. Otherwise frmPagAdd gets only the member.
        If pUser_Abb.Enabled AndAlso listUser_Abb.SelectedItems.Count = 1 Then

            abb = SEL_Utente.abb.FirstOrDefault(Function(x) x.id = listUser_Abb.SelectedItems(0).Name)

            f2.pag = New ia_pagamento(abb)

        End If

        If f2.ShowDialog = DialogResult.OK Then

            ' Subscriptions are reloaded and redrawn only when the payment was for a subscription.
            ' The pending amount is refreshed after any confirmed payment.
            If f2.pag.oggetto.tipo = cosa_paga.abbonamento Then

                SEL_Utente.Popola_Abbonamenti()
                popolaUser_AbbDisc(SEL_Utente)

            End If

            popolaUser_ImportoSospeso(SEL_Utente)

        End If

    End Sub

    ''' <summary>
    ''' Opens the payment dialog with no member or subscription preset.
    ''' </summary>
    Private Sub RegPag_Click(sender As Object, e As EventArgs) Handles RegPag.Click

        If Not checkPwd(adm_pwd_pag) Then Exit Sub

        Dim f2 As New frmPagAdd


        f2.ShowDialog()

    End Sub

    Private Sub RegUser_Click(sender As Object, e As EventArgs) Handles RegUser.Click

        ' Each Reg* shortcut checks its own password, switches to the target tab, then triggers
        ' that tab's button with PerformClick.
        If Not checkPwd(adm_pwd_iscr_new) Then Exit Sub

        tabWellness.SelectedTab = tabUtenti
        NewUser.PerformClick()

    End Sub

    Private Sub RegAbb_Click(sender As Object, e As EventArgs) Handles RegAbb.Click

        If Not checkPwd(adm_pwd_abb_new) Then Exit Sub

        tabWellness.SelectedTab = tabAbbonamenti
        AbbNuovo.PerformClick()

    End Sub

    Private Sub RegDisc_Click(sender As Object, e As EventArgs) Handles RegDisc.Click

        If Not checkPwd(adm_pwd_abb_new) Then Exit Sub

        tabWellness.SelectedTab = tabDiscipline
        DiscNuovo.PerformClick()

    End Sub

    Private Sub DualScreen_Click(sender As Object, e As EventArgs) Handles DualScreen.Click

        ' Toggles the visibility of frmScreen1.
        frmScreen1.Visible = Not frmScreen1.Visible

    End Sub

    Private Sub UserPagShow_Click(sender As Object, e As EventArgs) Handles UserPagShow.Click

        Dim f2 As New frmPagList With
            {.user = SEL_Utente}

        ' The selected row's Tag, the subscription object itself, becomes the list's oggetto. On
        ' OK, subscriptions are reloaded before the amount and the list are redrawn.
        If pUser_Abb.Enabled AndAlso listUser_Abb.SelectedItems.Count = 1 Then

            f2.oggetto = listUser_Abb.SelectedItems(0).Tag

        End If

        If f2.ShowDialog = DialogResult.OK Then

            SEL_Utente.Popola_Abbonamenti()

            popolaUser_ImportoSospeso(SEL_Utente)
            popolaUser_AbbDisc(SEL_Utente)

        End If

    End Sub

    Private Sub ListPag_Click(sender As Object, e As EventArgs) Handles ListPag.Click

        ' Opens the payment list without a member or object preset.
        Dim f2 As New frmPagList()

        f2.ShowDialog()


    End Sub

End Class
