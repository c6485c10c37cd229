' Handles several main-form menu actions and builds a PDF sheet for one user subscription. The
' click handlers check a password through checkPwd before protected actions. They open the
' settings or popup forms, toggle the screen form, or start a PDF routine on a new thread that the
' UI thread joins at once, so the form waits until the PDF is finished. pdf_scheda reads the first
' active structure, then the subscription with its user and type, then the linked active
' disciplines, all over one caller-supplied SQLite connection. It lays them out with iTextSharp
' into a randomly named temp file and opens that file in the system's default viewer. Blocking or
' unblocking a user writes a log entry over the same connection and then forces the user list to
' reload.
Imports System.Data.SQLite
Imports System.IO

Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.pdf.draw

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "FORM"

    Private Sub dbgRicevuta_Click(sender As Object, e As EventArgs) Handles dbgRicevuta.Click
        ' ricevuta
        Dim T As New Threading.Thread(AddressOf pdf_ricevuta)
        ' The thread receives 1 as its start argument, and Join blocks the UI thread until
        ' pdf_ricevuta returns, so the click behaves like a synchronous call.
        T.Start(1)
        T.Join()
    End Sub

    Private Sub UserAbbScheda_Click(sender As Object, e As EventArgs) Handles UserAbbScheda.Click
        ' Proceeds only when the button is enabled and exactly one subscription row is selected,
        ' because only SelectedItems(0) is used below.
        If (UserAbbScheda.Enabled AndAlso listUser_Abb.SelectedItems.Count = 1) Then
            ' SCHEDA ABBONAMENTO UTENTE
            Dim T As New Threading.Thread(AddressOf pdf_scheda)
            ' The selected list item's Name is passed as the thread's start argument and
            ' identifies which subscription sheet is printed.
            T.Start(listUser_Abb.SelectedItems(0).Name)
            T.Join()
        End If
    End Sub

    Private Sub UserBlocca_Click(sender As Object, e As EventArgs) Handles UserBlocca.Click
        ' BLOCCA UTENTE

        If Not (checkPwd(adm_pwd_iscr_edit)) Then Exit Sub

        ' The button caption sets the mode, compared case-insensitively: "blocca!" means block,
        ' and any other text means re-enable.
        If (UserBlocca.Text.ToLower = "blocca!") Then
            ' da bloccare
            If MessageBox.Show("L'utente verrà bloccato e non potrà più azionare i lettori." & vbCrLf & vbCrLf & "Continuare?", "Attenzione!",
                               MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.No Then Exit Sub
            ' InputBox returns an empty string on Cancel, so cancelling here still blocks the user
            ' with an empty reason rather than aborting.
            Dim ris_Msg As String = InputBox("Si desidera inserire una causale?", "Causale Blocco")

            Using cn As SQLiteConnection = NewCN()
                ' The log line is written only when blocca reports success, on the same connection
                ' that is disposed at End Using.
                If (SEL_Utente.blocca(cn, ris_Msg)) Then
                    ScriviLog("Bloccato iscritto " & SEL_Utente.NameAndId & ", causale: " & Trim(ris_Msg), cn)
                End If
            End Using
        Else
            ' di riabilitare
            If MessageBox.Show("L'utente verrà riabiliato all'azionamento dei lettori." & vbCrLf & vbCrLf & "Continuare?", "Attenzione!",
                               MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.No Then Exit Sub

            Using cn As SQLiteConnection = NewCN()
                If (SEL_Utente.sblocca(cn)) Then
                    ScriviLog("Attivato iscritto " & SEL_Utente.NameAndId, cn)
                End If
            End Using
        End If

        ' Both branches end here unless the user answered No, which exits without refreshing; the
        ' flag makes popolaUtenti rebuild the list with SEL_Utente kept selected.
        forzaRefresh_Utenti = True
        popolaUtenti(SEL_Utente)
    End Sub

    Private Sub PopUp_Conf_Click(sender As Object, e As EventArgs) Handles PopUp_Conf.Click
        If (checkPwd(adm_pwd_settings)) Then
            ' A new settings form is created on each click and opened modally on the popup tab.
            frmSettings1 = New frmSettings
            frmSettings1.tSettings.SelectedTab = frmSettings1.tPopUp
            frmSettings1.ShowDialog()
        End If
    End Sub

    Private Sub PopUp_Test_Click(sender As Object, e As EventArgs) Handles PopUp_Test.Click
        ' Shows the popup with all three arguments at zero, so the display can be checked without
        ' real data.
        frmPopUp1.avviaPopUp(0, 0, 0)
    End Sub

    Private Sub Screen_OnOff_Click(sender As Object, e As EventArgs) Handles Screen_OnOff.Click
        frmScreen1.Visible = Not (frmScreen1.Visible)
    End Sub

    Private Sub Stat_Giorno_Click(sender As Object, e As EventArgs) Handles Stat_Giorno.Click
        If (checkPwd(adm_pwd_reports)) Then
            Dim T As New Threading.Thread(AddressOf pdf_today)
            ' Passes the date currently chosen in dToday as the report day.
            T.Start(dToday.Value)
            T.Join()
        End If
    End Sub

#End Region

#Region "FUNZIONI"

    Private Function pdf_today(ByVal giorno As Date) As Boolean
        ' Opens a dedicated connection for the overload that takes a connection; Using disposes it
        ' after that call returns its result.
        Using cn As SQLiteConnection = NewCN()
            Return pdf_today(giorno, cn)
        End Using
    End Function

    ''' <summary>
    ''' Returns False at once for id 0. Otherwise it returns True after the PDF is written and
    ''' opened, or False when any step throws.
    ''' </summary>
    Friend Overloads Shared Function pdf_scheda(ByVal idUserAbb As Integer, ByRef cn As SQLiteConnection) As Boolean
        ' ricever idUserAbbonato e lo stampa su PDF

        If (idUserAbb = 0) Then Return False

        Dim doc As Document = Nothing
        Dim fs As FileStream = Nothing
        Try
            ' The file name is built as Folder.Tmp & "s" & id & "_" plus five random letters and
            ' ".pdf"; for id 42 it reads like s42_QKZAB.pdf, so repeated prints of one
            ' subscription rarely collide.
            Dim nomeFile As String = String.Format("{0}s{1}_", Folder.Tmp, idUserAbb)
            Dim ran As New Random()
            Dim u As Integer

            For u = 1 To 5
                ' Random.Next excludes its upper bound, so codes 65 to 90 yield only uppercase
                ' A–Z.
                nomeFile &= ChrW(ran.Next(65, 91))
            Next
            nomeFile &= ".pdf"

            Dim line As New LineSeparator()
            line.LineWidth = 0.5

            Dim chk As New Chunk("X", New Font(iTextSharp.text.Font.HELVETICA, 9, iTextSharp.text.Font.BOLD))
            doc = New Document(iTextSharp.text.PageSize.A4, 10, 10, 10, 10)
            ' FileMode.Create overwrites a file of the same name if one exists.
            fs = New FileStream(nomeFile, FileMode.Create)
            Dim nomePDF As Pdf.PdfWriter = PdfWriter.GetInstance(doc, fs)

            doc.Open()
            Dim psmod As PdfContentByte = nomePDF.DirectContentUnder

            '**********************************************************************************************************
            ' TESTATA STRUTTURA - INTESTAZIONE
            '**********************************************************************************************************

            Dim txt As Phrase, cella As PdfPCell, img As Image
            Dim ss As String = ""
            Dim st As New PdfPTable(2)
            st.WidthPercentage = 100
            st.SpacingBefore = 15
            st.SpacingAfter = 15

            Dim par As New Paragraph()
            ' Only the first structure with Stato = 1 feeds the header. If there is none,
            ' idStruttura stays 0, the name paragraph stays empty and the fallback logo is used.
            Dim Qrs As DataTable = FillFromDA("SELECT * FROM Strutture WHERE Stato = 1 LIMIT 1", cn)

            Dim idStruttura As Integer = 0

            If (Qrs.Rows.Count = 1) Then
                Dim rS As DataRow = Qrs.Rows(0)

                idStruttura = CInt(rS("ID"))

                ' nome struttura
                txt = New Phrase(rS("Descrizione"), New Font(iTextSharp.text.Font.HELVETICA, 11, iTextSharp.text.Font.BOLD, BaseColor.BLUE))
                par.Add(txt)

                ' indirizzo
                Dim indirizzo As String = rS("Indirizzo").ToString
                Dim Cap As String = rS("CAP").ToString
                Dim citta As String = rS("Citta").ToString
                Dim prov As String = rS("Prov").ToString.ToUpper

                If (indirizzo.Length > 0 Or Cap.Length > 0 Or citta.Length > 0 Or prov.Length > 0) Then

                    ' The province is uppercased above and wrapped here before the completeness
                    ' test, so "mi" prints as "(MI)".
                    If (prov.Length > 0) Then prov = "(" & prov & ")"

                    ' The full line "address - CAP city (PROV)" appears only when all four parts
                    ' are present.
                    If (indirizzo.Length > 0 And Cap.Length > 0 And citta.Length > 0 And prov.Length > 0) Then
                        ss = vbCrLf & indirizzo & " - " & Cap & " " & citta & " " & prov
                    ElseIf (indirizzo.Length = 0) Then
                        ' Without an address, CAP, city and province are joined with spaces even
                        ' if some are empty, which can leave extra spaces.
                        ss = vbCrLf & Cap & " " & citta & " " & prov
                    Else
                        ' Reached when an address exists but one of the other three parts is
                        ' missing, so only the address is printed.
                        ss = vbCrLf & indirizzo
                    End If
                    txt = New Phrase(ss, New Font(iTextSharp.text.Font.HELVETICA, 8))
                    par.Add(txt)
                End If

                ' Tel e Fax
                Dim tel As String = rS("Tel").ToString
                Dim fax As String = rS("Fax").ToString
                ' Same pattern as the address: both values on one line, or just the one that is
                ' present, or nothing when both are empty.
                If (tel.Length > 0 Or fax.Length > 0) Then
                    If (tel.Length > 0 And fax.Length > 0) Then
                        ss = vbCrLf & "Tel " & tel & "  -  Fax " & fax
                    ElseIf (tel.Length > 0) Then
                        ss = vbCrLf & "Tel " & tel
                    Else
                        ss = vbCrLf & "Fax " & fax
                    End If
                    txt = New Phrase(ss, New Font(iTextSharp.text.Font.HELVETICA, 8))
                    par.Add(txt)
                End If

                ' PIVA e EmaIL
                Dim pIva As String = rS("Piva").ToString
                Dim eMail As String = rS("Email").ToString
                ' Email is printed without a label, while the VAT number gets the "P.Iva" prefix.
                If (pIva.Length > 0 Or eMail.Length > 0) Then
                    If (pIva.Length > 0 And eMail.Length > 0) Then
                        ss = vbCrLf & "P.Iva " & pIva & " - " & eMail
                    ElseIf (pIva.Length > 0) Then
                        ss = vbCrLf & "P.Iva " & pIva
                    Else
                        ss = vbCrLf & eMail
                    End If
                    txt = New Phrase(ss, New Font(iTextSharp.text.Font.HELVETICA, 8))
                    par.Add(txt)
                End If

                par.SpacingAfter = 10
            End If

            ' LOGO STRUTTURA
            If (idStruttura > 0 AndAlso File.Exists(Folder.Img & idStruttura & ".jpg")) Then
                ' The structure's own logo is used only when a structure was found and its
                ' id-named JPEG exists, for example 3.jpg in Folder.Img for id 3. Otherwise the
                ' embedded background resource is converted to JPEG bytes and used instead.
                img = Image.GetInstance(Folder.Img & idStruttura & ".jpg")
            Else
                img = Image.GetInstance(ImgBytes(My.Resources.fondo_wellness, System.Drawing.Imaging.ImageFormat.Jpeg))
            End If

            ' logo
            img.ScaleToFit(260, 80)
            img.SpacingAfter = 10
            cella = New PdfPCell(img)
            cella.Border = 0
            cella.HorizontalAlignment = Element.ALIGN_CENTER
            ' The logo is the first cell of the two-column header and the name/address paragraph
            ' below is the second, so together they fill exactly one row.
            st.AddCell(cella)

            ' nome e indirizzo
            cella = New PdfPCell(par)
            cella.PaddingTop = 15
            cella.Border = 0
            cella.HorizontalAlignment = Element.ALIGN_CENTER
            st.AddCell(cella)

            ' chiudo tabella con struttura e linea separatore
            doc.Add(st)
            doc.Add(line)

            '**********************************************************************************************************
            ' PARTE CONTENUTO
            '**********************************************************************************************************
            par = New Paragraph("Scheda Abbonamento n." & idUserAbb, New Font(iTextSharp.text.Font.HELVETICA, 10, iTextSharp.text.Font.BOLD, BaseColor.BLUE))
            par.SpacingAfter = 7
            doc.Add(par)
            doc.Add(line)

            ' Each field below uses a one-column label plus a value spanning four columns, so
            ' every pair fills one full row of this five-column table.
            st = New PdfPTable(5)
            st.WidthPercentage = 100
            st.SpacingBefore = 15
            st.SpacingAfter = 15

            Dim Qrr As DataTable = FillFromDA(String.Format("SELECT Link_UserAbb.*, Utenti.Cognome || ' ' || Utenti.Nome AS NomeUtente, Abbonamenti.Descrizione 
                            FROM Link_UserAbb, Utenti, Abbonamenti 
                            WHERE Abbonamenti.ID = Link_UserAbb.idAbb AND Utenti.ID = Link_UserAbb.idUser AND Link_UserAbb.ID = {0} LIMIT 1", idUserAbb), cn)

            ' Reads the first row directly; the query joins the subscription to its user and
            ' subscription type by the given id.
            Dim rr As DataRow = Qrr.Rows(0)

            ' utente
            txt = New Phrase("Iscritto:", New Font(iTextSharp.text.Font.HELVETICA, 9))
            cella = New PdfPCell(txt)
            cella.Border = 0
            st.AddCell(cella)
            txt = New Phrase(rr("NomeUtente"), New Font(iTextSharp.text.Font.HELVETICA, 9, iTextSharp.text.Font.BOLD))
            cella = New PdfPCell(txt)
            cella.Border = 0
            cella.Colspan = 4
            st.AddCell(cella)

            ' abbonamento
            txt = New Phrase("Tipologia:", New Font(iTextSharp.text.Font.HELVETICA, 9))
            cella = New PdfPCell(txt)
            cella.Border = 0
            st.AddCell(cella)
            txt = New Phrase(rr("Descrizione"), New Font(iTextSharp.text.Font.HELVETICA, 9, iTextSharp.text.Font.BOLD))
            cella = New PdfPCell(txt)
            cella.Border = 0
            cella.Colspan = 4
            st.AddCell(cella)

            ' validità
            txt = New Phrase("Inizio validità:", New Font(iTextSharp.text.Font.HELVETICA, 9))
            cella = New PdfPCell(txt)
            cella.Border = 0
            st.AddCell(cella)
            ' The stored value is turned into text, parsed with CDate and reformatted as
            ' day/month/year, so the parse depends on the current culture accepting the stored
            ' format.
            txt = New Phrase(Format(CDate(rr("DataInizio").ToString), "dd/MM/yyyy"), New Font(iTextSharp.text.Font.HELVETICA, 9, iTextSharp.text.Font.BOLD))
            cella = New PdfPCell(txt)
            cella.Border = 0
            cella.Colspan = 4
            st.AddCell(cella)

            txt = New Phrase("Fine validità:", New Font(iTextSharp.text.Font.HELVETICA, 9))
            cella = New PdfPCell(txt)
            cella.Border = 0
            st.AddCell(cella)
            txt = New Phrase(Format(CDate(rr("DataFine").ToString), "dd/MM/yyyy"), New Font(iTextSharp.text.Font.HELVETICA, 9, iTextSharp.text.Font.BOLD))
            cella = New PdfPCell(txt)
            cella.Border = 0
            cella.Colspan = 4
            st.AddCell(cella)

            ' importo
            txt = New Phrase("Importo:", New Font(iTextSharp.text.Font.HELVETICA, 10))
            cella = New PdfPCell(txt)
            cella.PaddingTop = 10
            cella.Border = 0
            st.AddCell(cella)
            ' The amount is prefixed with the currently selected currency and formatted by
            ' scriviDecimali.
            txt = New Phrase(String.Format("{0} {1}", valuta.Selected, scriviDecimali(rr("Importo").ToString)), New Font(iTextSharp.text.Font.HELVETICA, 10, iTextSharp.text.Font.BOLD))
            cella = New PdfPCell(txt)
            cella.PaddingTop = 10
            cella.Border = 0
            cella.Colspan = 4
            st.AddCell(cella)

            doc.Add(st)
            doc.Add(line)

            par = New Paragraph()
            par.SpacingAfter = 10
            ' BOLD + ITALIC combines the two iTextSharp style flags into one bold-italic style.
            txt = New Phrase("NOTE" & vbCrLf, New Font(iTextSharp.text.Font.HELVETICA, 8, iTextSharp.text.Font.BOLD + iTextSharp.text.Font.ITALIC, BaseColor.DarkGray))
            par.Add(txt)
            txt = New Phrase(rr("Note").ToString, New Font(iTextSharp.text.Font.HELVETICA, 8))
            par.Add(txt)
            doc.Add(par)
            doc.Add(line)

            '**********************************************************************************************************
            ' DISCIPLINE
            '**********************************************************************************************************
            Dim qrD As DataTable = FillFromDA(String.Format("SELECT * FROM Link_UserDisc INNER JOIN Discipline ON Link_UserDisc.idDisc = Discipline.ID WHERE idUserAbb = {0} AND Discipline.Stato = 1", idUserAbb), cn)

            ' Only disciplines whose own Stato is 1 are listed, and the whole section with its
            ' heading is skipped when none match.
            If (qrD.Rows.Count > 0) Then

                par = New Paragraph("DISCIPLINE" & vbCrLf, New Font(iTextSharp.text.Font.HELVETICA, 8, iTextSharp.text.Font.BOLD + iTextSharp.text.Font.ITALIC, BaseColor.DarkGray))
                par.SpacingBefore = 5
                doc.Add(par)

                ' Each discipline takes an icon cell plus a description spanning four columns,
                ' five columns in all, so this ten-column table shows two disciplines per row.
                st = New PdfPTable(10)
                st.WidthPercentage = 100
                st.SpacingBefore = 10
                st.SpacingAfter = 15

                Dim nR As Short = 0
                For Each r As DataRow In qrD.Rows
                    nR += 1
                    ' The icon is picked from listaIco by the row's Ico value and converted to PNG
                    ' bytes, so iTextSharp can embed it at 16×16.
                    img = Image.GetInstance(ImgBytes(listaIco.Images(r("Ico")), System.Drawing.Imaging.ImageFormat.Png))
                    img.ScaleToFit(16, 16)
                    cella = New PdfPCell(img)
                    cella.Border = 0
                    cella.HorizontalAlignment = Element.ALIGN_CENTER
                    cella.PaddingBottom = 2
                    st.AddCell(cella)

                    txt = New Phrase(r("Descrizione"), New Font(iTextSharp.text.Font.HELVETICA, 9, iTextSharp.text.Font.BOLD))
                    cella = New PdfPCell(txt)
                    cella.Border = 0
                    cella.Colspan = 4
                    cella.VerticalAlignment = PdfPCell.ALIGN_CENTER
                    cella.PaddingBottom = 2
                    st.AddCell(cella)
                Next

                ' With an odd count the last row is only half filled. For example, 3 disciplines
                ' fill one row plus five of the next ten columns, so a blank five-column cell
                ' completes it, because iTextSharp does not render an incomplete final row.
                If (nR Mod 2 = 1) Then
                    cella = New PdfPCell
                    cella.Border = 0
                    cella.Colspan = 5
                    cella.PaddingBottom = 2
                    st.AddCell(cella)
                End If

                doc.Add(st)
                doc.Add(line)
            End If

            ' Closing the document finishes the PDF before it is handed to the viewer.
            doc.Close()

            ' Opens the file with whatever application is associated with .pdf.
            Process.Start(nomeFile)
            Return True

        Catch ex As Exception
            ' On failure, the document is closed only if it was opened, and errors from that close
            ' are swallowed. The stream is then disposed so the temp file is not left locked.
            If (doc IsNot Nothing AndAlso doc.IsOpen()) Then
                Try
                    doc.Close()
                Catch
                End Try
            End If
            If (fs IsNot Nothing) Then fs.Dispose()
            ' The error text is shown only when DEBUG is set; otherwise the failure shows up only
            ' as the False return value.
            If (DEBUG) Then MessageBox.Show(ex.Message, "pdf_scheda (idUserAbb=" & idUserAbb & ")", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

#End Region

End Class
