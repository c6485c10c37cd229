' Builds a one-day PDF report from SQLite queries with iTextSharp and opens it in the default
' viewer. The report has three tables: entries grouped into morning, afternoon and evening bands,
' payments, and subscriptions expiring on the day. The remaining handlers open password-checked
' dialogs, lay out the wellness tab on resize and run debug helpers. Two background workers set
' the shared sync_Term to the terminal they work on and reset it to 0 when they finish. term_setTZ
' opens its own connection and hands it to the overload that takes one.
Imports System.ComponentModel
Imports System.Data.SQLite
Imports System.IO
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.pdf.draw

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Pdf Stampe"

    ''' <summary>
    ''' Returns True only after the document is closed and handed to the viewer. Any exception on
    ''' the way is caught below, where the cursor is restored, the file stream is disposed and False
    ''' is returned. cn is only read here, by the query helpers.
    ''' </summary>
    Private Function pdf_today(giorno As Date, ByRef cn As SQLiteConnection) As Boolean

        'User
        Dim userName$

        'Abb
        Dim abbDscr$

        Dim dtTMP As DataTable

        ' Starts as False, so any path that leaves through the Catch reports failure.
        pdf_today = False

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        Dim fs As FileStream = Nothing

        Try

            ' The file name is Folder.Tmp, then "g", the current date as yyyyMMdd, "_", five
            ' random letters and ".pdf". It uses Today, not giorno, so a report for an earlier day
            ' still carries the date it was printed.
            Dim pName = String.Format("{0}g", Folder.Tmp) &
                        Format(Today, "yyyyMMdd") & "_"

            Dim dr As DataRow

            Dim gen As New Random()

            Dim i As Integer

            For i = 1 To 5
                ' Random.Next excludes its upper bound, so each code is 65 to 90, which is an
                ' uppercase letter A to Z.
                pName = pName & ChrW(gen.Next(65, 91))
            Next

            pName = pName & ".pdf"

            Dim sqlIN$

            Dim paragrafo_phrase As Phrase
            Dim paragrafo As Paragraph

            Dim tabella As PdfPTable

            Dim nome_logo As Image
            Dim cella As PdfPCell

            Dim separ As draw.LineSeparator
            Dim barGrigia As iTextSharp.text.Chunk

            Dim doc As Document

            Dim evento As pdfToday

            Dim wri As PdfWriter

            'Crea un separatore
            separ = New draw.LineSeparator()
            separ.LineWidth = 0.5

            'Crea un chunk separatore
            barGrigia = New Chunk("X", New iTextSharp.text.Font(iTextSharp.text.Font.HELVETICA, 9, iTextSharp.text.Font.BOLD))

            'Apre documento 
            doc = New Document(PageSize.A4, 10, 10, 10, 10)

            'Apre Writer 
            fs = New FileStream(pName, FileMode.Create)
            ' The writer binds the document to the file stream, so it must exist before doc.Open.
            wri = PdfWriter.GetInstance(doc, fs)

            'Instanzio la classe contenente il Titolo che voglio sia sul tutte le pagine 
            evento = New pdfToday()

            'In questa riga carico un oggetto personalizzato come riferimento dell'evento sulla generazione di pagine del documento 
            wri.PageEvent = evento

            'Apro il documento 
            doc.Open()

            'Mi creo un oggetto PdfContentByte per gestire il testo libero che posso inserire in qualsiasi posizione della pagina 
            Dim cb As PdfContentByte
            ' cb takes the writer's under-content layer for free positioning; the code below adds
            ' everything through doc.Add.
            cb = wri.DirectContentUnder

            Dim userCell = ""

            doc.Add(separ)


            paragrafo = New Paragraph("RAPPORTO GIORNALIERO del " & Format(giorno, "dd/MM/yyyy"), New iTextSharp.text.Font(iTextSharp.text.Font.HELVETICA, 10, iTextSharp.text.Font.BOLD, BaseColor.BLUE))
            paragrafo.SpacingAfter = 7
            doc.Add(paragrafo)

            doc.Add(separ)

            ' Each entry takes 2 + 5 + 1 (image) + 12 = 20 of the 60 columns, so a row holds three
            ' entries side by side. fasciaBLK is the slot (1 to 3) that the next entry will fill.
            tabella = New PdfPTable(60)
            tabella.WidthPercentage = 100
            tabella.SpacingBefore = 15.0F
            tabella.SpacingAfter = 15.0F

            Dim fasciaOLD, fasciaNEW As Short
            Dim fasciaBLK As Short

            ' fasciaOLD is the band whose header is already written: 1 morning, 2 afternoon, 3
            ' evening. It starts at 1 because the morning header is added unconditionally just
            ' below.
            fasciaOLD = 1
            fasciaBLK = 1

            'GESTIONE Fascia MATTINA
            cella = New PdfPCell(New Phrase("INGRESSI MATTUTINI (entro le 12:00)", New iTextSharp.text.Font(iTextSharp.text.Font.HELVETICA, 9, iTextSharp.text.Font.BOLD, BaseColor.BLUE)))
            cella.Colspan = 60
            tabella.AddCell(cella)
            '''fine GESTIONE fasce

            dtTMP = FillFromDA("SELECT l.ID, l.Descrizione, u.Cognome, u.Nome, u.Sesso, a.DataOra " &
                               "FROM (Utenti u INNER JOIN Accessi a ON u.ID = a.idUser) LEFT OUTER JOIN Lettori l ON a.idTerm = l.ID " &
                               "WHERE date(DataOra) = date(@giorno) " &
                               "And a.Stato <> 2 AND u.Stato <> 2 " &
                               "ORDER BY a.DataOra", cn, giorno)

            ' Rows come ordered by DataOra, so the band can only stay the same or rise, and each
            ' header is written once.
            For Each dr In dtTMP.Rows

                userName = CStr(dr.Item("Cognome").ToString & " " & dr.Item("Nome").ToString)
                ' Names longer than 27 characters keep their first 26, trimmed, plus "..". A
                ' 30-character name therefore prints as at most 28 characters.
                If userName.Length > 27 Then userName = Trim(userName.Substring(0, 26)) & ".."

                Dim term_id, term_name As String, ingressoTime As Date, ingressoSTR As String
                term_id = dr.Item("ID").ToString
                term_name = dr.Item("Descrizione").ToString
                ' An empty Descrizione means no reader matched through the LEFT OUTER JOIN, so the
                ' entry is labelled as manual. Longer reader names are cut to 7 characters plus
                ' "..", giving for example "3 (Ingress..)" for reader 3 named "Ingresso Nord".
                If term_name.Length > 0 Then
                    If term_name.Length > 8 Then term_name = Trim(term_name.Substring(0, 7)) & ".."
                    term_id = term_id & " (" & term_name & ")"
                Else
                    term_id = "[Ins.Manuale]"
                End If
                ingressoTime = CDate(dr.Item("DataOra"))
                ingressoSTR = Format(ingressoTime, "HH:mm")

                ' The three ranges cover every hour. 11:59 gives band 1, 12:00 to 17:59 give band
                ' 2, and 18:00 gives band 3.
                Select Case ingressoTime.Hour
                    Case Is < 12
                        'Mattina
                        fasciaNEW = 1
                    Case 12 To 17
                        'Pomeriggio
                        fasciaNEW = 2
                    Case Is > 17
                        'Sera
                        fasciaNEW = 3
                End Select

                ' Before a new band header, the current row is padded with empty 20-column cells.
                ' With slot 2 pending, two blanks are added (2 to 3, 3 to 1), so the header starts
                ' on a clean row.
                If fasciaOLD < fasciaNEW Then
                    'Cambio fascia:

                    'FINISCI RIGA CORRENTE
                    Do Until fasciaBLK = 1
                        cella = New PdfPCell() : cella.Colspan = 20
                        tabella.AddCell(cella)
                        If fasciaBLK = 3 Then
                            fasciaBLK = 1
                        Else
                            fasciaBLK += 1
                        End If
                    Loop

                    '''Qui va l'orario della nuova fascia
                    Select Case fasciaOLD
                        ' Going from morning straight to evening also writes the afternoon header,
                        ' so the empty afternoon section still shows. Headers for bands with no
                        ' later entries are never written.
                        Case 1
                            cella = New PdfPCell(New Phrase("INGRESSI POMERIDIANI (12:00 - 18:00)", New iTextSharp.text.Font(iTextSharp.text.Font.HELVETICA, 9, iTextSharp.text.Font.BOLD, BaseColor.BLUE)))
                            cella.Colspan = 60
                            tabella.AddCell(cella)
                            If fasciaNEW = 3 Then
                                cella = New PdfPCell(New Phrase("INGRESSI SERALI (oltre le 18:00)", New iTextSharp.text.Font(iTextSharp.text.Font.HELVETICA, 9, iTextSharp.text.Font.BOLD, BaseColor.BLUE)))
                                cella.Colspan = 60
                                tabella.AddCell(cella)
                            End If
                        Case Else
                            cella = New PdfPCell(New Phrase("INGRESSI SERALI (oltre le 18:00)", New iTextSharp.text.Font(iTextSharp.text.Font.HELVETICA, 9, iTextSharp.text.Font.BOLD, BaseColor.BLUE)))
                            cella.Colspan = 60
                            tabella.AddCell(cella)
                    End Select


                    ' Recording the new band stops the header from repeating for the following
                    ' entries of the same band.
                    fasciaOLD = fasciaNEW
                End If

                ' Sesso is compared in lower case; any value other than m or f, including empty,
                ' uses image 9 of userAbbIco.
                Select Case dr.Item("Sesso").ToString.ToLower
                    Case "m"
                        nome_logo = Image.GetInstance(ImgBytes(userAbbIco.Images(10), Imaging.ImageFormat.Png)) 'M (2) - NO CERC
                    Case "f"
                        nome_logo = Image.GetInstance(ImgBytes(userAbbIco.Images(11), Imaging.ImageFormat.Png)) 'F (2) - NO CERC
                    Case Else
                        nome_logo = Image.GetInstance(ImgBytes(userAbbIco.Images(9), Imaging.ImageFormat.Png)) 'U (2) - NO CERC
                End Select

                cella = New PdfPCell(New Phrase(ingressoSTR, New iTextSharp.text.Font(iTextSharp.text.Font.HELVETICA, 6)))
                cella.Colspan = 2
                tabella.AddCell(cella)

                cella = New PdfPCell(New Phrase(term_id, New iTextSharp.text.Font(iTextSharp.text.Font.HELVETICA, 6)))
                cella.Colspan = 5
                tabella.AddCell(cella)

                ' An image added directly takes a single column, which completes the 20-column
                ' block of the entry.
                tabella.AddCell(nome_logo)

                cella = New PdfPCell(New Phrase(userName, New iTextSharp.text.Font(iTextSharp.text.Font.HELVETICA, 6)))
                cella.Colspan = 12
                tabella.AddCell(cella)

                ' The slot cycles 1, 2, 3, 1, so after every third entry a table row is complete.
                fasciaBLK += 1 : If fasciaBLK > 3 Then fasciaBLK = 1
            Next

            ''Aggiunge le celle vuote finali
            Do Until fasciaBLK = 1
                cella = New PdfPCell() : cella.Colspan = 20
                tabella.AddCell(cella)
                If fasciaBLK = 3 Then
                    fasciaBLK = 1
                Else
                    fasciaBLK += 1
                End If
            Loop

            doc.Add(tabella)

            ' Each payment row fills 4 + 1 + 2 + 6 + 7 = 20 columns.
            tabella = New PdfPTable(20)
            tabella.WidthPercentage = 100
            tabella.SpacingBefore = 15.0F
            tabella.SpacingAfter = 15.0F

            cella = New PdfPCell(New Phrase("INCASSI", New iTextSharp.text.Font(iTextSharp.text.Font.HELVETICA, 9, iTextSharp.text.Font.BOLD, BaseColor.BLUE)))
            cella.Colspan = 20 : tabella.AddCell(cella)

            Dim paga$, extra$
            paga = "" : extra = ""


            dtTMP = FillFromDA("SELECT p.*, u.Cognome || ' ' || u.Nome AS NomeUtente " &
                               "FROM Pagamenti p INNER JOIN Utenti u ON p.idUser = u.ID WHERE" &
                               " date(p.DataPag) = date(@giorno) " &
                               "And p.Stato <> 2 AND u.Stato <> 2 " &
                               "ORDER BY u.Cognome, u.Nome", cn, giorno)

            For Each dr In dtTMP.Rows

                ' CosaPag 1 is a subscription and 2 is an enrollment. Any other value sets NumR to
                ' 0, so the payment is left out of the table.
                Dim NumR As Integer = CInt(dr.Item("CosaPag"))
                Select Case NumR
                    Case 1
                        'CASO ABBONAMENTO
                        sqlIN = String.Format("SELECT l.*,a.Descrizione FROM Link_UserAbb l INNER JOIN Abbonamenti a ON l.idAbb = a.ID WHERE l.ID = {0}", dr.Item("idOggetto").ToString)
                    Case 2
                        'CASO ISCRIZIONE
                        sqlIN = String.Format("Select * FROM Iscrizioni WHERE ID = {0}", dr.Item("idOggetto").ToString)
                    Case Else
                        sqlIN = ""
                        NumR = 0
                End Select

                If NumR = 1 Or NumR = 2 Then

                    Dim opDT = FillFromDA(sqlIN, cn)
                    ' The linked record must exist. An empty lookup throws here, and the outer
                    ' Catch turns that into a False result for the whole report.
                    Dim oprDR = opDT.Rows(0)

                    cella = New PdfPCell(New Phrase(dr.Item("NomeUtente").ToString, New iTextSharp.text.Font(iTextSharp.text.Font.HELVETICA, 6)))
                    cella.Colspan = 4 : tabella.AddCell(cella)
                    ' The amount is prefixed with valuta.Selected and formatted by scriviDecimali.
                    cella = New PdfPCell(New Phrase(String.Format("{0} {1}", valuta.Selected, scriviDecimali(dr.Item("Importo").ToString)), New iTextSharp.text.Font(iTextSharp.text.Font.HELVETICA, 6)))
                    cella.Colspan = 1 : tabella.AddCell(cella)
                    paragrafo_phrase = New Phrase(CStr(dr.Item("Metodo")), New iTextSharp.text.Font(iTextSharp.text.Font.HELVETICA, 6))
                    cella = New PdfPCell(paragrafo_phrase)
                    cella.Colspan = 2 : tabella.AddCell(cella)

                    ' paga is only assigned under NumR 1 or 2, and this block runs only for those,
                    ' so it never carries over text from an earlier payment.
                    If NumR = 1 Then

                        ''''''''''''''''''
                        '''''''''''''''''''''' ABBONAMENTO
                        '''''''''''''''''''''

                        'Titolo
                        paga = "Abbonamento " & oprDR.Item("Descrizione").ToString & " del " & Format(CDate(oprDR.Item("DataInizio").ToString), "dd/MM/yyyy")

                    End If

                    If NumR = 2 Then
                        'ISCRIZIONI
                        'Titolo
                        paga = "Iscrizione dal " & Format(CDate(oprDR.Item("DataInizio").ToString), "dd/MM/yyyy") &
                               " al " & Format(CDate(oprDR.Item("DataFine").ToString), "dd/MM/yyyy")
                    End If


                    paragrafo_phrase = New Phrase(paga, New iTextSharp.text.Font(iTextSharp.text.Font.HELVETICA, 6))
                    cella = New PdfPCell(paragrafo_phrase)
                    cella.Colspan = 6 : tabella.AddCell(cella)

                    ' Line breaks in Extra become "; " so the note reads as one line in its cell.
                    extra = dr.Item("Extra").ToString.Replace(vbNewLine, "; ")

                    paragrafo_phrase = New Phrase(extra, New iTextSharp.text.Font(iTextSharp.text.Font.HELVETICA, 6))
                    cella = New PdfPCell(paragrafo_phrase)
                    cella.Colspan = 7 : tabella.AddCell(cella)

                End If
            Next

            doc.Add(tabella)

            '''''''''''''''''''''''''''''''''
            '''''''''''''''''''''''''''''''''
            Dim giuste As Boolean
            Dim scadRes$

            tabella = New PdfPTable(50)
            tabella.WidthPercentage = 100
            tabella.SpacingBefore = 15.0F
            tabella.SpacingAfter = 15.0F

            cella = New PdfPCell(New Phrase("SCADENZE ABBONAMENTI", New iTextSharp.text.Font(iTextSharp.text.Font.HELVETICA, 9, iTextSharp.text.Font.BOLD, BaseColor.BLUE)))
            cella.Colspan = 50
            tabella.AddCell(cella)

            ' A subscription is selected if it has an expiry log on the day or its DataFine is the
            ' day. DISTINCT merges the copies produced when one subscription has several log rows.
            dtTMP = FillFromDA("SELECT DISTINCT a.*, u.Sesso, u.Cognome || ' ' || u.Nome AS NomeUtente FROM " &
                               "(Link_UserAbb a INNER JOIN Utenti u ON a.idUser = u.ID) LEFT OUTER JOIN " &
                               "LogsScadenze s ON a.ID = s.idAbb WHERE a.Stato <> 2 AND u.Stato <> 2 AND ( " &
                               "date(s.DataOra) = date(@giorno) OR date(a.DataFine) = date(@giorno) ) " &
                               "AND a.Stato <> 2", cn, giorno)

            For Each dr In dtTMP.Rows

                ' Only subscriptions whose DataFine falls on or after the report day are listed.
                ' One that ended earlier but was logged on this day is skipped.
                giuste = CDate(dr.Item("DataFine").ToString).Date >= giorno.Date

                If giuste Then

                    Select Case dr.Item("Sesso").ToString.ToLower
                        Case "m"
                            nome_logo = Image.GetInstance(ImgBytes(userAbbIco.Images(10), Imaging.ImageFormat.Png)) 'M (2) - NO CERC
                        Case "f"
                            nome_logo = Image.GetInstance(ImgBytes(userAbbIco.Images(11), Imaging.ImageFormat.Png)) 'F (2) - NO CERC
                        Case Else
                            nome_logo = Image.GetInstance(ImgBytes(userAbbIco.Images(9), Imaging.ImageFormat.Png)) 'U (2) - NO CERC
                    End Select

                    tabella.AddCell(nome_logo)
                    paragrafo_phrase = New Phrase(dr.Item("NomeUtente").ToString, New iTextSharp.text.Font(iTextSharp.text.Font.HELVETICA, 7))
                    cella = New PdfPCell(paragrafo_phrase)
                    cella.Colspan = 18
                    tabella.AddCell(cella)

                    abbDscr = LeggiQueryScalar("SELECT Descrizione FROM Abbonamenti WHERE ID = " & dr.Item("idAbb").ToString, cn)

                    paragrafo_phrase = New Phrase(String.Format("{0} del {1}", abbDscr, Format(CDate(dr.Item("DataInizio").ToString), "dd/MM/yyyy")), New iTextSharp.text.Font(iTextSharp.text.Font.HELVETICA, 7))
                    cella = New PdfPCell(paragrafo_phrase)
                    cella.Colspan = 19
                    tabella.AddCell(cella)


                    ' A positive MaxIngressi limits the number of entries. Entries for this
                    ' subscription without Stato 2 are counted, and reaching the limit, for
                    ' example 10 of 10, prints "Ingressi esauriti (10/10)". Otherwise, or without
                    ' a limit, the text is "Scaduto".
                    If dr.Item("MaxIngressi") > 0 Then
                        Dim nIN As Integer
                        nIN = LeggiQueryScalar(String.Format("SELECT COUNT(ID) AS nIN FROM Accessi WHERE idAbb = {0} AND Stato <> 2", dr.Item("ID").ToString), cn)
                        If nIN >= dr.Item("MaxIngressi") Then
                            scadRes = "Ingressi esauriti (" & nIN.ToString & "/" & dr.Item("MaxIngressi").ToString & ")"
                        Else
                            scadRes = "Scaduto"
                        End If
                    Else
                        scadRes = "Scaduto"
                    End If

                    paragrafo_phrase = New Phrase(scadRes, New iTextSharp.text.Font(iTextSharp.text.Font.HELVETICA, 7))
                    cella = New PdfPCell(paragrafo_phrase)
                    cella.Colspan = 20
                    tabella.AddCell(cella)

                End If
            Next

            doc.Add(tabella)

            'Chiusura e apertura del documento nel visualizzatore predefinito
            doc.Close()
            ' The document is closed first so the PDF is complete before Process.Start opens it
            ' through the file association.
            Process.Start(pName)

            pdf_today = True

        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            ' The error text is shown only when DEBUG is set; otherwise the failure is silent
            ' apart from the False result.
            If DEBUG Then MessageBox.Show("pdf_today:" & vbNewLine & ex.Message, "Debug")
            ' Releases the file if an error happened after the stream was created.
            If fs IsNot Nothing Then fs.Dispose()
            pdf_today = False
        End Try
        ' Also reached after the Catch, so the wait cursor is cleared on both paths.
        Me.Cursor = System.Windows.Forms.Cursors.Default

    End Function

#End Region

    Private Sub setAvvisi_Click(sender As Object, e As System.EventArgs) Handles setAvvisi.Click

        ' The currency value is handed to a new frmAvvisi before it is shown modally, and only
        ' after the settings password passes.
        If checkPwd(adm_pwd_settings) Then
            frmAvvisi1 = New frmAvvisi()
            frmAvvisi1.tmpCurVal = CInt(valuta.curVal)
            frmAvvisi1.ShowDialog()
        End If

    End Sub

    Private Sub BackupFP_Click(sender As Object, e As System.EventArgs) Handles BackupFP.Click

        Dim risp = MessageBox.Show("L'operazione potrebbe bloccare il lettore per diversi minuti." & vbNewLine &
                                   vbNewLine &
                                   "Si consiglia l'utilizzo di questa funzione quando il dispositivo non è in servizio." &
                                   vbNewLine & vbNewLine &
                                   "Procedere con il backup delle impronte registrate?",
                                   "Backup Impronte", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
        ' The question offers only Yes and No, so anything other than No proceeds. The handler
        ' only records the selected terminal in forzaBackupFP_Term and does not run the backup
        ' itself.
        If risp <> DialogResult.No Then
            forzaBackupFP_Term = SEL_Term_ID
            MessageBox.Show("Processo di backup avviato." & vbNewLine & vbNewLine & "E' possibile monitorare lo stato del lettore dalla finestra principale.", "Processo avviato",
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    Private Sub UserNote_Click(sender As Object, e As System.EventArgs) Handles UserNote.Click

        ' The dialog works on SEL_Utente itself. After OK, the button turns bold when Note1 holds
        ' text and regular otherwise, marking whether the user has notes.
        Dim notePrompt = New frmUserNote() With {.user = SEL_Utente}
        If notePrompt.ShowDialog = DialogResult.OK Then
            If Not String.IsNullOrWhiteSpace(SEL_Utente.Note1) Then
                UserNote.Font = New System.Drawing.Font(UserNote.Font, FontStyle.Bold)
            Else
                UserNote.Font = New System.Drawing.Font(UserNote.Font, FontStyle.Regular)
            End If
        End If

    End Sub

    Private Sub Screen_Conf_Click(sender As Object, e As System.EventArgs) Handles Screen_Conf.Click

        If checkPwd(adm_pwd_settings) Then
            frmSettings1 = New frmSettings()
            ' Opens the settings dialog straight on the screen tab.
            frmSettings1.tSettings.SelectedTab = frmSettings1.tScreen
            frmSettings1.ShowDialog()
        End If

    End Sub

    Private Sub dbgDualScreen_Click(sender As Object, e As EventArgs) Handles dbgDualScreen.Click

        ' Debug helper: shows the secondary screen form if it is hidden and starts it with fixed
        ' user and subscription IDs on frmScreen1.mainTerm.
        If Not frmScreen1.Visible Then
            frmScreen1.Visible = True
        End If

        'IL NUMERO DI UTENTE DEVE ESSISTERE!!!
        frmScreen1.nUser = 1009
        frmScreen1.nTerm = frmScreen1.mainTerm
        frmScreen1.nAbb = 4954

        frmScreen1.avviaScreen()

    End Sub

    Private Sub ManualeApri_Click(sender As Object, e As System.EventArgs) Handles ManualeApri.Click

        Try
            ' The manual is looked for next to the executable. Any failure to open it, including a
            ' missing viewer, shows the same not-found message.
            Process.Start(My.Application.Info.DirectoryPath & "\manuale.pdf")
        Catch ex As Exception
            MessageBox.Show("Manuale non trovato!", "Oops!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub

    Private Sub strAccessi_Show_Click(sender As Object, e As System.EventArgs) Handles strAccessi_Show.Click
        ' Guarded by the item-edit password, not the settings password used by the other dialogs
        ' here.
        If checkPwd(adm_pwd_iscr_editItems) Then
            frmAccessi_MultiAbb1 = New frmAccessi_MultiAbb()
            frmAccessi_MultiAbb1.ShowDialog()
        End If
    End Sub

    Private Sub strAdminLogs_Click(sender As Object, e As System.EventArgs) Handles strAdminLogs.Click

        ' Logs need the adm_pwd_logsOp password; a new frmLogs is created on each opening.
        If checkPwd(adm_pwd_logsOp) Then
            frmLogs1 = New frmLogs()
            frmLogs1.ShowDialog()
        End If

    End Sub

    Private Sub tabWellness_Resize(sender As Object, e As System.EventArgs) Handles tabWellness.Resize

        Dim tmp_h, tmp_w As Integer

        ' Four equal columns share what remains after fixed margins of 2*4, 241, three 6-pixel
        ' gaps and 7. A width of 1300 gives (1300 - 8 - 241 - 18 - 7) / 4 = 256.5, which CInt
        ' rounds to even as 256.
        Dim size_principali = CInt((tabWellness.Width - 2 * 4 - 241 - (6) * 3 - 7) / 4)
        ' The top boxes take 265/606 of the tab height, so a 606-pixel tab gives 265.
        tmp_h = CInt(tabWellness.Height * 265 / 606)
        gMainIngressi.Width = size_principali
        gMainIngressi.Height = CInt(tabWellness.Height - 53)

        ' Each box is placed 6 pixels to the right of the previous one, in the order
        ' gMainIngressi, gMainAbb, gMainIscr, gMainCert.
        gMainAbb.Location = New Point(gMainIngressi.Location.X + size_principali + 6, gMainAbb.Location.Y)

        gMainAbb.Width = size_principali
        gMainAbb.Height = tmp_h

        gMainIscr.Location = New Point(gMainAbb.Location.X + size_principali + 6, gMainIscr.Location.Y)
        gMainIscr.Width = size_principali
        gMainIscr.Height = tmp_h

        gMainCert.Location = New Point(gMainIscr.Location.X + size_principali + 6, gMainCert.Location.Y)
        gMainCert.Width = size_principali
        gMainCert.Height = tmp_h


        ' The payments box sits 6 pixels under the top boxes, starting at gMainAbb's X. It
        ' stretches to the tab's right and bottom edges.
        gMainPag.Location = New Point(gMainAbb.Location.X, 6 + gMainAbb.Height + 6)
        gMainPag.Width = tabWellness.Width - 8 - gMainPag.Location.X - 7
        gMainPag.Height = tabWellness.Height - 40 - gMainPag.Location.Y - 7

        tmp_w = listPagSosp.Width - 169
        ' After 169 fixed pixels, the name column takes about 39.5% of the remaining width and the
        ' reason column takes the rest, so the two always add up to tmp_w.
        col_gMainPag_nome.Width = CInt(39.473 * tmp_w / 100)
        col_gMainPag_causale.Width = tmp_w - col_gMainPag_nome.Width

        groupDisciplina.Width = tabWellness.Width - 456
        ' width_var is the width beyond 554. Each discipline box gets 200 plus a quarter of it,
        ' and the second box starts 15 pixels after the first.
        Dim width_var = groupDisciplina.Width - 554
        'MAX: 254
        groupDiscUtenti.Width = 200 + width_var / 4
        'MAX: 262
        groupDiscAbb.Location = New Point(groupDiscUtenti.Location.X + groupDiscUtenti.Width + 15, groupDiscAbb.Location.Y)
        groupDiscAbb.Width = 200 + width_var / 4

        tabUser_all.Width = tabWellness.Width - 538
        ' width_var is the user panel width beyond 472. Each field grows by a fixed share of it:
        ' 3/8 for the name fields, 1/2 for the tax code, 1/4 for nationality. With width_var 80,
        ' the surname field becomes 267 + 30 = 297 and the tax code field 199 + 40 = 239.
        width_var = tabUser_all.Width - 472
        'Nome - cognome
        'MAX: 370
        txUserCognome.Width = CInt(267 + width_var / 8 * 3)
        txUserNome.Width = CInt(267 + width_var / 8 * 3)
        ' Every label takes the X of its field, and each field is placed a fixed gap after the
        ' previous one, so the order of these assignments matters.
        lUserNome.Location = New Point(txUserNome.Location.X, lUserNome.Location.Y)
        'Sesso
        'MAX: 492
        txUserCF.Width = CInt(199 + width_var / 2)
        cUserSesso.Location = New Point(txUserCF.Location.X + txUserCF.Width + 82, cUserSesso.Location.Y)
        lUserSesso.Location = New Point(cUserSesso.Location.X, lUserSesso.Location.Y)
        'Nazionalita
        'MAX: 150
        txUserNaz.Location = New Point(cUserSesso.Location.X + cUserSesso.Width + 12, txUserNaz.Location.Y)
        txUserNaz.Width = CInt(100 + width_var / 4)
        lUserNaz.Location = New Point(txUserNaz.Location.X, lUserNaz.Location.Y)
        'Comune di nascita
        'MAX: 470
        txUserComune.Location = New Point(dUserNascita.Location.X + dUserNascita.Width + 12, txUserComune.Location.Y)
        txUserComune.Width = CInt(244 + width_var / 2)
        labUserComune.Location = New Point(txUserComune.Location.X, labUserComune.Location.Y)
        'Provincia di nascita
        'MAX: 96
        txUserProvNascita.Location = New Point(txUserComune.Location.X + txUserComune.Width + 12, txUserProvNascita.Location.Y)
        txUserProvNascita.Width = CInt(64 + width_var / 4)
        labUserProvNascita.Location = New Point(txUserProvNascita.Location.X, labUserProvNascita.Location.Y)
        'Indirizzo
        'MAX: 360
        txUserIndirizzo.Width = CInt(199 + width_var / 2)
        txUserCap.Location = New Point(txUserIndirizzo.Location.X + txUserIndirizzo.Width + 6, txUserCap.Location.Y)
        lUserCap.Location = New Point(txUserCap.Location.X, lUserCap.Location.Y)
        'Citta
        'MAX: 282
        txUserCitta.Location = New Point(txUserCap.Location.X + txUserCap.Width + 6, txUserCitta.Location.Y)
        lUserCitta.Location = New Point(txUserCitta.Location.X, lUserCitta.Location.Y)
        txUserCitta.Width = CInt(133 + width_var / 8 * 3)
        'Provincia
        ''MAX: 64
        txUserProv.Location = New Point(txUserCitta.Location.X + txUserCitta.Width + 6, txUserProv.Location.Y)
        lUserProv.Location = New Point(txUserProv.Location.X, lUserProv.Location.Y)
        txUserProv.Width = CInt(64 + width_var / 8)

    End Sub

    Private Sub bgScarico_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgScarico.DoWork

        ' sync_Term names the terminal being downloaded while the worker runs. RunWorkerCompleted
        ' clears it to 0, which also happens when scaricaAccessi throws.
        sync_Term = CInt(e.Argument)

        scaricaAccessi(CInt(e.Argument))

    End Sub

    Private Sub bgScarico_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgScarico.RunWorkerCompleted

        sync_Term = 0

    End Sub

#Region "Sincronizzazione Utenti"

    Private Sub bgSyncUtenti_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgSyncUtenti.DoWork

        ' Same pattern as the download worker, using the same field. Whichever worker finishes
        ' first resets sync_Term to 0 even if the other is still running.
        sync_Term = CInt(e.Argument)

        syncUtenti(CInt(e.Argument))

    End Sub

    Private Sub bgSyncUtenti_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgSyncUtenti.RunWorkerCompleted

        sync_Term = 0

    End Sub

#End Region

    Private Sub ckAbb_orari_CheckedChanged(sender As Object, e As EventArgs) Handles ckAbbMat.CheckedChanged, ckAbbPom.CheckedChanged, ckAbbSera.CheckedChanged

        ' Save and cancel are enabled only while the subscription panel is visible, so changes to
        ' the boxes while it is hidden do not enable them.
        If groupAbbonamento.Visible Then
            AbbSalva.Enabled = True
            AbbAnnulla.Enabled = True
        End If
    End Sub

    Private Sub strAccessi_Orari_Click(sender As Object, e As EventArgs) Handles strAccessi_Orari.Click
        If checkPwd(adm_pwd_settings) Then
            frmSettings1 = New frmSettings()
            ' Opens the settings dialog on the opening-hours tab after the settings password
            ' passes.
            frmSettings1.tSettings.SelectedTab = frmSettings1.tOrari
            frmSettings1.ShowDialog()
        End If
    End Sub

    Public Function term_setTZ(device As CModule.Devices.IA_Device, Optional ByRef errori As Integer = 0) As Boolean
        ' The connection lives only for the delegated call and is disposed when it returns. errori
        ' is passed by reference, so the caller receives the count set by the other overload.
        Using cn As SQLiteConnection = NewCN()
            Return term_setTZ(cn, device, errori)
        End Using
    End Function

End Class
