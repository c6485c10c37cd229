' A Windows Forms window lists payments stored in SQLite and lets the operator add, cancel,
' restore, delete, export or print them, filtered by person and by one of that person's enrolments
' or subscriptions. Loading fills the person combo. Its SelectedIndexChanged rebuilds the item
' combo, and that combo's SelectedIndexChanged reloads the list, so the filters cascade from
' person to item to payments. The fields user and oggetto hold the current filters, and listOgg
' runs parallel to cOgg's entries. Any successful change sets dResult, which becomes the form's
' DialogResult on closing, so the caller can tell that data changed.
Imports System.Windows.Forms
Imports System.Data.SQLite
Imports System.Threading

Public Class frmPagList

    ''' <summary>
    ''' Optional starting filters that the caller may set before showing the form; they only choose
    ''' which combo entries are preselected.
    ''' </summary>
    Friend user As ia_user = Nothing
    Friend oggetto As Iogg_pagabile = Nothing

    Private Sub frmPagList_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The header text is the column's Tag followed by the selected currency.
        colImporto.Text = $"{colImporto.Tag.ToString}{valuta.Selected}"

        ' Column 5 is the payment date filled in popolaPag, so the list starts sorted by date,
        ' newest first, with that column handled as dates.
        listPagamenti.InitSortWithDates(5, SortOrder.Descending, {5})

        listPagamenti.SmallImageList = userAbbIco
        listPagamenti.Columns(2).ImageIndex = 9
        listPagamenti.Columns(3).ImageIndex = 1

        ' When the caller passes only an item, its idUser gives the person, so both combos can be
        ' preselected.
        If user Is Nothing AndAlso oggetto IsNot Nothing Then
            user = New ia_user(oggetto.idUser)
        End If
        ' Selecting an entry here raises cUser_SelectedIndexChanged, which fills cOgg and, through
        ' it, the payment list.
        popolaComboUser(user)

    End Sub

    Private Sub popolaComboUser(user As ia_user)
        Using cn As SQLiteConnection = NewCN()
            popolaComboUser(cn, user)
        End Using
    End Sub
    ''' <summary>
    ''' Entry 0 ("Tutti", value 0) means no person filter, and people with Stato 2 are left out.
    ''' Each entry's text ends with the ID in brackets, for example "Rossi Mario [7]", so it is
    ''' unique and cUser.Text can pick it exactly.
    ''' </summary>
    Private Sub popolaComboUser(ByRef cn As SQLiteConnection, user As ia_user)

        cUser.Items.Clear()
        cUser.Items.Add(New comboElement("Tutti", 0))

        Dim sel As String = ""
        Dim elements As New List(Of comboElement)
        Dim dt As DataTable = FillFromDA("SELECT ID,Cognome || ' ' || Nome AS NomeUtente FROM Utenti WHERE Stato <> 2 ORDER BY Cognome,Nome,ID", cn)
        For Each dr As DataRow In dt.Rows
            Dim txt As String = String.Format("{0} [{1}]", dr.Item("NomeUtente"), dr.Item("ID").ToString)
            Dim el As New comboElement(txt, CInt(dr.Item("ID").ToString))
            If user IsNot Nothing AndAlso dr.Item("ID") = user.id Then sel = txt
            elements.Add(el)
        Next
        dt.Dispose()

        cUser.Items.AddRange(elements.ToArray)

        ' If the requested person is not in the list, for example because their Stato is 2, the
        ' selection falls back to "Tutti".
        If sel <> "" Then
            cUser.Text = sel
        Else
            cUser.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' Index i of listOgg is the object behind cOgg item i. Index 0 is Nothing, matching "Tutti",
    ''' and cOgg_SelectedIndexChanged relies on the two lists staying aligned.
    ''' </summary>
    Friend listOgg As New List(Of Iogg_pagabile)
    ''' <summary>
    ''' With no person, only "Tutti" is offered. Otherwise non-deleted enrolments come first, latest
    ''' end date first, followed by non-deleted subscriptions, latest start date first.
    ''' </summary>
    Private Sub popolaComboAbb(utente As ia_user, ogg As Iogg_pagabile)

        listOgg.Clear()
        listOgg.Add(Nothing)

        cOgg.Items.Clear()
        cOgg.Items.Add("Tutti")

        Dim sel As String = ""

        If utente IsNot Nothing Then

            '---- Iscrizioni
            For Each i As ia_iscrizione In utente.iscr.Where(Function(x) x.Stato <> iscr_state.eliminata).OrderByDescending(Function(x) x.Datafine)

                Dim newAbbStr As String = String.Format("Iscrizione n.{0}: dal {1} al {2}", i.id, Format(i.DataInizio, "dd/MM/yyyy"), Format(i.Datafine, "dd/MM/yyyy"))

                ' The match checks the type as well as the id, so an enrolment and a subscription
                ' that share an id cannot both be chosen.
                If ogg IsNot Nothing AndAlso ogg.tipo = cosa_paga.iscrizione AndAlso i.id = ogg.id Then sel = newAbbStr

                cOgg.Items.Add(newAbbStr)
                listOgg.Add(i)

            Next

            '---- Abbonamento
            For Each a As ia_abbonamento_utente In utente.abb.Where(Function(x) x.stato <> abb_state.eliminato).OrderByDescending(Function(x) x.DataInizio)

                Dim newAbbStr As String = String.Format("Abbonamento n.{0}: {1} del {2}", a.id, a.DescAndId, Format(a.DataInizio, "dd/MM/yyyy"))

                If ogg IsNot Nothing AndAlso ogg.tipo = cosa_paga.abbonamento AndAlso a.id = ogg.id Then sel = newAbbStr

                cOgg.Items.Add(newAbbStr)
                listOgg.Add(a)

            Next

        End If

        ' If oggetto is not one of this person's items, index 0 is selected and the handler then
        ' resets oggetto to Nothing.
        If sel <> "" Then
            cOgg.Text = sel
        Else
            cOgg.SelectedIndex = 0
        End If

    End Sub

    Private Sub popolaPag(utente As ia_user, ogg As Iogg_pagabile)
        Using cn As SQLiteConnection = NewCN()
            popolaPag(cn, utente, ogg)
        End Using
    End Sub
    ''' <summary>
    ''' Callers that already hold an open connection, such as the cancel, restore and delete
    ''' handlers after saving, pass it in to reuse it. The action buttons are disabled because the
    ''' list is about to lose its selection.
    ''' </summary>
    Private Sub popolaPag(ByRef cn As SQLiteConnection, utente As ia_user, ogg As Iogg_pagabile)
        Dim lvwItems As New List(Of ListViewItem)

        listPagamenti.Items.Clear()

        PagDel.Enabled = False
        PagRipristina.Enabled = False
        PagAnnulla.Enabled = False
        PagStampa.Enabled = False

        '--- Carica dati su DT
        Dim dtRIC As DataTable = FillFromDA("SELECT * FROM Ricevute", cn)

        Cursor.Current = Cursors.WaitCursor
        Try
            Dim cmd As String = ""
            Dim param As New List(Of Object)

            ' The inner join with Ricevute means only payments that have a receipt row are listed,
            ' and Stato 2 rows of either table are excluded.
            cmd = "SELECT u.*, p.*, r.num FROM Utenti u, Pagamenti p" &
                        " INNER JOIN Ricevute r ON p.ID = r.idPag" &
                        " WHERE u.Stato <> 2 AND p.Stato <> 2"

            cmd &= " AND u.ID = p.idUser"

            If utente IsNot Nothing Then
                cmd &= " AND u.ID = @idUser"
                param.Add(user.id)
            End If

            If ogg IsNot Nothing Then
                cmd &= " AND p.idOggetto = @idOgg AND p.CosaPag = @tipo"
                param.Add(ogg.id)
                param.Add(ogg.tipo)
            End If

            ' This order only fixes the load order, because the list is re-sorted on its own sort
            ' column after filling.
            cmd &= " ORDER BY p.DataPag, u.Cognome, u.Nome, p.ID"

            Dim dt As DataTable = FillFromDA(cmd, cn, param)
            For Each dr As DataRow In dt.Rows

                ' Utenti and Pagamenti both have ID and Stato columns, so the DataTable names the
                ' payment's copies ID1 and Stato1, and those are the columns read here.
                Dim pag As New ia_pagamento(DirectCast(dr("CosaPag"), cosa_paga))
                pag.id = dr("ID1")
                pag.oggetto.id = dr("idOggetto")
                pag.oggetto.idUser = dr("idUser")
                pag.num = dr.Item("num").ToString
                pag.Metodo = dr("Metodo")
                pag.Extra = dr("Extra").ToString
                pag.DataPag = dr("DataPag")
                pag.Importo = dr("Importo")
                pag.Stato = CType(dr("Stato1"), pag_state)

                Dim newLWI As New ListViewItem
                ' This must be False, or the colour given to the status sub-item would be ignored.
                newLWI.UseItemStyleForSubItems = False

                newLWI.Name = pag.id
                ' Column 0 has no text and shows only the state icon set below.
                newLWI.Text = ""

                newLWI.SubItems.Add(pag.ricevuta(dtRIC))
                newLWI.SubItems.Add(String.Format("{0} {1}", dr.Item("Cognome"), dr.Item("Nome")))

                ' The object description is fetched per row. If the referenced record is gone,
                ' Rows(0) throws, the Catch runs and the whole list is emptied.
                Select Case pag.oggetto.tipo

                    Case cosa_paga.abbonamento
                        Dim dtAbb As DataTable = FillFromDA(String.Format("SELECT Descrizione,DataInizio FROM Link_UserAbb INNER JOIN Abbonamenti ON Link_UserAbb.idAbb = Abbonamenti.ID WHERE Link_UserAbb.ID = {0}", CInt(dr.Item("idOggetto"))), cn)
                        Dim drAbb As DataRow = dtAbb.Rows(0)

                        newLWI.SubItems.Add(String.Format("{0} del {1}", drAbb.Item("Descrizione"), Format(drAbb.Item("DataInizio"), "dd/MM/yyyy")))
                        dtAbb.Dispose()

                    Case cosa_paga.iscrizione
                        Dim dtAbb As DataTable = FillFromDA(String.Format("SELECT DataInizio,DataFine FROM Iscrizioni WHERE ID = {0}", CInt(dr.Item("idOggetto"))), cn)
                        Dim drAbb As DataRow = dtAbb.Rows(0)

                        newLWI.SubItems.Add(String.Format("Iscrizione dal {0} al {1}", Format(drAbb.Item("DataInizio"), "dd/MM/yyyy"), Format(drAbb.Item("DataFine"), "dd/MM/yyyy")))
                        dtAbb.Dispose()

                    Case Else
                        newLWI.SubItems.Add("Non specificato")
                        ' Any unrecognised type is stored as undefined on the in-memory payment.
                        pag.oggetto.tipo = cosa_paga.undefined
                End Select

                newLWI.SubItems.Add(scriviDecimali(pag.Importo.ToString))
                newLWI.SubItems.Add(Format(pag.DataPag, "dd/MM/yyyy"))
                newLWI.SubItems.Add(pag.Metodo.ToString)

                ' Image index 12 marks valid and 13 marks cancelled.
                ' listPagamenti_SelectedIndexChanged reads these indices to enable Annulla and
                ' Ripristina, so the values must stay in step.
                Select Case pag.Stato
                    Case pag_state.annullato
                        newLWI.ImageIndex = 13
                        newLWI.SubItems.Add("Annullato", Color.SaddleBrown, newLWI.BackColor, newLWI.Font)
                    Case pag_state.valido
                        newLWI.ImageIndex = 12
                        newLWI.SubItems.Add("Valido", Color.DarkGreen, newLWI.BackColor, newLWI.Font)
                    Case Else
                        newLWI.ImageIndex = 0
                        newLWI.SubItems.Add("")
                End Select

                ' The Tag carries the payment object that the action handlers read back.
                newLWI.Tag = pag

                lvwItems.Add(newLWI)

            Next

            dt.Dispose()

            ' Rows are added in one batch and then sorted on the current sort column.
            listPagamenti.AddListAndDispose(lvwItems)
            listPagamenti.SortByColumn()

        Catch ex As Exception
            ' The message is prefixed with the method name, and the list is emptied so that no
            ' partial result stays on screen.
            MessageBox.Show("popolaPag > " & ex.Message, "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
            listPagamenti.Items.Clear()
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    Private Sub cUser_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cUser.SelectedIndexChanged
        ' Index 0 is "Tutti": the person filter is cleared and the item combo is disabled.
        ' Otherwise a fresh ia_user is built from the entry's value. oggetto is passed on so it
        ' stays selected if it belongs to this person.
        If cUser.SelectedIndex > 0 Then
            user = New ia_user(cUser.SelectedItem.value)
            cOgg.Enabled = True
        Else
            user = Nothing
            cOgg.Enabled = False
        End If
        popolaComboAbb(user, oggetto)
    End Sub

    Private Sub cOgg_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cOgg.SelectedIndexChanged
        ' The combo index maps straight into listOgg, and "Tutti" gives Nothing, which means no
        ' item filter.
        oggetto = listOgg(cOgg.SelectedIndex)
        popolaPag(user, oggetto)
    End Sub

    Private Sub listPagamenti_SelectedIndexChanged(sender As Object, e As EventArgs) Handles listPagamenti.SelectedIndexChanged
        ' Several selected rows allow only deletion. A single row allows printing, plus cancel or
        ' restore according to its state icon.
        Select Case listPagamenti.SelectedItems.Count
            Case 0
                PagStampa.Enabled = False
                PagDel.Enabled = False
                PagRipristina.Enabled = False
                PagAnnulla.Enabled = False
            Case 1
                PagStampa.Enabled = True
                PagDel.Enabled = True
                If listPagamenti.SelectedItems(0).ImageIndex = 12 Then
                    PagAnnulla.Enabled = True
                End If
                If listPagamenti.SelectedItems(0).ImageIndex = 13 Then
                    PagRipristina.Enabled = True
                End If
            Case Else
                PagStampa.Enabled = False
                PagDel.Enabled = True
                PagRipristina.Enabled = False
                PagAnnulla.Enabled = False
        End Select
    End Sub

    ''' <summary>
    ''' Records that at least one change succeeded while the window was open. It is applied in
    ''' FormClosing.
    ''' </summary>
    Dim dResult As DialogResult = DialogResult.None

    ''' <summary>
    ''' When an item is selected, the new payment is prefilled for it. The list reloads only if the
    ''' add dialog confirms.
    ''' </summary>
    Private Sub PagNew_Click(sender As Object, e As EventArgs) Handles PagNew.Click
        If APP.checkPwd(adm_pwd_pag) Then

            Dim frm As New frmPagAdd
            frm.user = user
            If oggetto IsNot Nothing Then
                frm.pag = New ia_pagamento(oggetto)
            End If

            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                dResult = DialogResult.OK
                popolaPag(user, oggetto)
            End If

        End If
    End Sub

    ''' <summary>
    ''' The state is changed on the object in the row's Tag and then saved. The log reads the name
    ''' (sub-item 2), date (5) and item (3) from the displayed row before popolaPag rebuilds the
    ''' list.
    ''' </summary>
    Private Sub PagAnnulla_Click(sender As Object, e As EventArgs) Handles PagAnnulla.Click
        If APP.checkPwd(adm_pwd_pag) Then
            If listPagamenti.SelectedItems.Count <> 1 Then Exit Sub

            Using cn As SQLiteConnection = NewCN()

                Dim p As ia_pagamento = CType(listPagamenti.SelectedItems(0).Tag, ia_pagamento)
                p.Stato = pag_state.annullato
                If p.save(cn) Then

                    dResult = DialogResult.OK

                    Dim strLog As String = String.Format("Annullato pagamento n.{0}: iscritto: '{1}', importo {2} {3} del {4} per '{5}'",
                                                          p.id,
                                                          listPagamenti.SelectedItems(0).SubItems(2).Text,
                                                          valuta.Selected, p.Importo, listPagamenti.SelectedItems(0).SubItems(5).Text, listPagamenti.SelectedItems(0).SubItems(3).Text)
                    ScriviLog(strLog, cn)

                    ' Flags frmMain so that it reloads its own payment data.
                    frmMain.forzaRefresh_Pag = True
                    popolaPag(cn, user, oggetto)

                End If
            End Using
        End If
    End Sub

    ''' <summary>
    ''' The mirror of PagAnnulla_Click: it sets a cancelled payment back to valid, logs it and
    ''' refreshes.
    ''' </summary>
    Private Sub PagRipristina_Click(sender As Object, e As EventArgs) Handles PagRipristina.Click
        If APP.checkPwd(adm_pwd_pag) Then
            If listPagamenti.SelectedItems.Count <> 1 Then Exit Sub

            Using cn As SQLiteConnection = NewCN()

                Dim p As ia_pagamento = CType(listPagamenti.SelectedItems(0).Tag, ia_pagamento)
                p.Stato = pag_state.valido
                If p.save(cn) Then

                    dResult = DialogResult.OK

                    Dim strLog As String = String.Format("Ripristinato pagamento n.{0}: iscritto: '{1}', importo {2} {3} del {4} per '{5}'",
                                                          p.id,
                                                          listPagamenti.SelectedItems(0).SubItems(2).Text,
                                                          valuta.Selected, p.Importo, listPagamenti.SelectedItems(0).SubItems(5).Text, listPagamenti.SelectedItems(0).SubItems(3).Text)
                    ScriviLog(strLog, cn)

                    frmMain.forzaRefresh_Pag = True
                    popolaPag(cn, user, oggetto)

                End If
            End Using
        End If
    End Sub

    ''' <summary>
    ''' The confirmation comes before the password check. Each selected payment is deleted and
    ''' logged only if its delete succeeds. The list is reloaded once, after the loop, because
    ''' reloading clears the selection that the loop indexes.
    ''' </summary>
    Private Sub PagDel_Click(sender As Object, e As EventArgs) Handles PagDel.Click
        If listPagamenti.SelectedItems.Count <= 0 Then Exit Sub

        Dim ask As DialogResult = MessageBox.Show(
                   String.Format("Oggetti selezionati: {0}{1}{2}I pagamenti selezionati verranno eliminati dal gestionale.{3}{4}Continuare?",
                               listPagamenti.SelectedItems.Count, NL, NL, NL, NL),
                   "Cancellazione pagamenti..", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
        If ask = DialogResult.No Then Exit Sub

        If APP.checkPwd(adm_pwd_pag) Then
            Using cn As SQLiteConnection = NewCN()

                For i As Integer = 0 To listPagamenti.SelectedItems.Count - 1

                    Dim p As ia_pagamento = CType(listPagamenti.SelectedItems(i).Tag, ia_pagamento)
                    If p.delete(cn) Then

                        Dim strLog As String = String.Format("Cancellato pagamento n.{0}: iscritto: '{1}', importo {2} {3} del {4} per '{5}'",
                                                          p.id,
                                                          listPagamenti.SelectedItems(i).SubItems(2).Text,
                                                          valuta.Selected, p.Importo, listPagamenti.SelectedItems(i).SubItems(5).Text, listPagamenti.SelectedItems(i).SubItems(3).Text)
                        ScriviLog(strLog, cn)
                        dResult = DialogResult.OK

                    End If

                Next

                frmMain.forzaRefresh_Pag = True
                popolaPag(cn, user, oggetto)

            End Using

        End If
    End Sub

    Private Sub Export_Click(sender As Object, e As EventArgs) Handles Export.Click
        If listPagamenti.Items.Count = 0 Then
            MessageBox.Show("Nessun elemento in elenco!", "Impossibile", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' The save dialog is shown only when LWtoArray returns True.
        If LWtoArray(listPagamenti, 1) Then
            frmMain.saveEXPORT = New SaveFileDialog
            With frmMain.saveEXPORT
                .DefaultExt = "xlsx"
                .Filter = "Foglio Excel (.xlsx)| *.xlsx"
                .Title = "Esportazione pagamenti"
                .ShowDialog()
            End With
        End If
    End Sub

    ''' <summary>
    ''' The receipt PDF is built on a separate thread that takes the payment as its argument. Join
    ''' blocks the window until that thread ends.
    ''' </summary>
    Private Sub PagStampa_Click(sender As Object, e As EventArgs) Handles PagStampa.Click
        Dim p As ia_pagamento = CType(listPagamenti.SelectedItems(0).Tag, ia_pagamento)

        Dim PDFThread As New Thread(AddressOf mdlPdf.pdf_ricevuta)
        PDFThread.Start(p)
        PDFThread.Join()

    End Sub

    Private Sub listPagamenti_DoubleClick(sender As Object, e As EventArgs) Handles listPagamenti.DoubleClick
        If listPagamenti.SelectedItems.Count <> 1 Then Exit Sub
        ' A double-click prints only a single row, and only when printing is currently enabled.
        If PagStampa.Enabled Then PagStampa.PerformClick()
    End Sub

    Private Sub listPagamenti_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles listPagamenti.ColumnClick
        ' Sorts on the clicked column.
        listPagamenti.SortByColumn(e.Column)
    End Sub

    Private Sub frmPagList_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Passes any recorded change to the caller through the form's DialogResult.
        If dResult = DialogResult.OK Then DialogResult = DialogResult.OK
    End Sub

End Class
