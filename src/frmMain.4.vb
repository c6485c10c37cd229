' Manages the member (iscritti) part of the main form and the start of subscription editing. It
' fills the member panel from the list selection, validates and saves member data with duplicate
' checks on card and password, shows certificate status, and stores attachments and photos on disk
' under Folder.Iscritti plus the member ID. SEL_Utente holds the selected member and tmpUser the
' record being saved. listUtenti.Enabled marks the mode: enabled means an existing member is being
' edited, disabled means a new one. Enabled Save/Cancel buttons mark unsaved changes. A
' maintenance routine deletes member folders whose ID no longer exists in Utenti.
Imports CModule
Imports System.Data.SQLite
Imports System.IO
Imports System.Security.Cryptography

Partial Public Class frmMain
    Inherits Form

    ''' <summary>
    ''' Rebuilds groupTerm_Disc as a grid of 32x32 icons, one per discipline linked to the term in
    ''' SEL_Term_ID and whose Stato is not 2. Each icon comes from listaIco by its Ico key and gets
    ''' the discipline name as a tooltip. Always returns True.
    ''' </summary>
    Friend Function popolaTerm_Disc(ByRef cn As SQLiteConnection, nTerm As Integer)

        groupTerm_Disc.Controls.Clear()
        Dim x = 10
        Dim y = 25
        ' Icons step 50 px and a row wraps when the next step would pass this width. With a group
        ' width of 205, larghezza is 200 and x takes 10, 60 and 110. At 160, 160+50=210 > 200, so
        ' the fourth icon starts a new row 50 px lower.
        Dim larghezza = groupTerm_Disc.Width - 5

        Dim dt = mdlSQL.FillFromDA("SELECT Discipline.Descrizione, Discipline.Ico FROM Link_DiscTerm " &
                                     "INNER JOIN Discipline ON Link_DiscTerm.idDisc = Discipline.ID " &
                                     "WHERE Discipline.Stato <> 2 AND Link_DiscTerm.idTerm = " & SEL_Term_ID.ToString & " " &
                                     "ORDER BY Discipline.Descrizione, Discipline.ID", cn)

        For Each dr As DataRow In dt.Rows
            Dim cBox As New PictureBox

            cBox.Size = New Size(32, 32)
            ' The Ico key is kept in Tag as well as used to pick the image from listaIco.
            cBox.Tag = dr("Ico").ToString

            cBox.Image = listaIco.Images.Item(dr("Ico"))

            If x + 50 > larghezza Then
                x = 10
                y = y + 50
            End If

            cBox.Location = New Point(15 + x, y)

            x = x + 50

            tipMain.SetToolTip(cBox, dr("Descrizione").ToString)

            groupTerm_Disc.Controls.Add(cBox)


        Next

        Return True
    End Function

    Private Sub listUtenti_SelectedIndexChanged(sender As Object, e As EventArgs) _
        Handles listUtenti.SelectedIndexChanged

        ' With no selection the panel is hidden and SEL_Utente cleared. With one row, the member
        ' is reloaded from the item's Name key. A multi-row selection leaves the current state as
        ' it is.
        Select Case listUtenti.SelectedItems.Count
            Case 0
                nascondi("user")
                SEL_Utente = Nothing
            Case 1
                SEL_Utente = New ia_user(listUtenti.SelectedItems(0).Name)
                popolaGroupUtente(SEL_Utente)
        End Select

    End Sub

    ''' <summary>
    ''' Shows the certificate state of the member. An ID of 0 and a member with no certificates both
    ''' get the same "ASSENTE" display.
    ''' </summary>
    Friend Sub utente_aggiornaCertificati(user As ia_user)

        If user.id = 0 Then
            labUtente_certificato.Text = "ASSENTE"
            labUtente_certificato.ForeColor = Color.DarkOrange
            tipMain.SetToolTip(labUtente_certificato, "")
            labCertData.Text = "/"
            labCertScadenza.Text = "/"
            linkCertNote.Visible = False
            Exit Sub
        End If

        If user.cert.Count > 0 Then

            Dim dataLast As Date
            Dim dataScadenza As Date
            Dim dataScad As Date

            Dim certLast = ""
            Dim noteLast = ""

            Dim stringa As String

            ' Keeps the certificate with the latest expiry. dataScadenza starts at the default
            ' Date, so any real expiry beats it. On equal expiries the first one in the list wins.
            For Each certificato In user.cert

                dataScad = certificato.DataScadenza

                If dataScad > dataScadenza Then
                    dataScadenza = dataScad
                    dataLast = certificato.DataPresentazione
                    certLast = certificato.Descrizione.ToString
                    noteLast = certificato.Note.ToString
                End If

            Next

            ' The same text goes on both tooltips, and linkCertNote_LinkClicked shows it again in
            ' a message box.
            stringa = certLast.ToUpper & vbNewLine & vbNewLine &
                      "Presentato il: " & Format(dataLast, "dd/MM/yyyy") & vbNewLine &
                      "Scadenza: " & Format(dataScadenza, "dd/MM/yyyy")

            If noteLast.Length > 0 Then
                stringa = stringa & vbNewLine & vbNewLine & "Note:" & vbNewLine & noteLast
            End If

            tipMain.SetToolTip(linkCertNote, stringa)
            tipMain.SetToolTip(labUtente_certificato, stringa)

            ' The comparison is inclusive, so a certificate that expires today still counts as
            ' valid.
            If dataScadenza >= Today.Date Then

                labUtente_certificato.Text = "VALIDO"
                labUtente_certificato.ForeColor = Color.DarkGreen
                labCertScadenza.Text = "Fino al " & Format(dataScadenza, "dd/MM/yyyy")
                labCertData.Text = Format(dataLast, "dd/MM/yyyy")

            Else

                labUtente_certificato.Text = "NON VALIDO"
                labUtente_certificato.ForeColor = Color.DarkRed
                labCertScadenza.Text = "Scaduto il " & Format(dataScadenza, "dd/MM/yyyy")
                labCertData.Text = Format(dataLast, "dd/MM/yyyy")

            End If

            linkCertNote.Visible = True

        Else

            labUtente_certificato.Text = "ASSENTE"
            labUtente_certificato.ForeColor = Color.DarkOrange
            tipMain.SetToolTip(labUtente_certificato, "")
            labCertData.Text = "/"
            labCertScadenza.Text = "/"
            linkCertNote.Visible = False

        End If

    End Sub

    Private Sub ApriFolder_Click(sender As Object, e As EventArgs) Handles ApriFolder.Click
        Me.Cursor = Cursors.WaitCursor
        ' Opens Explorer on the application's folder. Process.Start returns at once, so the wait
        ' cursor only lasts for the launch.
        System.Diagnostics.Process.Start("explorer.exe", My.Application.Info.DirectoryPath)
        Me.Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' Asks for the new-member admin password first. It warns only when the panel is visible and
    ''' Save or Cancel is enabled, which is the unsaved-changes state set by variazioneUser. It then
    ''' clears the panel for a blank record.
    ''' </summary>
    Private Sub NewUser_Click(sender As Object, e As EventArgs) Handles NewUser.Click

        If Not checkPwd(adm_pwd_iscr_new) Then Exit Sub

        If pUtente.Visible Then
            If (UserSalva.Enabled Or UserAnnulla.Enabled) Then
                If MessageBox.Show("Le modifiche non sono state salvate." & vbNewLine & vbNewLine &
                                   "Continuare comunque?",
                                   "Attenzione!",
                                   MessageBoxButtons.YesNo,
                                   MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.No Then Exit Sub
            End If
        End If

        popolaGroupUtente(user:=Nothing)
        txUserCognome.Focus()

    End Sub

    ''' <summary>
    ''' Leaves edit mode by re-enabling the list and search. When a member was selected and the list
    ''' is not empty, it reloads that member from the database by ID, which discards any edits in
    ''' the fields.
    ''' </summary>
    Private Sub UserAnnulla_Click(sender As Object, e As EventArgs) Handles UserAnnulla.Click

        listUtenti.Enabled = True
        txUtenti_Cerca.Enabled = True
        UtentiCerca_pulisci.Enabled = True

        nascondi("user")

        If Not SEL_Utente Is Nothing And listUtenti.Items.Count > 0 Then
            SEL_Utente = New ia_user(SEL_Utente.id)
            popolaGroupUtente(SEL_Utente)
        End If


    End Sub

    Private Sub variazioneUser(sender As Object, e As EventArgs) _
        Handles txUserCognome.TextChanged, txUserNome.TextChanged,
                cUserSesso.SelectedIndexChanged, dUserNascita.TextChanged,
                txUserIndirizzo.TextChanged, txUserCap.TextChanged, txUserCitta.TextChanged,
                txUserProv.TextChanged, txUserNaz.TextChanged, txUserCard.TextChanged,
                txUserPsw.TextChanged, txUserTel1.TextChanged, txUserTel2.TextChanged,
                txUserMail.TextChanged, txUserCF.TextChanged, txUserComune.TextChanged,
                txUserProvNascita.TextChanged
        ' Edits count as changes only while pUtente is visible. Text set while the panel is hidden
        ' does not enable Save/Cancel.
        If pUtente.Visible Then
            UserSalva.Enabled = True
            UserAnnulla.Enabled = True
        End If
    End Sub

    Private Sub txNumeric_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txUserPsw.KeyPress, txUserCard.KeyPress
        ' The key's character code is passed to TrapKey as a string. A True result sets Handled,
        ' so the character never reaches the card or password box.
        e.Handled = TrapKey(CStr(Asc(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Returns a value from minValue up to maxValue - 1 by taking 4 random bytes as a UInt32 modulo
    ''' the range. For (1, 9) the modulo is 8, which gives 0..7 and so 1..8. maxValue must be
    ''' greater than minValue, because an equal pair makes the modulo divide by zero.
    ''' </summary>
    Private Shared Function numeroCasuale(rng As RandomNumberGenerator, minValue As Integer, maxValue As Integer) As Integer
        Dim buffer(3) As Byte
        rng.GetBytes(buffer)
        Return minValue + CInt(BitConverter.ToUInt32(buffer, 0) Mod CUInt(maxValue - minValue))
    End Function

    Private Sub UserSalva_Click(sender As Object, e As EventArgs) Handles UserSalva.Click

        ' Editing an existing member needs the edit password. New members already passed the
        ' new-member password in NewUser_Click.
        If listUtenti.Enabled Then
            If Not checkPwd(adm_pwd_iscr_edit) Then Exit Sub
        End If

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        With tmpUser
            .cognome = Trim(txUserCognome.Text)
            .nome = Trim(txUserNome.Text)
            .nascita = dUserNascita.Value
            .sesso = cUserSesso.Text
            .indirizzo = Trim(txUserIndirizzo.Text)
            .cap = Trim(txUserCap.Text)
            .citta = Trim(txUserCitta.Text)
            .prov = Trim(txUserProv.Text)
            .nazione = Trim(txUserNaz.Text)
            .card = Trim(txUserCard.Text)
            .psw = Trim(txUserPsw.Text)
            .tel1 = Trim(txUserTel1.Text)
            .tel2 = Trim(txUserTel2.Text)
            .email = Trim(txUserMail.Text)
            .cf = Trim(txUserCF.Text)
            .comuneNascita = Trim(txUserComune.Text)
            .provNascita = Trim(txUserProvNascita.Text)
        End With

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        ' rimozione eventuali zeri iniziali
        While tmpUser.card.Length > 0 AndAlso tmpUser.card.Substring(0, 1) = "0"
            tmpUser.card = tmpUser.card.Substring(1)
        End While

        ' Passwords lose both leading and trailing zeros, so "00120" becomes "12". Cards lose only
        ' leading zeros, so "007" becomes "7". Duplicate checks and the save all see these
        ' stripped forms.
        While tmpUser.psw.Length > 0 AndAlso tmpUser.psw.Substring(0, 1) = "0"
            tmpUser.psw = tmpUser.psw.Substring(1)
        End While

        ' rimozione eventuali zeri finali
        While tmpUser.psw.Length > 0 AndAlso tmpUser.psw.Substring(tmpUser.psw.Length - 1, 1) = "0"
            tmpUser.psw = tmpUser.psw.Substring(0, tmpUser.psw.Length - 1)
        End While

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        If tmpUser.cognome.Length = 0 Then
            ' Validation uses the trimmed, zero-stripped values. A card typed as "000" becomes
            ' empty and skips the numeric check.
            MessageBox.Show("Campo 'COGNOME' non compilato!", "Attenzione!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txUserCognome.Focus()
            Exit Sub
        End If

        If tmpUser.nome.Length = 0 Then
            MessageBox.Show("Campo 'NOME' non compilato!", "Attenzione!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txUserNome.Focus()
            Exit Sub
        End If

        If tmpUser.email.Length > 0 Then
            If Not EmailAddressCheck(tmpUser.email) Then
                MessageBox.Show("L'email inserita non è valida!", "Attenzione!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txUserMail.Focus()
                Exit Sub
            End If
        End If

        If tmpUser.card.Length > 0 AndAlso Not IsNumeric(tmpUser.card) Then
            MessageBox.Show("Campo 'TESSERA' può contenere solo valori numerici!", "Attenzione!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txUserCard.Focus()
            Exit Sub
        End If

        If tmpUser.psw.Length > 0 AndAlso Not IsNumeric(tmpUser.psw) Then
            MessageBox.Show("Campo 'PASSWORD' può contenere solo valori numerici!", "Attenzione!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txUserPsw.Focus()
            Exit Sub
        End If

        Dim strSQL As String

        Using cn = NewCN()

            ' A random password is offered only when both card and password are empty. If the user
            ' declines, the member is saved with neither.
            If tmpUser.psw.Length = 0 And tmpUser.card.Length = 0 Then

                If MessageBox.Show("Inserire un valore casuale per 'Password' ?" & vbNewLine & vbNewLine &
                                   "L'iscritto non sarà abilitato all'accesso se sia 'Tessera' che 'Password' vengono lasciati vuoti",
                                   "Attenzione!",
                                   MessageBoxButtons.YesNo,
                                   MessageBoxIcon.Exclamation) = DialogResult.Yes _
                       Then

                    Dim random As RandomNumberGenerator

                    Dim codiceNuovo = False

                    Dim generato As String = ""

                    ' Draws codes until one matches no member with Stato other than 2. When
                    ' editing, the member's own ID is excluded, so its current password does not
                    ' block the new one.
                    While Not codiceNuovo

                        random = RandomNumberGenerator.Create()
                        ' Six single digits, so the code is always 6 characters long. The first
                        ' and last digits come from 1..8 and the middle ones from 0..8. A code
                        ' therefore never has leading or trailing zeros and already matches the
                        ' stripped form used for typed passwords.
                        generato = numeroCasuale(random, 1, 9).ToString & numeroCasuale(random, 0, 9).ToString & numeroCasuale(random, 0, 9).ToString &
                                        numeroCasuale(random, 0, 9).ToString & numeroCasuale(random, 0, 9).ToString & numeroCasuale(random, 1, 9).ToString

                        random.Dispose()

                        If generato.Length > 6 Then generato = generato.Substring(0, 6)

                        strSQL = "SELECT * FROM Utenti WHERE Stato <> 2 AND Psw LIKE @psw"

                        If listUtenti.Enabled Then strSQL = strSQL & String.Format(" AND ID <> {0}", SEL_Utente.id)

                        ' A Nothing result is taken to mean that no row has this password.
                        codiceNuovo = LeggiQueryScalar(strSQL, cn, generato) Is Nothing

                    End While

                    tmpUser.psw = generato

                End If

            End If

            ' tessera
            ' per evitare duplicazioni
            If tmpUser.card.Length > 0 Then

                ' The card must be unique among members whose Stato is not 2, and the member being
                ' edited is excluded. On a clash the field is focused and nothing is saved.
                strSQL = "SELECT * FROM Utenti WHERE Stato <> 2 AND Card = @card"

                If listUtenti.Enabled Then strSQL = strSQL & String.Format(" AND ID <> {0}", SEL_Utente.id.ToString)

                Dim dtConf = FillFromDA(strSQL, cn, tmpUser.card)

                If dtConf.Rows.Count > 0 Then

                    With dtConf.Rows(0)
                        ' The message shows the card, then on separate lines the ID, surname and
                        ' name of the member already holding it.
                        MessageBox.Show(
                                String.Format("{0}{1}{2}" &
                                "La tessera inserita è già in uso da:{3}{4}{5} - {6} {7}",
                                tmpUser.card, NL, NL,
                                NL, NL, .Item("ID").ToString, .Item("Cognome").ToString, .Item("Nome").ToString),
                                "Attenzione!",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation
                                )
                    End With

                    txUserCard.Focus()
                    Exit Sub

                End If

            End If


            If tmpUser.psw.Length > 0 Then

                ' Also runs for a password just generated above, as an exact-match recheck before
                ' saving.
                strSQL = "SELECT * FROM Utenti WHERE Stato <> 2 AND Psw = @psw"

                If listUtenti.Enabled Then strSQL = strSQL & String.Format(" AND ID <> {0}", SEL_Utente.id)

                Dim dtConf = FillFromDA(strSQL, cn, tmpUser.psw)

                If dtConf.Rows.Count > 0 Then

                    With dtConf.Rows(0)
                        MessageBox.Show(tmpUser.psw & vbNewLine & vbNewLine &
                                        "La password inserita è già in uso da:" & vbNewLine & vbNewLine &
                                        .Item("ID").ToString & " - " & .Item("Cognome").ToString & " " & .Item("Nome").ToString,
                                        "Attenzione!",
                                        MessageBoxButtons.OK,
                                        MessageBoxIcon.Exclamation
                                        )
                    End With

                    ' Exit Sub inside Using still disposes the connection.
                    txUserPsw.Focus()
                    Exit Sub

                End If

            End If

            ' dichiarazioni inserimento\modifica
            Dim nuovo = Not listUtenti.Enabled

            ' nuovo is read before saving because listUtenti.Enabled is the only mode flag here.
            ' Both branches log and reload the list with tmpUser. The edit branch also sets
            ' forzaRefresh_Utenti first. If save returns False, nothing else happens.
            If tmpUser.save(cn) Then

                If nuovo Then

                    ScriviLog(String.Format("Nuovo iscritto: {0}", tmpUser.NameAndId), cn)

                    ' Clears the search filter so the newly added member can appear in the list.
                    txUtenti_Cerca.Text = ""

                    popolaUtenti(cn, tmpUser)
                Else

                    ScriviLog(String.Format("Modificati dati per iscritto {0}", tmpUser.NameAndId), cn)

                    forzaRefresh_Utenti = True
                    popolaUtenti(cn, tmpUser)

                End If

            End If

            cn.Close()

        End Using
    End Sub

    Private Sub UserFotoWebCam_Click(sender As Object, e As EventArgs) Handles UserFotoWebCam.Click
        ' Opens the webcam form for the selected member's ID. SEL_Utente must be set.
        frmWebcam1 = New frmWebcam
        frmWebcam1.n_utente = SEL_Utente.id
        frmWebcam1.ShowDialog()
    End Sub

    Private Sub txUtenti_Cerca_TextChanged(sender As Object, e As EventArgs) Handles txUtenti_Cerca.TextChanged
        If txUtenti_Cerca.Enabled Then
            ' Refilters the list while keeping the current selection. Nothing happens while the
            ' search box is disabled during editing.
            popolaUtenti(SEL_Utente)
        End If
    End Sub


    Private Sub labUtente_FileAllegati_Click(sender As Object, e As EventArgs) Handles labUtente_FileAllegati.Click

        ' Allegati_add writes this label as "N FILE". The lower-case test treats "0 FILE" as no
        ' attachments and opens the add dialog instead of Explorer.
        If labUtente_FileAllegati.Text.ToLower = "0 file" Then
            user_allegatiAdd.PerformClick()
            Exit Sub
        End If

        user_allegatiShow.PerformClick()
    End Sub

    ''' <summary>
    ''' Asks for confirmation before the delete password, so a "No" never asks for the password.
    ''' </summary>
    Private Sub DelUser_Click(sender As Object, e As EventArgs) Handles DelUser.Click
        If MessageBox.Show(
                String.Format("{0} sta per essere cancellato.{1}{2}Continuare?", SEL_Utente.NameAndId, NL, NL),
                "Conferma eliminazione..",
                MessageBoxButtons.YesNo,
                MessageBoxIcon.Exclamation
                ) = Windows.Forms.DialogResult.No Then Exit Sub

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        If Not checkPwd(adm_pwd_iscr_del) Then Exit Sub

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        Using cn = NewCN()

            ' Files and the photo are cleared only after the database delete succeeds. The log
            ' uses NameAndId still held in memory.
            If SEL_Utente.delete(cn) Then
                pictCapture.Image = Nothing

                SEL_Utente.RemoveFiles()

                ScriviLog(String.Format("Utente {0} cancellato", SEL_Utente.NameAndId), cn)

                ' Reloads the list with no member selected.
                popolaUtenti(cn, Nothing)
            End If

        End Using

    End Sub

    Private Sub Allegati_show()
        Try
            Me.Cursor = Cursors.WaitCursor

            ' Attachments live in Folder.Iscritti + ID + "\Allegati". The folder is created on
            ' demand before Explorer opens it.
            Dim Path As String = String.Format("{0}{1}\Allegati", Folder.Iscritti, SEL_Utente.id.ToString)

            If Not Directory.Exists(Path) Then
                Directory.CreateDirectory(Path)
                System.Threading.Thread.Sleep(100)
            End If

            System.Diagnostics.Process.Start("explorer.exe", Path)

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MessageBox.Show(ex.Message, "Operazione Fallita!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Copies one chosen file into the member's Allegati folder and updates the file count on the
    ''' label. Any exception resets the cursor and shows the message.
    ''' </summary>
    Private Sub Allegati_add(Optional Titolo As String = "Allega File")

        Try

            Dim Path As String = String.Format("{0}{1}\Allegati", Folder.Iscritti, SEL_Utente.id.ToString)

            If Not Directory.Exists(Path) Then
                Directory.CreateDirectory(Path)
            End If

            Dim op As New OpenFileDialog
            op.Title = Titolo
            op.ShowDialog()

            ' A cancelled dialog leaves FileName empty.
            If op.FileName = "" Then Exit Sub

            Dim fi As New FileInfo(op.FileName)

            ' The size is converted to MiB, and only files over 10 are rejected. 10,485,760 bytes
            ' gives exactly 10 and passes, while one byte more fails.
            If (fi.Length / 1024) / 1024 > 10 Then
                MessageBox.Show("La dimensione del file  non deve superare i 10 MByte",
                                "Dimensione file eccessiva!",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation
                                )
                Exit Sub
            End If

            Dim final = Path & "\" & fi.Name

            ' File.Copy is called without overwrite, so an existing file with the same name is
            ' deleted first, and only after the user confirms.
            If File.Exists(final) Then
                If MessageBox.Show(
                        "Esiste già un file allegato con lo stesso nome. Sovrascrivere?",
                        "File già presente!",
                        MessageBoxButtons.YesNo,
                        MessageBoxIcon.Exclamation
                        ) = Windows.Forms.DialogResult.No Then Exit Sub

                Me.Cursor = Cursors.WaitCursor
                File.Delete(final)
                System.Threading.Thread.Sleep(250)
                Me.Cursor = Cursors.Default

            End If

            Me.Cursor = Cursors.WaitCursor
            File.Copy(fi.FullName, final)
            Me.Cursor = Cursors.Default

            MessageBox.Show(fi.Name & vbNewLine & vbNewLine & "Allegato inserito correttamente!",
                            "Fatto!",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Information
                            )

            ' Counts every file in the folder, not just the new one, so the label reflects all
            ' attachments.
            Dim Allegati As Long = 0
            If System.IO.Directory.Exists(Path) Then
                Allegati = System.IO.Directory.GetFiles(Path).Length
            End If

            labUtente_FileAllegati.Text = Allegati.ToString & " FILE"
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MessageBox.Show(ex.Message, "Operazione Fallita!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub user_allegatiAdd_Click(sender As Object, e As EventArgs) Handles user_allegatiAdd.Click
        ' Requires a selected row; SubItems(2), the name, supplies the title prefix.
        Allegati_add(listUtenti.SelectedItems(0).SubItems(2).Text.ToUpper & " - Allega File")
    End Sub

    Private Sub user_allegatiShow_Click(sender As Object, e As EventArgs) Handles user_allegatiShow.Click
        Allegati_show()
    End Sub

    Private Sub UtentiCerca_pulisci_Click(sender As Object, e As EventArgs) Handles UtentiCerca_pulisci.Click
        txUtenti_Cerca.Text = ""
    End Sub

    Private Sub UserCertAllega_Click(sender As Object, e As EventArgs) Handles UserCertAllega.Click
        ' Certifications go through the same routine into the same Allegati folder, only with a
        ' different dialog title.
        Allegati_add(listUtenti.SelectedItems(0).SubItems(2).Text.ToUpper & " - Allega Certificazione")
    End Sub

    ''' <summary>
    ''' Needs the new-items password. The certificate form gets a fresh ia_certificato and the
    ''' selected member.
    ''' </summary>
    Private Sub UserCertAdd_Click(sender As Object, e As EventArgs) Handles UserCertAdd.Click

        If Not checkPwd(adm_pwd_iscr_newItems) Then Exit Sub

        Dim f As New frmCert_New With {.cert = New ia_certificato, .user = SEL_Utente}

        Dim esito = f.ShowDialog()

        If esito = Windows.Forms.DialogResult.OK Then

            forzaRefresh_Cert = True

            ' With BloccoCert set, the member list is also flagged for refresh.
            If APP.Settings.BloccoCert Then
                forzaRefresh_Utenti = True
            End If

            ' Labels are rebuilt only when the member tab is showing.
            If tabWellness.SelectedTab.Name = tabUtenti.Name Then
                utente_aggiornaCertificati(SEL_Utente)
            End If

        End If

    End Sub

    Private Sub linkCertNote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles linkCertNote.LinkClicked
        ' Shows the text that utente_aggiornaCertificati placed in the link's tooltip.
        MessageBox.Show(tipMain.GetToolTip(linkCertNote), "Note sulla certificazione:", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub UserCertList_Click(sender As Object, e As EventArgs) Handles UserCertList.Click
        Dim f As New frmCert_List With {.user = SEL_Utente}
        f.ShowDialog()
    End Sub

    Private Sub UserFotoFile_Click(sender As Object, e As EventArgs) Handles UserFotoFile.Click
        Dim op As New OpenFileDialog
        op.Title = "Selezionare la foto da caricare"
        op.Filter = "image|*.jpg;*.bmp;*.png"

        op.ShowDialog()

        Try
            If File.Exists(op.FileName) Then

                Dim file As New FileInfo(op.FileName)

                ' The limit is inclusive here, so a file of exactly 5 MiB is rejected. Attachments
                ' instead allow exactly 10 MiB.
                If file.Length >= (5 * 1024 * 1024) Then
                    MessageBox.Show("Selezionare un file più piccolo (max 5 MByte)", "Attenzione!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                Dim sorgente = New Bitmap(op.FileName)
                ' The source bitmap is disposed right after resizing. Only the resized copy is
                ' saved.
                Dim immagine = ResizeImage(sorgente, New Size(500, 500), True, True, 60L)
                sorgente.Dispose()

                ' A Bitmap loaded from a file keeps that file locked. Disposing the displayed
                ' image first lets SalvaFoto move and delete foto.bmp.
                If Not pictCapture.Image Is Nothing Then
                    pictCapture.Image.Dispose()
                    pictCapture.Image = Nothing
                End If

                ' Must match the path built in SalvaFoto, because the saved file is reloaded from
                ' here.
                Dim SavePath = (Folder.Iscritti & SEL_Utente.id & "\Pic\foto.bmp").Replace("\", Path.DirectorySeparatorChar)

                If SalvaFoto(immagine, SEL_Utente.id) Then
                    pictCapture.Image = New Bitmap(SavePath)
                End If

                immagine.Dispose()


            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message, "Si è verificato il seguente errore:", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub

    ''' <summary>
    ''' Saves the photo as Pic\foto.bmp under the member's folder. Returns False after showing the
    ''' error when any step throws.
    ''' </summary>
    Friend Function SalvaFoto(immagine As Bitmap, nUtente As Integer) As Boolean

        Dim SavePath = (Folder.Iscritti & nUtente & "\Pic\foto.bmp").Replace("\", Path.DirectorySeparatorChar)
        Dim dirPic = (Folder.Iscritti & nUtente & "\Pic\").Replace("\", Path.DirectorySeparatorChar)

        Try

            ' The previous photo is first copied to the first free old_N.bmp. With old_1 and old_2
            ' present, it goes to old_3. The old bitmap is disposed before the delete so the file
            ' is not locked.
            If File.Exists(SavePath) Then
                'backup foto precedente
                Dim i = 1
                Dim oldSavePath = dirPic & "old_" & i & ".bmp"

                While File.Exists(oldSavePath)
                    i = i + 1
                    oldSavePath = dirPic & "old_" & i & ".bmp"
                End While

                Dim imageOld = New Bitmap(SavePath)
                imageOld.Save(oldSavePath)
                imageOld.Dispose()
                File.Delete(SavePath)

            End If

            immagine.Save(SavePath, System.Drawing.Imaging.ImageFormat.Bmp)

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Si è verificato il seguente errore:", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    Private Sub strumenti_puliziaCartelle_Click(sender As Object, e As EventArgs) Handles strumenti_puliziaCartelle.Click

        If MessageBox.Show(
           "Tutte le cartelle create manualmente o residue da cancellazione di dati verranno eliminate." & vbNewLine & vbNewLine &
           "Procedere?",
           "Attenzione!",
           MessageBoxButtons.YesNo,
           MessageBoxIcon.Exclamation) = DialogResult.No Then Exit Sub

        ' Every subfolder of Folder.Iscritti is checked against Utenti by its name.
        Dim dirs = Directory.GetDirectories(Folder.Iscritti)
        Dim dirPics As New ArrayList

        dirPics.AddRange(dirs)

        Using cn = NewCN()

            ' A failed query also gives Nothing, so nothing is deleted when Utenti can't be read.
            If LeggiQueryScalar("SELECT COUNT(ID) FROM Utenti", cn) Is Nothing Then
                MessageBox.Show("Operazione fallita!", "Oops!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            For Each folder As String In dirs

                Try
                    ' la parte di path dopo l'ultimo separatore contiene l'ID dell'iscritto
                    Dim userId = folder.Substring(folder.LastIndexOf(Path.DirectorySeparatorChar) + 1)

                    ' Folder "42" looks up ID 42 and is deleted only if no row has that ID,
                    ' whatever its Stato. A name such as "Temp" fails Integer.Parse and its folder
                    ' is deleted. Any other error stops the whole scan.
                    Dim strSQL = String.Format("SELECT ID FROM Utenti WHERE ID = {0}", Integer.Parse(userId))


                    If LeggiQueryScalar(strSQL, cn) Is Nothing Then
                        ' cartella da cancellare.. l'iscritto non esiste
                        Directory.Delete(folder, True)
                    End If


                Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is OverflowException
                    ' non era un numero.. può esistere ma non deve essere una cartella che verrà cancellata
                    Try
                        Directory.Delete(folder, True)
                    Catch exDel As Exception
                        MessageBox.Show(exDel.Message, "Si è verificato il seguente errore:", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try

                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Si è verificato il seguente errore:", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit For

                End Try

            Next

        End Using


    End Sub

    Private Sub comboPeriodo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles comboPeriodo.SelectedIndexChanged
        ' "illimitata", in any case, disables the duration, and visibility follows the enabled
        ' state.
        If comboPeriodo.Text.ToLower = "illimitata" Then
            numDurata.Enabled = False
        Else
            numDurata.Enabled = True
        End If

        numDurata.Visible = numDurata.Enabled

    End Sub

    ''' <summary>
    ''' Four radio buttons share this handler, so a switch fires it twice. Because it only copies
    ''' Checked states, repeated calls give the same result.
    ''' </summary>
    Private Sub radioIngressi_CheckedChanged(sender As Object, e As EventArgs) _
        Handles rb_abb_ingressi_val.CheckedChanged, rb_abb_ingressi_illimitati.CheckedChanged,
                rb_abb_giorni_val.CheckedChanged, rb_abb_giorni_illimitati.CheckedChanged

        nud_abb_giorni.Enabled = rb_abb_giorni_val.Checked
        nud_abb_ingressi.Enabled = rb_abb_ingressi_val.Checked

        If groupAbbonamento.Visible Then
            AbbSalva.Enabled = True
            AbbAnnulla.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Follows the same steps as NewUser_Click: the admin password, then an unsaved-changes warning
    ''' based on the Save/Cancel buttons, then a blank subscription group.
    ''' </summary>
    Private Sub AbbNuovo_Click(sender As Object, e As EventArgs) Handles AbbNuovo.Click

        If Not checkPwd(adm_pwd_abb_new) Then Exit Sub

        If groupAbbonamento.Visible Then
            If (AbbSalva.Enabled Or AbbAnnulla.Enabled) Then
                If MessageBox.Show("Le modifiche non sono state salvate." & vbNewLine & vbNewLine &
                                   "Continuare comunque?",
                                   "Attenzione!",
                                   MessageBoxButtons.YesNo,
                                   MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.No Then Exit Sub
            End If
        End If

        popolaGroupAbbonamento(0)
        txAbbDesc.Focus()

    End Sub

End Class
