' Fills the form's editing panels for subscription plans, disciplines, members and readers. Each
' popolaGroup routine first resets its controls to default values, then picks one of two modes.
' With a zero argument (or, for members, an id of 0) it sets up a blank new record: the list is
' locked and Save is disabled. Otherwise it loads the record named by the shared selection fields
' (SEL_Abb_ID, SEL_Disc_ID, SEL_Term_ID) or the passed member, and shows the view-mode buttons.
' Overloads without a connection open one with NewCN and delegate to the connection version. Any
' exception shows a message box, hides the section through nascondi and returns False.
Imports System.Drawing.Imaging
Imports System.IO
Imports CModule.Devices
Imports CModule.Sphinx
Imports System.Net.Mail
Imports System.Management
Imports System.ComponentModel.Design.ObjectSelectorEditor
Imports System.Data.SQLite
Imports velriDex.mdlClass
Imports velriDex.mdlComune
Imports velriDex.mdlSQL
Imports velriDex.mdlSQL_Sviluppo
Imports System.Security.Cryptography
Imports System.Web
Imports System.Text.Json
Imports velriDex.mdlJson.mdlJson
Imports System.Drawing.Drawing2D
Imports CModule.Devices.devices_shared
Imports System.Drawing.Printing
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports OfficeOpenXml
Imports OfficeOpenXml.Style
Imports System.Drawing.Text
Imports System.Data.Common
Imports velriDex.mdlCrypt
Imports ToolKit

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Abbonamenti"

    ''' <summary>
    ''' nAbb only chooses between new and existing mode; the plan actually read is the one in
    ''' SEL_Abb_ID, so callers must set that field before passing a non-zero value. The connection
    ''' is passed through to the helper queries and is never reassigned here.
    ''' </summary>
    Private Function popolaGroupAbbonamento(ByRef cn As SQLiteConnection, Optional nAbb As Integer = 0) As Boolean
        Try

            ' Every field is reset first so a new plan never inherits values from the previously
            ' shown one; the existing-record branch then overwrites only what its row provides.
            txAbbDesc.Text = ""
            comboPeriodo.SelectedIndex = 1
            numDurata.Value = 1
            rb_abb_giorni_illimitati.Checked = True
            nud_abb_giorni.Value = 10
            rb_abb_ingressi_illimitati.Checked = True
            nud_abb_ingressi.Value = 1
            ckAbbMat.Checked = True
            ckAbbPom.Checked = True
            ckAbbSera.Checked = True
            radioAbb_attivo.Checked = True
            Cb_abb_archiviato.Checked = False

            ' The detail tabs stay hidden for a new plan and are shown again only after an
            ' existing plan has been loaded.
            tc_abb.Visible = False
            AbbSalva.Visible = True
            AbbAnnulla.Visible = True

            ' New-plan mode disables the list and the archive filter so the selection cannot
            ' change while the blank form is open; Cancel is the only enabled action.
            If nAbb = 0 Then
                groupAbbonamento.Text = "Nuovo piano d'abbonamento".ToUpper
                listAbbonamenti.Enabled = False
                Cb_mostra_archiviati.Enabled = False
                AbbSalva.Enabled = False
                AbbAnnulla.Enabled = True
                AbbCanc.Visible = False
                Bu_Abb_Archivia.Visible = False
                Bu_abb_blocca.Visible = False
                AbbIscritti.Visible = False
                labAbb_Stato.Visible = False
                labAbb_stato2.Visible = False


            Else

                ' The filter uses SEL_Abb_ID, not nAbb, so any non-zero nAbb loads the same
                ' selected plan.
                Dim table_abb As DataTable = FillFromDA("SELECT * FROM Abbonamenti WHERE " + "ID = " + SEL_Abb_ID.ToString, cn)

                ' With no matching row the fields keep their defaults, but the disciplines, total
                ' and view-mode setup below still run.
                If table_abb.Rows.Count > 0 Then

                    Dim row_abb As DataRow = table_abb.Rows(0)

                    ' Bloccato = 1 means locked and Stato = 0 means archived; the comparisons are
                    ' late-bound on the raw column values.
                    Dim lock As Boolean = (row_abb("Bloccato") = 1)
                    Dim arch As Boolean = (row_abb("Stato") = 0)

                    Cb_abb_archiviato.Checked = arch
                    If arch Then
                        Bu_Abb_Archivia.Text = "Disarchivia"
                    Else
                        Bu_Abb_Archivia.Text = "Archivia"
                    End If


                    ' The lock state sets the radio, the status label and the toggle button
                    ' together, so the same button performs the reverse action. Example: Bloccato
                    ' 1 and Stato 0 give "BLOCCATO [ARCHIVIATO]" in orange and a bold "Sblocca!"
                    ' button.
                    If lock Then
                        radioAbb_inattivo.Checked = True
                        labAbb_Stato.Text = String.Format("BLOCCATO{0}", If(arch, " [ARCHIVIATO]", ""))
                        labAbb_Stato.ForeColor = Color.DarkOrange
                        Bu_abb_blocca.Text = "Sblocca!"
                        Bu_abb_blocca.Image = My.Resources.Resources.play_10_16x16
                        ' A new Font is built from the current one so that only the style changes.
                        Bu_abb_blocca.Font = New System.Drawing.Font(Bu_abb_blocca.Font, FontStyle.Bold)
                    Else
                        radioAbb_attivo.Checked = True
                        labAbb_Stato.Text = String.Format("ATTIVO{0}", If(arch, " [ARCHIVIATO]", ""))
                        labAbb_Stato.ForeColor = Color.DarkGreen
                        Bu_abb_blocca.Text = "Blocca!"
                        Bu_abb_blocca.Image = My.Resources.Resources.stop_18_16x16
                        Bu_abb_blocca.Font = New System.Drawing.Font(Bu_abb_blocca.Font, FontStyle.Regular)
                    End If


                    txAbbDesc.Text = row_abb("Descrizione").ToString
                    ' Example: an archived plan with ID 5 and description "mensile" gets the title
                    ' "[ARCHIVIATO] 5: MENSILE".
                    groupAbbonamento.Text = String.Format("{0}{1}", If(arch, "[ARCHIVIATO] ", ""), row_abb("ID").ToString & ": " & row_abb("Descrizione").ToString.ToUpper)

                    ' Val_misura 0 means unlimited, 1 days and 2 months; Val_qnt is read only for
                    ' 1 and 2. Any other value leaves the default period picked earlier.
                    Select Case row_abb("Val_misura")
                        Case 0
                            comboPeriodo.Text = "Illimitata"
                        Case 1
                            comboPeriodo.Text = "Giorni"
                            numDurata.Value = row_abb("Val_qnt")
                        Case 2
                            comboPeriodo.Text = "Mesi"
                            numDurata.Value = row_abb("Val_qnt")
                    End Select

                    ' A MaxGiorni of 0 means unlimited days. Any other value goes into the
                    ' NumericUpDown, which throws if the value is outside its Minimum–Maximum
                    ' range; the catch block then hides the panel.
                    If row_abb("MaxGiorni") = 0 Then
                        rb_abb_giorni_illimitati.Checked = True
                    Else
                        rb_abb_giorni_val.Checked = True
                        nud_abb_giorni.Value = row_abb("MaxGiorni")
                    End If

                    ' Same rule for entries: 0 means unlimited, otherwise the count is shown,
                    ' subject to the same range check.
                    If row_abb("Ingressi") = 0 Then
                        rb_abb_ingressi_illimitati.Checked = True
                    Else
                        rb_abb_ingressi_val.Checked = True
                        nud_abb_ingressi.Value = row_abb("Ingressi")
                    End If

                    ' ia_tz is built from the stored integer, and its mat, pom and sera flags
                    ' drive the three time-slot checkboxes.
                    Dim zona As New ia_tz(CInt(row_abb("TimeZone")))


                    ckAbbMat.Checked = zona.mat
                    ckAbbPom.Checked = zona.pom
                    ckAbbSera.Checked = zona.sera


                End If

                ' The linked disciplines load on the same open connection.
                popolaAbb_discipline(cn)

                tc_abb.Visible = True

                ' The plan's total amount is computed for SEL_Abb_ID and shown after the currency
                ' symbol in valuta.Selected.
                Dim importoTot As Double = calcolaImportoTot(cn, SEL_Abb_ID)

                labAbb_totImporto.Text = String.Format("{0} {1}", valuta.Selected, scriviDecimali(CStr(importoTot)))


                ' View mode re-enables the list and filter, disables Save and Cancel until an edit
                ' occurs, and shows the buttons that act on an existing plan.
                listAbbonamenti.Enabled = True
                Cb_mostra_archiviati.Enabled = True
                AbbSalva.Enabled = False
                AbbAnnulla.Enabled = False
                AbbCanc.Visible = True
                Bu_abb_blocca.Visible = True
                Bu_Abb_Archivia.Visible = True
                AbbIscritti.Visible = True
                labAbb_Stato.Visible = True
                labAbb_stato2.Visible = True
            End If

            groupAbbonamento.Visible = True


            Return True
        Catch ex As Exception
            ' Returning False after hiding the section lets the caller know the panel could not be
            ' loaded.
            MessageBox.Show(ex.Message, "Si è verificato il seguente errore:", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.nascondi("abb")
            Return False
        End Try

    End Function
#End Region

#Region "Discipline"
    ''' <summary>
    ''' Opens its own connection, which the Using block disposes after the delegated call returns.
    ''' </summary>
    Private Function popolaGroupDisciplina(Optional nDisc As Integer = 0) As Boolean

        Using cn As SQLiteConnection = NewCN()
            Return popolaGroupDisciplina(cn, nDisc)
        End Using

    End Function
    ''' <summary>
    ''' As with plans, nDisc only selects the mode; the discipline read is the one in SEL_Disc_ID.
    ''' </summary>
    Private Function popolaGroupDisciplina(ByRef cn As SQLiteConnection, Optional nDisc As Integer = 0) As Boolean
        Try

            txDiscDesc.Text = ""
            ' A new discipline starts with a random icon. Random.Next(Count) yields 0 to Count−1.
            ' If the image list were empty, Next(0) would return 0 and the indexer would throw,
            ' which the catch block handles.
            Dim nIco As Integer = New Random().Next(listaIco.Images.Count)
            pictDiscSel.Image = listaIco.Images(nIco)
            ' The chosen icon index is kept in Tag next to the image. For an existing discipline,
            ' Tag receives the Ico column value instead.
            pictDiscSel.Tag = nIco.ToString

            discSalva.Visible = True
            discAnnulla.Visible = True

            ' A new discipline has no linked plans or members, so both groups are hidden.
            If nDisc = 0 Then
                groupDisciplina.Text = "Nuova disciplina".ToUpper
                listDiscipline.Enabled = False
                discSalva.Enabled = False
                discAnnulla.Enabled = True
                discCanc.Visible = False
                groupDiscAbb.Visible = False
                groupDiscUtenti.Visible = False

            Else
                Dim tbDisc As DataTable = FillFromDA("SELECT * FROM Discipline WHERE " + "ID = " + SEL_Disc_ID.ToString, cn)

                If tbDisc.Rows.Count > 0 Then

                    Dim rowDisc As DataRow = tbDisc.Rows(0)
                    groupDisciplina.Text = rowDisc("ID").ToString & ": " & rowDisc("Descrizione").ToString.ToUpper
                    txDiscDesc.Text = rowDisc("Descrizione").ToString
                    ' The stored Ico value is used as an index into listaIco; an index outside the
                    ' list throws and is caught below.
                    pictDiscSel.Image = listaIco.Images(rowDisc("Ico"))
                    pictDiscSel.Tag = rowDisc("Ico")
                    discSalva.Enabled = False
                    discAnnulla.Enabled = False
                    discCanc.Visible = True
                    ' The list is cleared before refilling so repeated loads do not pile up items.
                    listDiscAbb.Items.Clear()

                    ' Only plans linked through Link_DiscAbb whose Stato is not 2 are listed. Each
                    ' item's Name holds the plan id for lookup, and its Text holds the
                    ' description.
                    Dim t2 As DataTable = FillFromDA("SELECT * FROM Link_DiscAbb INNER JOIN Abbonamenti ON Link_DiscAbb.idAbb = Abbonamenti.ID WHERE Abbonamenti.Stato <> 2 AND Link_DiscAbb.idDisc = " & SEL_Disc_ID.ToString, cn)

                    groupDiscAbb.Visible = True

                    For Each r As DataRow In t2.Rows
                        Dim l As New ListViewItem
                        l.Name = r("idAbb").ToString
                        l.Text = r("Descrizione").ToString
                        l.ImageIndex = 1
                        listDiscAbb.Items.Add(l)
                    Next

                    labDisc_nAbb.Text = "Abbonamenti: " & (0 + listDiscAbb.Items.Count).ToString

                    '*************************************************

                    listDiscUtenti.Items.Clear()

                    ' DISTINCT lists a member once even when several active subscriptions
                    ' (Link_UserAbb.Stato = 1) link them to this discipline. Members with Stato 2
                    ' are excluded.
                    Dim t1 As DataTable = FillFromDA("SELECT DISTINCT Link_UserDisc.idUser, Utenti.Cognome, Utenti.Nome, Utenti.Sesso" _
                                                     & " FROM (Link_UserDisc INNER JOIN Utenti ON Link_UserDisc.idUser = Utenti.ID) INNER JOIN Link_UserAbb ON Link_UserDisc.idUserAbb = Link_UserAbb.Id" _
                                                     & " WHERE Utenti.Stato <> 2 AND Link_UserDisc.idDisc = " & SEL_Disc_ID _
                                                     & " AND Link_UserAbb.Stato = 1", cn)

                    If t1.Rows.Count > 0 Then

                        For Each r As DataRow In t1.Rows
                            ' checkVal_User adds a further check, and only a positive result adds
                            ' the member. Example: three rows where one returns 0 produce two
                            ' items and "Iscritti: 2".
                            Dim valido As Integer = checkVal_User(cn, CInt(r("idUser")), SEL_Disc_ID)
                            If valido > 0 Then
                                Dim l As New ListViewItem

                                l.Name = r("idUser").ToString
                                l.Text = r("Cognome").ToString & " " & r("Nome").ToString

                                ' Sex is lower-cased before matching: "m" gets icon 1, "f" icon 2,
                                ' and anything else, including empty, icon 0.
                                Select Case r("Sesso").ToString.ToLower
                                    Case "m"
                                        l.ImageIndex = 1
                                    Case "f"
                                        l.ImageIndex = 2
                                    Case Else
                                        l.ImageIndex = 0
                                End Select

                                listDiscUtenti.Items.Add(l)
                            End If
                        Next
                    End If

                    ' The count reflects only members that passed checkVal_User, not all rows
                    ' returned by the query.
                    labDisc_nIscritti.Text = "Iscritti: " & (0 + listDiscUtenti.Items.Count).ToString

                    groupDiscUtenti.Visible = True

                End If

            End If

            groupDisciplina.Visible = True

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Si è verificato il seguente errore:", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.nascondi("disc")
            Return False
        End Try


    End Function

#End Region

#Region "Utenti"
    ''' <summary>
    ''' Opens a connection for the duration of the load and disposes it afterwards.
    ''' </summary>
    Private Function popolaGroupUtente(Optional user As ia_user = Nothing) As Boolean
        Using cn As SQLiteConnection = NewCN()
            Return popolaGroupUtente(cn, user)
        End Using
    End Function

    ''' <summary>
    ''' Unlike the other panels, the mode comes from the member object itself. Nothing is replaced
    ''' by a new ia_user, and an id of 0 selects new-record mode. The Stopwatch only feeds the DEBUG
    ''' timing output.
    ''' </summary>
    Private Function popolaGroupUtente(ByRef cn As SQLiteConnection, Optional user As ia_user = Nothing) As Boolean

        Dim sw As New Stopwatch
        sw.Start()

        If user Is Nothing Then user = New ia_user

        Try

            txUserNome.Text = ""
            txUserCognome.Text = ""
            cUserSesso.SelectedIndex = 0
            ' The birth date is reset to 1 January 1900 as a placeholder, since a date picker
            ' cannot be left empty.
            dUserNascita.Value = New Date(1900, 1, 1)
            txUserCF.Text = ""
            txUserNaz.Text = ""
            txUserMail.Text = ""
            txUserProv.Text = ""
            txUserCap.Text = ""
            txUserCitta.Text = ""
            txUserIndirizzo.Text = ""
            txUserTel1.Text = ""
            txUserTel2.Text = ""
            txUserCard.Text = ""
            txUserPsw.Text = ""
            txUserComune.Text = ""
            txUserProvNascita.Text = ""
            lab_UserImportoSospeso.Visible = False

            ' Fingerprint registration is offered only for a member that already has an id.
            User_regFP.Visible = (user.id > 0)

            UserSalva.Visible = True
            UserAnnulla.Visible = True

            pictCapture.Image = Nothing

            'tab bio
            tabUser_all.TabPages.Remove(tabUser_bio)
            ' Tag remembers which member was last shown. The first tab is reselected only when a
            ' different member loads, so reloading the same member keeps the current tab. Example:
            ' Tag "12" and user 12 keep the tab; user 15 resets it to index 0.
            If user.id.ToString <> tabUser_all.Tag.ToString Then tabUser_all.SelectedIndex = 0
            tabUser_all.Tag = user.id.ToString

            'Carico pagine utente e azzero controlli
            If user.id = 0 Then 'NUOVO RECORD
                ' New-member mode locks search and the list, and hides every action that needs a
                ' saved member id.
                txUtenti_Cerca.Enabled = False
                UtentiCerca_pulisci.Enabled = False
                lab_pUtente.Text = "Nuova iscrizione..."
                listUtenti.Enabled = False
                UserAnnulla.Enabled = True
                UserSalva.Enabled = False
                UserAbbAdd.Visible = False
                UserPagAdd.Visible = False
                Btn_iscritto_pdf.Visible = False
                UserAddRecord.Visible = False
                UserBlocca.Visible = False
                UserNote.Visible = False
                DelUser.Visible = False
                UserAccessi.Visible = False
                UserFotoWebCam.Enabled = False
                UserFotoFile.Enabled = False
                labUtente_FileAllegati.Text = "0 FILE"

                ' Certificates are refreshed for the empty member too, and the discipline and
                ' subscription views are emptied below.
                utente_aggiornaCertificati(user)

                flp_user_disc.Controls.Clear()
                listUser_Abb.Items.Clear()

                ' These panels stay disabled until the member exists, because they all depend on
                ' the member id.
                pIscrizione.Enabled = False
                pUser_Abb.Enabled = False
                pCertificato.Enabled = False
                pAllegati.Enabled = False

                sw.Stop()
                If DEBUG Then Console.WriteLine($"Caricamento interfaccia nuovo utente: {sw.ElapsedMilliseconds} millisec")

            Else 'record esistente

                'Creazione path per foto
                If Not Directory.Exists(Folder.Iscritti & user.id) Then
                    ' Each member gets a folder named by id under Folder.Iscritti, with Pic and
                    ' Allegati subfolders. Missing folders are created on every load of an
                    ' existing member.
                    Directory.CreateDirectory(Folder.Iscritti + user.id.ToString)
                End If
                If Not Directory.Exists(Folder.Iscritti & user.id & "\Pic\") Then
                    Directory.CreateDirectory(Folder.Iscritti + user.id.ToString + "\Pic\")
                End If
                If Not Directory.Exists(Folder.Iscritti & user.id & "\Allegati\") Then
                    Directory.CreateDirectory(Folder.Iscritti + user.id.ToString + "\Allegati\")
                End If

                ' The header comes from sub-item 2 (the name) of the first selected row in listUtenti, so an
                ' existing user can only be loaded while a row there is selected. With none
                ' selected, the index throws and the panel is hidden.
                lab_pUtente.Text = listUtenti.SelectedItems(0).SubItems(2).Text.ToUpper
                ' Every field is copied from the ia_user object, not from the database.
                txUserCognome.Text = user.cognome.ToString
                txUserNome.Text = user.nome.ToString
                dUserNascita.Value = user.nascita
                txUserNaz.Text = user.nazione.ToString
                cUserSesso.Text = user.sesso.ToString
                txUserIndirizzo.Text = user.indirizzo.ToString
                txUserCitta.Text = user.citta.ToString
                txUserProv.Text = user.prov.ToString
                txUserCap.Text = user.cap.ToString
                txUserTel1.Text = user.tel1.ToString
                txUserTel2.Text = user.tel2.ToString
                txUserMail.Text = user.email.ToString
                txUserCard.Text = user.card.ToString
                txUserPsw.Text = user.psw.ToString
                txUserCF.Text = user.cf.ToString
                txUserComune.Text = user.comuneNascita.ToString
                txUserProvNascita.Text = user.provNascita.ToString

                listUtenti.Enabled = True
                UserAnnulla.Enabled = False
                UserSalva.Enabled = False
                txUtenti_Cerca.Enabled = True
                UtentiCerca_pulisci.Enabled = True
                UserAddRecord.Visible = True
                UserAbbAdd.Visible = True
                UserPagAdd.Visible = True
                Btn_iscritto_pdf.Visible = True

                ' For members, stato 0 means blocked. This is the opposite of the plans, where
                ' Bloccato = 1 means locked. A blocked member's header gets " - UTENTE BLOCCATO!!"
                ' plus extra1 in parentheses when it is not empty.
                If user.stato = 0 Then
                    UserBlocca.Text = "Sblocca!"
                    UserBlocca.Image = My.Resources.Resources.play_10_16x16
                    ' The font is recreated only when the bold state actually differs.
                    If UserBlocca.Font.Bold = False Then UserBlocca.Font = New System.Drawing.Font(UserBlocca.Font, FontStyle.Bold)
                    lab_pUtente.Text &= " - UTENTE BLOCCATO!!"
                    Dim extra As String = user.extra1.ToString
                    If extra.Length > 0 Then
                        lab_pUtente.Text &= " (" & extra & ")"
                    End If
                Else
                    UserBlocca.Text = "Blocca!"
                    UserBlocca.Image = My.Resources.Resources.stop_18_16x16
                    If UserBlocca.Font.Bold = True Then UserBlocca.Font = New System.Drawing.Font(UserBlocca.Font, FontStyle.Regular)
                End If

                UserBlocca.Visible = True
                DelUser.Visible = True
                UserAccessi.Visible = True
                UserNote.Visible = True
                ' The Notes button turns bold when Note1 holds any non-blank text, signalling that
                ' notes exist.
                If Not String.IsNullOrWhiteSpace(user.Note1) Then
                    UserNote.Font = New System.Drawing.Font(UserNote.Font, FontStyle.Bold)
                Else
                    UserNote.Font = New System.Drawing.Font(UserNote.Font, FontStyle.Regular)
                End If

                UserFotoWebCam.Enabled = True
                UserFotoFile.Enabled = True

                Try
                    ' Backslashes are swapped for the platform separator. The empty Catch below
                    ' means an unreadable photo just leaves the picture blank instead of aborting
                    ' the load.
                    Dim pic As String = (Folder.Iscritti + user.id.ToString + "\Pic\foto.bmp").Replace("\", IO.Path.DirectorySeparatorChar)
                    If File.Exists(pic) Then pictCapture.Image = New Bitmap(pic)

                Catch ex As Exception

                End Try

                'Caricamento schede paralleli
                popolaUser_bio(user)
                ' The parallel tabs load in sequence: bio, then subscriptions and disciplines,
                ' then certificates.
                popolaUser_AbbDisc(user)
                utente_aggiornaCertificati(user)

                ' The attachment count covers only files directly inside Allegati; it stays 0 if
                ' the folder is missing.
                Dim nFile As Long = 0
                Dim path As String = Folder.Iscritti & user.id & "\Allegati"

                If Directory.Exists(path) Then
                    nFile = Directory.GetFiles(path).Length
                End If

                labUtente_FileAllegati.Text = nFile.ToString & " FILE"

                ' The member-dependent panels are enabled only in this branch, after the member's
                ' data has been loaded.
                pIscrizione.Enabled = True
                pUser_Abb.Enabled = True
                pCertificato.Enabled = True
                pAllegati.Enabled = True

                popolaUser_Iscrizione(user) 'qui viene caricato anche l'id della prima iscrizione

                sw.Stop()
                If DEBUG Then Console.WriteLine($"Caricamento interfaccia utente {user.id}: {sw.ElapsedMilliseconds} milisec")
            End If

            pUtente.Visible = True

            ' tmpUser is set only on success, because an exception jumps straight to the Catch. A
            ' new member stores the fresh empty instance.
            tmpUser = user

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Si è verificato il seguente errore:", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.nascondi("user")
            Return False
        End Try

    End Function

#End Region


#Region "Reader"

    ''' <summary>
    ''' Wraps the connection overload with a connection that is disposed on return.
    ''' </summary>
    Private Function popolaGroupLettore(Optional nTerm As Integer = 0) As Boolean
        Using cn As SQLiteConnection = NewCN()
            Return popolaGroupLettore(cn, nTerm)
        End Using
    End Function

    ''' <summary>
    ''' nTerm only selects the mode; the reader loaded is SEL_Term_ID.
    ''' </summary>
    Private Function popolaGroupLettore(ByRef cn As SQLiteConnection, Optional nTerm As Integer = 0) As Boolean
        Try

            ' A new reader starts with a prefilled address and port, serial mode checked and USB
            ' disabled.
            txTermNome.Text = ""
            txTermIp.Text = "192.168.0.218"
            nTermPorta.Value = 5010
            rTerm_USB.Enabled = False
            cTermTipo.SelectedIndex = 1
            cTerm_ComPort.SelectedIndex = 2
            rTerm_RS232.Enabled = True
            rTerm_RS232.Checked = True

            TermSalva.Visible = True
            TermAnnulla.Visible = True
            groupLettoreSel.Visible = False
            nMinSec.Value = 1
            ' The backup button and the delay control stay hidden until the reader type shows they
            ' apply.
            BackupFP.Visible = False
            lM3MinSec.Visible = False
            nMinSec.Visible = False

            ' New-reader mode locks the list and hides the discipline group, since no reader id
            ' exists yet.
            If nTerm = 0 Then
                groupLettore.Text = "Nuovo lettore..."
                listLettori.Enabled = False
                TermAnnulla.Enabled = True
                TermSalva.Enabled = False
                groupTerm_Disc.Visible = False
                bu_usb_net_set.Enabled = False


            Else

                ' The device is read through w_device. Fields are filled only when its stato is
                ' non-zero, but the discipline list below loads either way.
                Dim rd As New w_device(cn, SEL_Term_ID)

                If Not rd.stato = 0 Then

                    groupLettore.Text = rd.Desc
                    txTermNome.Text = rd.Desc
                    SelectComboValue(cTermTipo, rd.Type)


                    ' Mode 1 is LAN (address and port), 3 is serial (address used as the COM port
                    ' name) and 2 is USB. Any other mode keeps the default serial choice.
                    Select Case rd.Mode
                        Case 1
                            rTerm_LAN.Checked = True
                            txTermIp.Text = rd.addr
                            nTermPorta.Value = rd.port

                        Case 3
                            rTerm_RS232.Checked = True
                            cTerm_ComPort.Text = rd.addr

                        Case 2
                            rTerm_USB.Checked = True

                    End Select

                    ' The USB network-setup button is shown only when USB mode is checked.
                    bu_usb_net_set.Visible = rTerm_USB.Checked
                    ' The delay is always copied, though its control is shown only for type 10.
                    nMinSec.Value = rd.delay
                    BackupFP.Visible = False

                    ' The type picks the picture and model label; firmware and clock read "/".
                    ' Type 10 also shows the delay control and type 6 the fingerprint backup
                    ' button. Unknown types enable the port field and clear the picture.
                    Select Case rd.Type
                        Case 10
                            pictLettore.Image = My.Resources.Resources.m3_200
                            lTermMod.Text = "lanneVex M3"
                            lTermFW.Text = "/"
                            lTermOrario.Text = "/"
                            lM3MinSec.Visible = True
                            nMinSec.Visible = True
                        Case 6
                            pictLettore.Image = My.Resources.Resources.i955
                            lTermMod.Text = "lanneVex i955-V2"
                            lTermFW.Text = "/"
                            lTermOrario.Text = "/"
                            BackupFP.Visible = True
                        Case 7
                            pictLettore.Image = My.Resources.Resources.m5
                            lTermMod.Text = "lanneVex M6"
                            lTermFW.Text = "/"
                            lTermOrario.Text = "/"
                        Case 9
                            pictLettore.Image = My.Resources.Resources.m6p_200
                            lTermMod.Text = "lanneVex M6-PRO"
                            lTermFW.Text = "/"
                            lTermOrario.Text = "/"
                        Case 12
                            pictLettore.Image = My.Resources.Resources.m4p_200
                            lTermMod.Text = "lanneVex M4-PRO"
                            lTermFW.Text = "/"
                            lTermOrario.Text = "/"
                        Case 15
                            pictLettore.Image = My.Resources.Resources.m4p_200
                            lTermMod.Text = "lanneVex M4-XP"
                            lTermFW.Text = "/"
                            lTermOrario.Text = "/"
                        Case 16
                            pictLettore.Image = My.Resources.Resources.m6p_200
                            lTermMod.Text = "lanneVex M6-XP"
                            lTermFW.Text = "/"
                            lTermOrario.Text = "/"
                        Case Else
                            nTermPorta.Enabled = True
                            pictLettore.Image = Nothing
                    End Select

                    ' Serial is allowed only when the selected type item's value is 10, read
                    ' late-bound from the combo item. Example: type 6 disables serial.
                    rTerm_RS232.Enabled = (cTermTipo.SelectedItem.value = 10)
                    ' USB is allowed only for types contained in devList_AV.
                    rTerm_USB.Enabled = devList_AV.Contains(rd.Type)

                    ' A sync value of 0 marks the reader as not initialised, which disables backup
                    ' and locking.
                    If rd.sync = 0 Then
                        lTermStato.Text = "NON INIZIALIZZATO"
                        lTermStato.ForeColor = Color.DarkOrange
                        BackupFP.Enabled = False
                        TermLock.Enabled = False
                    Else
                        lTermStato.Text = "INIZIALIZZATO CORRETTAMENTE"
                        lTermStato.ForeColor = Color.DarkGreen
                        BackupFP.Enabled = True
                        TermLock.Enabled = True
                    End If

                    groupLettoreSel.Visible = True

                End If

                ' The reader's disciplines load on the same connection, even when w_device
                ' returned stato 0.
                popolaTerm_Disc(cn, SEL_Term_ID)
                groupTerm_Disc.Visible = True

                TermAnnulla.Enabled = False
                TermSalva.Enabled = False
            End If


            groupLettore.Visible = True

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Si è verificato il seguente errore:", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.nascondi("term")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Opens and disposes its own connection, returning the connection overload's result as Object.
    ''' </summary>
    Friend Function popolaTerm_Disc(nTerm As Integer) As Object
        Using cn As SQLiteConnection = NewCN()
            Return popolaTerm_Disc(cn, nTerm)
        End Using
    End Function

#End Region


End Class
