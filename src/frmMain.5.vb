' Runs the subscription (Abbonamenti) and discipline pages of the main form against SQLite.
' Selecting a list row stores its ID in SEL_Abb_ID or SEL_Disc_ID and fills a detail group.
' Editing a field enables Save and Cancel. Save writes through ScriviQuery, logs through ScriviLog
' and reloads the list. Save inserts a new row when the list is disabled and updates the selected
' ID when it is enabled. Per-subscription discipline prices live in Link_DiscAbb joined to
' Discipline, where disciplines with Stato 2 are left out of lists, counts and totals.
Imports System.Data.SqlTypes
Imports System.Data.SQLite
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports iTextSharp.text.pdf
Imports ToolKit.WinInput
Partial Public Class frmMain
    Inherits Form

    Private Sub listAbbonamenti_SelectedIndexChanged(sender As Object, e As EventArgs) Handles listAbbonamenti.SelectedIndexChanged

        ' Only counts 0 and 1 are handled, so a multi-selection leaves SEL_Abb_ID and the detail
        ' group as they were. Count 0 resets the ID to 0 so later code sees no selection.
        Select Case listAbbonamenti.SelectedItems.Count
            Case 0
                nascondi("abb")
                SEL_Abb_ID = 0
            Case 1
                SEL_Abb_ID = CInt(listAbbonamenti.SelectedItems(0).Name)
                popolaGroupAbbonamento(SEL_Abb_ID)
        End Select

    End Sub

#Region "-ABBONAMENTI"

    ''' <summary>
    ''' One handler serves every subscription field. Changes raised while the group is hidden do not
    ''' enable Save and Cancel.
    ''' </summary>
    Private Sub abb_saveundo(sender As Object, e As EventArgs) Handles nud_abb_giorni.TextChanged, numDurata.TextChanged, radioAbb_attivo.CheckedChanged, radioAbb_inattivo.CheckedChanged, txAbbDesc.TextChanged, nud_abb_ingressi.TextChanged, Cb_Abb_archiviato.CheckedChanged
        If groupAbbonamento.Visible = True Then
            AbbSalva.Enabled = True
            AbbAnnulla.Enabled = True
        End If

    End Sub
    
    ''' <summary>
    ''' Cancel re-enables the list, which leaves new-record mode, and reloads the stored values of
    ''' the selected subscription. This discards unsaved edits, but only when a valid ID and a
    ''' non-empty list exist.
    ''' </summary>
    Private Sub AbbAnnulla_Click(sender As Object, e As EventArgs) Handles AbbAnnulla.Click

        listAbbonamenti.Enabled = True
        Cb_mostra_archiviati.Enabled = True

        nascondi("abb")
        If SEL_Abb_ID > 0 And listAbbonamenti.Items.Count > 0 Then
            popolaGroupAbbonamento(SEL_Abb_ID)
        End If

    End Sub

    Private Sub AbbSalva_Click(sender As Object, e As EventArgs) Handles AbbSalva.Click

        ' The password is asked only when editing an existing record (list enabled). The insert
        ' path for a new record skips it here.
        If listAbbonamenti.Enabled Then
            If checkPwd(adm_pwd_abb_edit) = False Then Exit Sub
        End If

        Dim descAbb As String = Trim(txAbbDesc.Text)
        If descAbb.Length = 0 Then
            MessageBox.Show("Compilare campo 'DESCRIZIONE'!", "Attenzione!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txAbbDesc.Focus()
            Exit Sub
        End If

        ' Val_Misura holds the unit (0 unlimited, 1 days, 2 months) and Val_Qnt the count, which
        ' is forced to 0 for unlimited. For example, "Mesi" with numDurata 3 stores 2 and 3.
        ' ToLower makes the match case-insensitive.
        Dim Val_Misura, Val_Qnt As Integer
        Select Case comboPeriodo.Text.ToLower
            Case "illimitata"
                Val_Misura = 0
                Val_Qnt = 0
            Case "giorni"
                Val_Misura = 1
                Val_Qnt = numDurata.Value
            Case "mesi"
                Val_Misura = 2
                Val_Qnt = numDurata.Value
            Case Else
                MessageBox.Show("Selezionare la durata dell'abbonamento.", "Attenzione!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation) : comboPeriodo.Focus() : Exit Sub
        End Select

        ' Each limit stays 0 unless its radio button is checked, so 0 is stored when that limit is
        ' not chosen.
        Dim MaxGiorni As Integer = 0
        Dim Ingressi As Integer = 0

        If rb_abb_giorni_val.Checked Then MaxGiorni = CInt(nud_abb_giorni.Value)
        If rb_abb_ingressi_val.Checked Then Ingressi = CInt(nud_abb_ingressi.Value)

        ' Bloccato is 1 when the inactive radio is checked. Stato runs the opposite way to its
        ' checkbox: archived gives 0, otherwise 1.
        Dim Bloccato As Integer = 0
        If radioAbb_inattivo.Checked Then Bloccato = 1

        Dim Stato As Integer = 1
        If Cb_Abb_archiviato.Checked Then Stato = 0

        ' The three checkboxes are passed to ia_tz, and the result of calcola is stored in the
        ' TimeZone column.
        Dim abbTimeZone = New ia_tz(ckAbbMat.Checked, ckAbbPom.Checked, ckAbbSera.Checked).calcola

        Using cn As SQLiteConnection = NewCN()

            If listAbbonamenti.Enabled = False Then 'NUOVO ABBONAMENTO

                ' Only the description is passed as the @desc parameter. The other values are
                ' integers concatenated as text. If ScriviQuery returns False, the form stays in
                ' new-record mode with nothing logged.
                If Not ScriviQuery("INSERT INTO Abbonamenti (Descrizione, Val_misura, Val_qnt, MaxGiorni, Ingressi, TimeZone, Stato, Bloccato) VALUES (" &
                                   "@desc," & Val_Misura.ToString & "," & Val_Qnt.ToString &
                                  "," & MaxGiorni.ToString & "," & Ingressi.ToString & "," & abbTimeZone.ToString & "," & Stato.ToString & "," & Bloccato.ToString & ")", cn, descAbb) Then Exit Sub

                ScriviLog(String.Format("Nuovo abbonamento: '{0}'", descAbb), cn)

                Try
                    ' The highest ID is taken as the row just inserted and becomes the current
                    ' selection before the list is reloaded.
                    Dim Nuovo As Object = LeggiQueryScalar("SELECT [ID] FROM Abbonamenti ORDER BY [ID] DESC LIMIT 1", cn)
                    If Nuovo IsNot Nothing AndAlso IsNumeric(Nuovo) Then _
                        SEL_Abb_ID = CInt(Nuovo)

                    popolaAbbonamenti(cn, 0)

                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Si è verificato il seguente errore:", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            Else ' *** MODIFICA ABBONAMENTO

                ' The update is keyed on SEL_Abb_ID, with the description again passed as @desc.
                If Not ScriviQuery("UPDATE Abbonamenti SET " &
                                             "Descrizione = @desc," &
                                       "Val_misura = " & Val_Misura.ToString & "," & "Val_qnt = " & Val_Qnt.ToString & "," &
                                             "MaxGiorni = " & MaxGiorni.ToString & "," & "Ingressi = " & Ingressi.ToString & "," &
                                             "TimeZone = " & abbTimeZone.ToString() & "," & "Stato = " & Stato.ToString() & "," &
                                             "Bloccato = " & Bloccato.ToString() &
                            " WHERE ID = " & SEL_Abb_ID.ToString(), cn, descAbb) Then Exit Sub

                ScriviLog(String.Format("Modifica abbonamento n.{0}: '{1}'", SEL_Abb_ID, descAbb), cn)

                ' The list is reloaded with the edited ID passed in.
                popolaAbbonamenti(cn, SEL_Abb_ID)
            End If
        End Using
    End Sub

    Private Sub AbbDiscipline_Click(sender As Object, e As EventArgs) Handles AbbDiscipline.Click

        ' Opens the discipline-link dialog modally for the current subscription, but only after
        ' the edit password is accepted.
        If checkPwd(adm_pwd_abb_edit) Then
            frmAbb_Discipline1 = New frmAbb_Discipline()
            frmAbb_Discipline1.nAbb = SEL_Abb_ID
            frmAbb_Discipline1.ShowDialog()
        End If

    End Sub

    Private Sub listAbb_discipline_SelectedIndexChanged(sender As Object, e As EventArgs) Handles listAbb_discipline.SelectedIndexChanged

        If listAbb_discipline.SelectedItems.Count = 1 Then

            Dim nID As Integer = CInt(listAbb_discipline.SelectedItems(0).Name)
            ' nID is a Link_DiscAbb row ID, so the query returns at most the single link joined to
            ' its discipline.
            Dim dt As DataTable = FillFromDA($"SELECT * FROM Link_DiscAbb INNER JOIN Discipline ON Link_DiscAbb.idDisc = Discipline.ID WHERE Link_DiscAbb.ID = {nID}")

            If dt.Rows.Count > 0 Then
                Dim dr As DataRow = dt.Rows(0)
                groupAbb_DiscSel.Text = dr("Descrizione").ToString.ToUpper
                pictAbb_DiscSel.Image = listaIco.Images(dr("Ico"))
                numDiscImporto.Value = dr("Importo")
                groupAbb_DiscSel.Visible = True
            Else
                groupAbb_DiscSel.Visible = False
            End If
            AbbSalvaDisc.Enabled = False
        Else
            groupAbb_DiscSel.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the list for SEL_Abb_ID. Each item's Name is the ID column, which the selection
    ''' handler and AbbSalvaDisc use as a Link_DiscAbb ID, and its ImageIndex is the discipline's
    ''' Ico.
    ''' </summary>
    Friend Sub popolaAbb_discipline(ByRef cn As SQLiteConnection)

        'popola LISTAVIEW abb_discipline selezionato
        groupAbb_DiscSel.Visible = False
        listAbb_discipline.Items.Clear()
        Dim dt As DataTable = FillFromDA($"SELECT * FROM Link_DiscAbb INNER JOIN Discipline ON Link_DiscAbb.idDisc = Discipline.ID 
                            WHERE Discipline.Stato <> 2 AND Link_DiscAbb.idAbb = {SEL_Abb_ID} 
                            ORDER BY Discipline.Descrizione", cn)
        For Each dr As DataRow In dt.Rows
            Dim item As New ListViewItem() With {.Name = dr("ID")}
            item.Text = dr("Descrizione")
            item.ImageIndex = dr("Ico")
            listAbb_discipline.Items.Add(item)
        Next

        ' The count goes through the one-argument overload, which opens its own connection instead
        ' of reusing cn.
        labAbb_nDisc.Text = contaDiscipline(SEL_Abb_ID)

    End Sub

    Private Sub numDiscImporto_ValueChanged(sender As Object, e As EventArgs) Handles numDiscImporto.TextChanged
        If groupAbb_DiscSel.Visible Then AbbSalvaDisc.Enabled = True
    End Sub

    ''' <summary>
    ''' Convenience overload that opens a connection and delegates to the overload below.
    ''' </summary>
    Private Function calcolaImportoTot(ByVal nAbb As Integer) As Double
        Using cn As SQLiteConnection = NewCN()
            Return calcolaImportoTot(cn, nAbb)
        End Using
    End Function

    ''' <summary>
    ''' Adds up the Importo of every link for nAbb whose discipline is not Stato 2. For example,
    ''' links of 30 and 20.5 give 50.5. With no links the result is 0.
    ''' </summary>
    Private Function calcolaImportoTot(ByRef cn As SQLiteConnection, ByVal nAbb As Integer) As Double
        'calcolo e scrivo in label costo tot abbonamento
        calcolaImportoTot = 0

        Dim dt As DataTable = FillFromDA($"SELECT Link_DiscAbb.Importo FROM Link_DiscAbb 
                            INNER JOIN Discipline ON Link_DiscAbb.idDisc = Discipline.ID 
                            WHERE Discipline.Stato <> 2 AND Link_DiscAbb.idAbb = {nAbb}", cn)

        For Each dr As DataRow In dt.Rows
            calcolaImportoTot += dr("Importo")
        Next

    End Function

    Friend Function contaDiscipline(ByVal nAbb As Integer) As Integer
        Using cn As SQLiteConnection = NewCN()
            Return contaDiscipline(cn, nAbb)
        End Using
    End Function

    ''' <summary>
    ''' Uses the same Stato filter as the total, so the count and the sum describe the same rows.
    ''' The result is 0 when the scalar is missing or not numeric.
    ''' </summary>
    Friend Function contaDiscipline(ByRef cn As SQLiteConnection, ByVal nAbb As Integer) As Integer
        contaDiscipline = 0
        Dim Nuovo As Object = LeggiQueryScalar($"SELECT COUNT(Link_DiscAbb.ID) FROM Link_DiscAbb 
                                                INNER JOIN Discipline ON Link_DiscAbb.idDisc = Discipline.ID 
                                                WHERE Link_DiscAbb.idAbb = {nAbb} AND Discipline.Stato <> 2", cn)
        If Nuovo IsNot Nothing AndAlso IsNumeric(Nuovo) Then contaDiscipline = CInt(Nuovo)

    End Function

    ''' <summary>
    ''' Before switching tab, each visible and enabled Cancel button is clicked so pending edits are
    ''' discarded. The newly selected tab is then reloaded with its remembered selection.
    ''' </summary>
    Private Sub tabWellness_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tabWellness.SelectedIndexChanged

        If AbbAnnulla.Visible And AbbAnnulla.Enabled Then AbbAnnulla.PerformClick()
        If discAnnulla.Visible And discAnnulla.Enabled Then discAnnulla.PerformClick()
        If UserAnnulla.Visible And UserAnnulla.Enabled Then UserAnnulla.PerformClick()
        If TermAnnulla.Visible And TermAnnulla.Enabled Then TermAnnulla.PerformClick()

        ' The principal and tools tabs need no reload, so their cases are empty.
        Select Case tabWellness.SelectedTab.Name.ToLower
            Case "tabprincipale"

            Case "tababbonamenti"
                popolaAbbonamenti(SEL_Abb_ID)

            Case "tabdiscipline"
                popolaDiscipline(SEL_Disc_ID)

            Case "tabutenti"
                popolaUtenti(SEL_Utente)

            Case "tablettori"
                popolaLettori(SEL_Term_ID)

            Case "tabstrumenti"

        End Select

    End Sub

    ''' <summary>
    ''' Changing a price requires the edit password every time.
    ''' </summary>
    Private Sub AbbSalvaDisc_Click(sender As Object, e As EventArgs) Handles AbbSalvaDisc.Click

        If checkPwd(adm_pwd_abb_edit) = False Then Exit Sub

        'VALUTA Decimale 2
        Dim Val_Importo As String = Math.Round(numDiscImporto.Value, 2).ToString.Replace(",", ".")

        'modifico IMPORTO disciplina in abbonamento
        If ScriviQuery("UPDATE Link_DiscAbb SET Importo = " & Val_Importo & " WHERE ID = " & listAbb_discipline.SelectedItems(0).Name) Then
            ScriviLog(String.Format("Importo modificato per disci. n.{0} su abbonamento n.{1}: {2} {3}", listAbb_discipline.SelectedItems(0).Name, SEL_Abb_ID.ToString, valuta.Selected, Val_Importo.ToString))

            ' After the update, the total label is recomputed from the database and prefixed with
            ' the selected currency.
            labAbb_totImporto.Text = String.Format("{0} {1}", valuta.Selected, scriviDecimali(calcolaImportoTot(SEL_Abb_ID).ToString))

            AbbSalvaDisc.Enabled = False
        End If

    End Sub


#End Region

    ''' <summary>
    ''' Hides a section's detail panel and its buttons. Several aliases are accepted, without regard
    ''' to case, and an unknown name does nothing.
    ''' </summary>
    Friend Sub nascondi(ByVal oggetto As String)

        Select Case oggetto.ToLower
            Case "abb", "abbonamento", "abbonamenti"
                groupAbbonamento.Visible = False
                Bu_abb_blocca.Visible = False
                AbbSalva.Visible = False
                AbbAnnulla.Visible = False

            Case "disc", "disciplina", "discipline"
                groupDisciplina.Visible = False
                discSalva.Visible = False
                discAnnulla.Visible = False

            Case "user", "utenti", "iscritti"
                pUtente.Visible = False
                UserAddRecord.Visible = False
                UserSalva.Visible = False
                UserAnnulla.Visible = False
                UserAbbAdd.Visible = False
                UserPagAdd.Visible = False
                Btn_iscritto_pdf.Visible = False
                UserBlocca.Visible = False

            Case "term", "lettori", "dispositivi"
                groupLettore.Visible = False
                TermSalva.Visible = False
                TermAnnulla.Visible = False

        End Select

    End Sub

    ''' <summary>
    ''' Toggles the subscription block after a password check. The description shown in the prompt
    ''' comes from the selected row's third column.
    ''' </summary>
    Private Sub Bu_abb_blocca_Click(sender As Object, e As EventArgs) Handles Bu_abb_blocca.Click
        If checkPwd(adm_pwd_abb_edit) Then
            Dim abbDesc As String = listAbbonamenti.SelectedItems(0).SubItems(2).Text

            Using cn As SQLiteConnection = NewCN()

                '*** Rileggo lo stato nel DB
                Dim curBloccato As Object = LeggiQueryScalar($"SELECT Bloccato FROM Abbonamenti WHERE ID = {SEL_Abb_ID}", cn)

                Try
                    ' If the query returns Nothing, ToString throws and the Catch shows the
                    ' message. Values other than "0" and "1" write nothing and only reload the
                    ' list.
                    Select Case curBloccato.ToString
                        Case "0"
                            ' Answering No exits before any write, so the database and the list
                            ' stay unchanged.
                            If MessageBox.Show($"{abbDesc}{NL}{NL}L'abbonamento verrà BLOCCATO e NON permetterà più l'accesso agli iscritti{NL}{NL}Continuare?",
                                               "Blocco abbonamento", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then Exit Sub

                            If Not ScriviQuery("UPDATE Abbonamenti SET Bloccato = 1 WHERE ID = " & SEL_Abb_ID, cn) Then Exit Sub

                            ScriviLog("Bloccato abbonamento n." & SEL_Abb_ID & ": " & listAbbonamenti.SelectedItems(0).SubItems(2).Text, cn)

                        Case "1"
                            If MessageBox.Show($"{abbDesc}{NL}{NL}L'abbonamento verrà RIPRISTINATO e permetterà nuovamente l'accesso agli iscritti{NL}{NL}Continuare?",
                                               "Blocco abbonamento", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then Exit Sub

                            If Not ScriviQuery("UPDATE Abbonamenti SET Bloccato = 0 WHERE ID = " & SEL_Abb_ID, cn) Then Exit Sub

                            ScriviLog("Sbloccato abbonamento n." & SEL_Abb_ID & ": " & listAbbonamenti.SelectedItems(0).SubItems(2).Text, cn)

                    End Select

                    popolaAbbonamenti(SEL_Abb_ID)

                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Si è verificato il seguente errore:", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End Using
        End If
    End Sub



    ''' <summary>
    ''' Toggles archiving between Stato 1 and 0, with no confirmation prompt.
    ''' </summary>
    Private Sub Bu_Abb_Archivia_Click(sender As Object, e As EventArgs) Handles Bu_Abb_Archivia.Click
        If Not checkPwd(adm_pwd_abb_edit) Then Exit Sub

        Using cn As SQLiteConnection = NewCN()

            Dim curStato As Object = LeggiQueryScalar($"SELECT Stato FROM Abbonamenti WHERE ID = {SEL_Abb_ID}", cn)

            Try
                ' As with blocking, the current Stato is read from the database. An unexpected
                ' value only reloads the list.
                Select Case curStato.ToString
                    Case "0"
                        If Not ScriviQuery("UPDATE Abbonamenti SET Stato = 1 WHERE ID = " & SEL_Abb_ID, cn) Then Exit Sub
                        ScriviLog("Ripristinato abbonamento n." & SEL_Abb_ID & ": " & listAbbonamenti.SelectedItems(0).SubItems(2).Text, cn)

                    Case "1"
                        If Not ScriviQuery("UPDATE Abbonamenti SET Stato = 0 WHERE ID = " & SEL_Abb_ID, cn) Then Exit Sub
                        ScriviLog("Archiviato abbonamento n." & SEL_Abb_ID & ": " & listAbbonamenti.SelectedItems(0).SubItems(2).Text, cn)
                End Select

                popolaAbbonamenti(SEL_Abb_ID)

            Catch ex As Exception
                MessageBox.Show(ex.Message, "Si è verificato il seguente errore:", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Using

    End Sub

    ''' <summary>
    ''' Opens the user-list dialog modally with the current subscription ID.
    ''' </summary>
    Private Sub AbbIscritti_Click(sender As Object, e As EventArgs) Handles AbbIscritti.Click
        Dim frmAbbonati = New frmUserList() With {.nAbb = SEL_Abb_ID}
        frmAbbonati.ShowDialog()
    End Sub

    ''' <summary>
    ''' Enables Save and Cancel, and copies the clicked PictureBox's image and name into the
    ''' selected-icon box. Everything after the first four characters of the name becomes the Tag,
    ''' so a box named "abcd7" stores "7", which discSalva_Click reads as the icon number.
    ''' </summary>
    Friend Sub pictDisc_Click(sender As Object, e As EventArgs)

        discSalva.Enabled = True
        discAnnulla.Enabled = True

        Dim pict As PictureBox = DirectCast(sender, PictureBox)
        Dim nPict As String = pict.Name

        pictDiscSel.Image = pict.Image
        pictDiscSel.Tag = pict.Name.Substring(4)
    End Sub


#Region "-DISCIPLINE"

    Private Sub DiscNuovo_Click(sender As Object, e As EventArgs) Handles DiscNuovo.Click

        ' Creating a discipline uses the "new" password. The unsaved-changes warning follows the
        ' check, and popolaGroupDisciplina(0) prepares the group for a new entry.
        If Not checkPwd(adm_pwd_abb_new) Then Exit Sub

        If groupDisciplina.Visible AndAlso (discSalva.Enabled Or discAnnulla.Enabled) Then
            If MessageBox.Show("Le modifiche non sono state salvate." & vbCrLf & vbCrLf & "Continuare comunque?", "Attenzione!", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then Exit Sub
        End If

        popolaGroupDisciplina(0)
        txDiscDesc.Focus()

    End Sub

    Private Sub listDiscipline_SelectedIndexChanged(sender As Object, e As EventArgs) Handles listDiscipline.SelectedIndexChanged

        ' Same rule as the subscription list: 0 clears the selection and 1 loads it, and other
        ' counts are ignored.
        Select Case listDiscipline.SelectedItems.Count
            Case 0
                nascondi("disc")
                SEL_Disc_ID = 0
            Case 1
                SEL_Disc_ID = CInt(listDiscipline.SelectedItems(0).Name)
                popolaGroupDisciplina(SEL_Disc_ID)
        End Select

    End Sub

    ''' <summary>
    ''' Re-enables the list to leave new-record mode, then reloads the stored values of the selected
    ''' discipline.
    ''' </summary>
    Private Sub discAnnulla_Click(sender As Object, e As EventArgs) Handles discAnnulla.Click

        listDiscipline.Enabled = True
        nascondi("disc")
        If SEL_Disc_ID > 0 And listDiscipline.Items.Count > 0 Then popolaGroupDisciplina(SEL_Disc_ID)

    End Sub

    Private Sub discSalva_Click(sender As Object, e As EventArgs) Handles discSalva.Click

        ' As with subscriptions, only editing an existing discipline asks for the password here.
        If listDiscipline.Enabled Then
            If checkPwd(adm_pwd_abb_edit) = False Then Exit Sub
        End If

        Dim descDisc As String = Trim(txDiscDesc.Text)
        If descDisc.Length = 0 Then
            MessageBox.Show("Compilare campo 'DESCRIZIONE'!", "Attenzione!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txDiscDesc.Focus()
            Exit Sub
        End If

        ' nPic is converted from the Tag that pictDisc_Click stores.
        Dim nPic As Integer = pictDiscSel.Tag

        Using cn As SQLiteConnection = NewCN()

            If listDiscipline.Enabled = False Then 'NUOVA DISCIPLINA

                ' Both the description and the icon number are passed as parameters.
                If Not ScriviQuery("INSERT INTO Discipline (Descrizione,Ico) VALUES (@desc, @nPic)", cn, descDisc, nPic) Then Exit Sub

                ScriviLog(String.Format("Nuova disciplina: {0}", descDisc), cn)

                Try
                    ' The highest ID is taken as the new discipline and becomes the current
                    ' selection.
                    Dim Nuovo As Object = LeggiQueryScalar("SELECT [ID] FROM Discipline ORDER BY [ID] DESC LIMIT 1", cn)
                    If Nuovo IsNot Nothing AndAlso IsNumeric(Nuovo) Then _
                        SEL_Disc_ID = CInt(Nuovo)

                    popolaDiscipline(cn, 0)

                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Si è verificato il seguente errore:", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            Else ' *** MODIFICA DISCIPLINA ***

                ' The update passes the description, the icon and the ID as parameters, in that
                ' order.
                If Not ScriviQuery("UPDATE Discipline SET Descrizione = @desc, Ico = @nPic WHERE ID = @discID", cn, descDisc, nPic, SEL_Disc_ID) Then Exit Sub

                ScriviLog(String.Format("Modifica disciplina n.{0}: {1}", SEL_Disc_ID, descDisc), cn)

                popolaDiscipline(cn, 0)

            End If

        End Using
    End Sub

    ''' <summary>
    ''' Only the description enables Save and Cancel here. Icon changes enable them in
    ''' pictDisc_Click.
    ''' </summary>
    Private Sub txDiscDesc_TextChanged(sender As Object, e As EventArgs) Handles txDiscDesc.TextChanged

        If groupDisciplina.Visible Then
            discAnnulla.Enabled = True
            discSalva.Enabled = True
        End If

    End Sub

#End Region

End Class
