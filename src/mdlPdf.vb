' Builds two PDF reports with iTextSharp and opens each one once it is written: a payment receipt
' and a member summary. Each report is written to a file in Folder.Tmp whose name ends in a random
' suffix. Both start with the same header, built from the first active row of Strutture and a
' logo, followed by tables filled from queries run through mdlSQL.FillFromDA on the given SQLite
' connection. Each function returns True once the file has been handed to the shell, and False
' when any step throws. ImgBytes turns in-memory images into the byte arrays that
' Image.GetInstance accepts.
Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.pdf.draw

Module mdlPdf

    ''' <summary>
    ''' Convenience overload that opens its own connection with NewCN, builds the receipt through
    ''' the two-argument overload, and disposes the connection when that call returns or throws.
    ''' </summary>
    Friend Function pdf_ricevuta(pagamento As mdlClass.ia_pagamento) As Boolean
        Using cn = NewCN()
            Return pdf_ricevuta(cn, pagamento)
        End Using
    End Function

    ''' <summary>
    ''' Builds the receipt for one payment: the header, a title line with the receipt number and
    ''' payment date, and a five-column table of payer and payment details. The kind of item paid
    ''' for is read from pagamento.oggetto.tipo and decides which detail query runs. Only
    ''' subscription and enrolment payments fill the table; for any other kind it stays empty.
    ''' </summary>
    Friend Function pdf_ricevuta(ByRef cn As SQLite.SQLiteConnection, pagamento As mdlClass.ia_pagamento) As Boolean
        Dim fs As FileStream = Nothing
        Try
            ' The file name combines the payment id with five random capital letters, so printing
            ' the same receipt again does not overwrite an open file. Random.Next(65, 91) returns
            ' 65 to 90, which ChrW turns into A to Z; payment 42 could give r42_KDQAZ.pdf.
            Dim fName As String = $"{Folder.Tmp}r{pagamento.id}_"
            Dim rndC As New Random
            For i = 1 To 5
                fName &= ChrW(rndC.Next(65, 91))
            Next
            fName &= ".pdf"

            Dim line As New draw.LineSeparator()
            line.LineWidth = 0.5
            Dim Linea As New iTextSharp.text.Chunk("X", New Font(Font.HELVETICA, 9, Font.BOLD))
            ' A4 page with 10-point margins on every side; the document must be opened before any
            ' element is added.
            Dim Pdf As New Document(PageSize.A4, 10, 10, 10, 10)
            fs = New FileStream(fName, FileMode.Create)
            Dim _wrt As PdfWriter = PdfWriter.GetInstance(Pdf, fs)
            Pdf.Open()
            Dim Sotto = _wrt.DirectContentUnder

            'intestazione lanneVex
            Dim parag As Paragraph, phr As Phrase, tb As PdfPTable, cll As PdfPCell, _img As Image
            Dim detail As String = ""
            Dim struttura As Integer = 0

            ' Two-column header table: the logo goes in the left cell and the structure's name and
            ' contact lines go in the right cell.
            tb = New PdfPTable(2)
            tb.WidthPercentage = 100
            tb.SpacingBefore = 15
            tb.SpacingAfter = 15

            parag = New Paragraph

            ' Only the first row returned is used. With no active structure, struttura stays 0,
            ' the paragraph stays empty, and the fallback logo is chosen below.
            Dim query As String = "SELECT * FROM Strutture WHERE Stato = 1"
            Dim dt As DataTable = mdlSQL.FillFromDA(query, cn)
            If dt.Rows.Count > 0 Then
                Dim dr As DataRow = dt.Rows(0)
                struttura = CInt(dr!ID)
                phr = New Phrase(CStr(dr!Descrizione), New Font(Font.HELVETICA, 11, Font.BOLD, BaseColor.BLUE))
                parag.Add(phr)

                Dim Nome As String = dr!Indirizzo.ToString
                Dim Cap As String = dr!CAP.ToString
                Dim Citta As String = dr!Citta.ToString
                Dim Prov As String = dr!Prov.ToString.ToUpper
                ' Or between the Integer lengths gives a nonzero value when any field has text,
                ' which VB treats as True. The full "street - CAP city (PROV)" line is used only
                ' when all four fields are present. A missing street gives "CAP city (PROV)"; any
                ' other gap prints the street alone.
                If Nome.Length Or Cap.Length Or Citta.Length Or Prov.Length Then
                    If Prov.Length > 0 Then Prov = $"({Prov})"
                    If Nome.Length > 0 And Cap.Length > 0 And Citta.Length > 0 And Prov.Length > 0 Then
                        detail = $"{vbNewLine}{Nome} - {Cap} {Citta} {Prov}"
                    ElseIf Nome.Length = 0 Then
                        detail = $"{vbNewLine}{Cap} {Citta} {Prov}"
                    Else
                        detail = $"{vbNewLine}{Nome}"
                    End If
                    phr = New Phrase($"{detail}", New Font(Font.HELVETICA, 8))
                    parag.Add(phr)
                End If

                Dim Tel As String = dr!Tel.ToString
                Dim Fax As String = dr!Fax.ToString
                ' The same nonzero-length test applies here. Both numbers share one line when both
                ' exist; otherwise only the one that is present is printed.
                If Tel.Length Or Fax.Length Then
                    If Tel.Length > 0 And Fax.Length > 0 Then
                        detail = $"{vbNewLine}Tel {Tel}  -  Fax {Fax}"
                    ElseIf Tel.Length Then
                        detail = $"{vbNewLine}Tel {Tel}"
                    Else
                        detail = $"{vbNewLine}Fax {Fax}"
                    End If
                    phr = New Phrase($"{detail}", New Font(Font.HELVETICA, 8))
                    parag.Add(phr)
                End If

                Dim Piva As String = dr!Piva.ToString
                Dim Email As String = dr!Email.ToString
                ' VAT number and email follow the same pattern as phone and fax: both on one line,
                ' or only the one present.
                If Piva.Length Or Email.Length Then
                    If Piva.Length > 0 And Email.Length > 0 Then
                        detail = $"{vbNewLine}P.Iva {Piva} - {Email}"
                    ElseIf Piva.Length Then
                        detail = $"{vbNewLine}P.Iva {Piva}"
                    Else
                        detail = $"{vbNewLine}{Email}"
                    End If
                    phr = New Phrase($"{detail}", New Font(Font.HELVETICA, 8))
                    parag.Add(phr)
                End If

                parag.SpacingAfter = 10
            End If
            dt.Dispose()

            'Loghi
            If struttura > 0 AndAlso File.Exists($"{Folder.Img}{struttura}.jpg") Then
                _img = Image.GetInstance($"{Folder.Img}{struttura}.jpg")
            Else
                _img = Image.GetInstance(ImgBytes(My.Resources.fondo_wellness, Imaging.ImageFormat.Jpeg))
            End If

            ' ScaleToFit keeps the aspect ratio inside a 260 x 80 point box; a 520 x 100 image,
            ' for example, becomes 260 x 50.
            _img.ScaleToFit(260, 80)
            _img.SpacingAfter = 10
            cll = New PdfPCell(_img)
            cll.Border = 0
            cll.HorizontalAlignment = PdfPCell.ALIGN_CENTER
            tb.AddCell(cll)
            cll = New PdfPCell(parag)
            cll.PaddingTop = 15
            cll.Border = 0
            cll.HorizontalAlignment = PdfPCell.ALIGN_CENTER
            tb.AddCell(cll)
            Pdf.Add(tb)

            Pdf.Add(line)

            ' The title joins the number returned by pagamento.ricevuta(cn) with DataPag formatted
            ' as day/month/year.
            parag = New Paragraph($"Ricevuta di Pagamento n.{pagamento.ricevuta(cn)} del {Format(pagamento.DataPag, "dd/MM/yyyy")}", New Font(Font.HELVETICA, 10, Font.BOLD, BaseColor.BLUE))
            parag.SpacingAfter = 7
            Pdf.Add(parag)

            Pdf.Add(line)

            ' Five columns of equal width: each row puts a label in one column and its value in a
            ' cell spanning the other four, so labels take 20% of the width.
            tb = New PdfPTable(5)
            tb.WidthPercentage = 100
            tb.SpacingBefore = 15
            tb.SpacingAfter = 15

            'intestazione dati
            If True Then
                Dim strCMD As String = "SELECT Utenti.Cognome || ' ' || Utenti.Nome AS NomeUtente, Indirizzo, Cap, Citta, Prov, CodFiscale, Nascita From Utenti WHERE Utenti.ID = @userID"
                ' The user's id is passed for @userID. Rows(0) throws when the user is missing,
                ' and the outer Catch then turns that into a False result.
                dt = mdlSQL.FillFromDA(strCMD, cn, pagamento.oggetto.idUser)
                Dim dr As DataRow = dt.Rows(0)

                ' Chooses the query for the paid item: the subscription link joined to its
                ' description, or the enrolment row. Both use the item id passed for @id.
                Select Case pagamento.oggetto.tipo
                    Case cosa_paga.abbonamento
                        strCMD = $"SELECT Link_UserAbb.*,Abbonamenti.Descrizione FROM Link_UserAbb 
                        INNER JOIN Abbonamenti ON Link_UserAbb.idAbb = Abbonamenti.ID 
                        WHERE Link_UserAbb.ID = @id"
                    Case cosa_paga.iscrizione
                        strCMD = $"SELECT * FROM Iscrizioni WHERE ID = @id"
                End Select

                ' Only these two kinds of payment add rows. dr2 is then the item's row and feeds
                ' the payment reason below.
                If pagamento.oggetto.tipo = cosa_paga.abbonamento Or pagamento.oggetto.tipo = cosa_paga.iscrizione Then
                    Dim dt2 As DataTable = mdlSQL.FillFromDA(strCMD, cn, pagamento.oggetto.id)
                    Dim dr2 As DataRow = dt2.Rows(0)
                    phr = New Phrase("Iscritto:", New Font(Font.HELVETICA, 8))
                    cll = New PdfPCell(phr)
                    cll.Border = 0
                    tb.AddCell(cll)
                    phr = New Phrase(CStr(dr!NomeUtente), New Font(Font.HELVETICA, 8, Font.BOLD))
                    cll = New PdfPCell(phr)
                    cll.Border = 0
                    cll.Colspan = 4
                    tb.AddCell(cll)

                    Dim uIndirizzo As String = dr!Indirizzo.ToString
                    Dim uCap As String = dr!Cap.ToString
                    Dim uCitta As String = dr!Citta.ToString
                    Dim uProv As String = dr!Prov.ToString
                    Dim uAddress As String = ""
                    ' The address is printed only when street, CAP and city all have text; the
                    ' province is appended in parentheses when present. For example, "Via Roma 1",
                    ' "00100", "Roma", "RM" gives the street, NL, then "00100 Roma (RM)".
                    If uIndirizzo.Length > 0 And uCap.Length > 0 And uCitta.Length > 0 Then
                        uAddress = $"{uIndirizzo.Trim}{NL}{uCap.Trim} {uCitta.Trim}"
                        If uProv.Length > 0 Then uAddress &= $" ({uProv})"
                    End If
                    If uAddress.Length > 0 Then
                        phr = New Phrase("Indirizzo", New Font(Font.HELVETICA, 8))
                        cll = New PdfPCell(phr)
                        cll.Border = 0
                        tb.AddCell(cll)
                        phr = New Phrase($"{uAddress}", New Font(Font.HELVETICA, 8, Font.BOLD))
                        cll = New PdfPCell(phr)
                        cll.Border = 0
                        cll.Colspan = 4
                        tb.AddCell(cll)
                    End If

                    ' CDate throws on a null or unparsable Nascita; the empty Catch skips the
                    ' birth row instead of failing the receipt. Dates in 1900 or earlier are not
                    ' printed either.
                    Try
                        Dim uNata As Date = CDate(dr!Nascita)
                        If uNata.Year > 1900 Then
                            phr = New Phrase("Nato il:", New Font(Font.HELVETICA, 8))
                            cll = New PdfPCell(phr)
                            cll.Border = 0
                            tb.AddCell(cll)
                            phr = New Phrase($"{uNata.ToString("dd/MM/yyyy")}", New Font(Font.HELVETICA, 8, Font.BOLD))
                            cll = New PdfPCell(phr)
                            cll.Border = 0
                            cll.Colspan = 4
                            tb.AddCell(cll)
                        End If
                    Catch ex As Exception
                    End Try
                    Dim uCF As String = dr!CodFiscale.ToString
                    ' A nonzero length counts as True, so the tax code row appears only when the
                    ' field has text.
                    If uCF.Length Then
                        phr = New Phrase("Codice Fiscale:", New Font(Font.HELVETICA, 8))
                        cll = New PdfPCell(phr)
                        cll.Border = 0
                        tb.AddCell(cll)
                        phr = New Phrase($"{uCF}", New Font(Font.HELVETICA, 8, Font.BOLD))
                        cll = New PdfPCell(phr)
                        cll.Border = 0
                        cll.Colspan = 4
                        tb.AddCell(cll)
                    End If

                    phr = New Phrase("Causale pagamento:", New Font(Font.HELVETICA, 8))
                    cll = New PdfPCell(phr)
                    cll.Border = 0
                    tb.AddCell(cll)
                    ' The reason text depends on the item: a subscription shows its description
                    ' and start date, and an enrolment shows its start and end dates. Both come
                    ' from dr2.
                    If pagamento.oggetto.tipo = cosa_paga.abbonamento Then
                        detail = $"Abbonamento {dr2!Descrizione.ToString} del {Format(dr2!DataInizio, "dd/MM/yyyy")}"
                    End If
                    If pagamento.oggetto.tipo = cosa_paga.iscrizione Then
                        detail = $"Iscrizione dal {Format(dr2!DataInizio, "dd/MM/yyyy")} al {Format(dr2!DataFine, "dd/MM/yyyy")}"
                    End If
                    phr = New Phrase($"{detail}", New Font(Font.HELVETICA, 8, Font.BOLD))
                    cll = New PdfPCell(phr)
                    cll.Border = 0
                    cll.Colspan = 4
                    tb.AddCell(cll)

                    phr = New Phrase("Tipo di pagamento:", New Font(Font.HELVETICA, 8))
                    cll = New PdfPCell(phr)
                    cll.Border = 0
                    tb.AddCell(cll)
                    phr = New Phrase($"{pagamento.Metodo}", New Font(Font.HELVETICA, 8, Font.BOLD))
                    cll = New PdfPCell(phr)
                    cll.Border = 0
                    cll.Colspan = 4
                    tb.AddCell(cll)

                    phr = New Phrase("Importo pagato:", New Font(Font.HELVETICA, 10))
                    cll = New PdfPCell(phr)
                    cll.PaddingTop = 10
                    cll.Border = 0
                    tb.AddCell(cll)
                    ' The amount is prefixed with valuta.Selected, and Importo is passed as a
                    ' string through scriviDecimali for display.
                    phr = New Phrase($"{valuta.Selected} {scriviDecimali(pagamento.Importo.ToString)}", New Font(Font.HELVETICA, 10, Font.BOLD))
                    cll = New PdfPCell(phr)
                    cll.PaddingTop = 10
                    cll.Border = 0
                    cll.Colspan = 4
                    tb.AddCell(cll)

                    dt2.Dispose()
                End If
            End If
            dt.Dispose()

            ' The table is added after all rows are built; iText lays out the cells in the order
            ' they were added.
            Pdf.Add(tb)

            'open
            Pdf.Close()

            ' Process.Start with a file path hands it to the shell, so the associated PDF viewer
            ' opens it. This happens only after Close has finished writing the document.
            Process.Start(fName)
            Return True
        Catch ex As Exception
            ' On any exception the message box appears only when DEBUG is set. The stream is
            ' disposed and False is returned.
            If DEBUG Then MessageBox.Show(ex.Message, $"pdf_ricevuta (idPag={pagamento.id})", MessageBoxButtons.OK, MessageBoxIcon.Error)
            If fs IsNot Nothing Then fs.Dispose()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds a member summary: the shared header, personal and contact data side by side, and,
    ''' depending on the three flags, the latest enrolment, the latest medical certificate and every
    ''' active subscription with its disciplines. It returns False when the user row does not exist.
    ''' The Finally block disposes the file stream on every path.
    ''' </summary>
    Friend Function pdf_anagrafica(ByRef cn As SQLite.SQLiteConnection, idUtente As Integer, stampaIscrizione As Boolean, stampaCertificato As Boolean, stampaAbbonamenti As Boolean) As Boolean
        Dim fs As FileStream = Nothing
        Try
            ' Same naming scheme as the receipt, keyed by the user id: r, the id, an underscore,
            ' five random letters A to Z, then .pdf.
            Dim fName As String = $"{Folder.Tmp}r{idUtente}_"
            Dim rndC As New Random
            For i = 1 To 5
                fName &= ChrW(rndC.Next(65, 91))
            Next
            fName &= ".pdf"

            Dim line As New draw.LineSeparator()
            line.LineWidth = 0.5
            Dim Linea As New iTextSharp.text.Chunk("X", New Font(Font.HELVETICA, 9, Font.BOLD))
            Dim Pdf As New Document(PageSize.A4, 10, 10, 10, 10)
            fs = New FileStream(fName, FileMode.Create)
            Dim _wrt As PdfWriter = PdfWriter.GetInstance(Pdf, fs)
            Pdf.Open()
            Dim Sotto = _wrt.DirectContentUnder

            'intestazione lanneVex
            Dim parag As Paragraph, phr As Phrase, tb As PdfPTable, cll As PdfPCell, _img As Image
            Dim detail As String = ""
            Dim struttura As Integer = 0
            Dim dr As DataRow

            tb = New PdfPTable(2)
            tb.WidthPercentage = 100
            tb.SpacingBefore = 15
            tb.SpacingAfter = 15

            parag = New Paragraph

            ' Header identical to the receipt: the first active structure supplies the name,
            ' address, phone/fax and VAT/email lines.
            Dim query As String = "SELECT * FROM Strutture WHERE Stato = 1"
            Dim dt As DataTable = mdlSQL.FillFromDA(query, cn)
            If dt.Rows.Count > 0 Then
                dr = dt.Rows(0)
                struttura = CInt(dr!ID)
                phr = New Phrase(CStr(dr!Descrizione), New Font(Font.HELVETICA, 11, Font.BOLD, BaseColor.BLUE))
                parag.Add(phr)

                Dim Nome As String = dr!Indirizzo.ToString
                Dim Cap As String = dr!CAP.ToString
                Dim Citta As String = dr!Citta.ToString
                Dim Prov As String = dr!Prov.ToString.ToUpper
                If Nome.Length Or Cap.Length Or Citta.Length Or Prov.Length Then
                    If Prov.Length > 0 Then Prov = $"({Prov})"
                    If Nome.Length > 0 And Cap.Length > 0 And Citta.Length > 0 And Prov.Length > 0 Then
                        detail = $"{vbNewLine}{Nome} - {Cap} {Citta} {Prov}"
                    ElseIf Nome.Length = 0 Then
                        detail = $"{vbNewLine}{Cap} {Citta} {Prov}"
                    Else
                        detail = $"{vbNewLine}{Nome}"
                    End If
                    phr = New Phrase($"{detail}", New Font(Font.HELVETICA, 8))
                    parag.Add(phr)
                End If

                Dim Tel As String = dr!Tel.ToString
                Dim Fax As String = dr!Fax.ToString
                If Tel.Length Or Fax.Length Then
                    If Tel.Length > 0 And Fax.Length > 0 Then
                        detail = $"{vbNewLine}Tel {Tel}  -  Fax {Fax}"
                    ElseIf Tel.Length Then
                        detail = $"{vbNewLine}Tel {Tel}"
                    Else
                        detail = $"{vbNewLine}Fax {Fax}"
                    End If
                    phr = New Phrase($"{detail}", New Font(Font.HELVETICA, 8))
                    parag.Add(phr)
                End If

                Dim Piva As String = dr!Piva.ToString
                Dim Email As String = dr!Email.ToString
                If Piva.Length Or Email.Length Then
                    If Piva.Length > 0 And Email.Length > 0 Then
                        detail = $"{vbNewLine}P.Iva {Piva} - {Email}"
                    ElseIf Piva.Length Then
                        detail = $"{vbNewLine}P.Iva {Piva}"
                    Else
                        detail = $"{vbNewLine}{Email}"
                    End If
                    phr = New Phrase($"{detail}", New Font(Font.HELVETICA, 8))
                    parag.Add(phr)
                End If

                parag.SpacingAfter = 10
            End If
            dt.Dispose()

            'Loghi
            If struttura > 0 AndAlso File.Exists($"{Folder.Img}{struttura}.jpg") Then
                _img = Image.GetInstance($"{Folder.Img}{struttura}.jpg")
            Else
                _img = Image.GetInstance(ImgBytes(My.Resources.fondo_wellness, Imaging.ImageFormat.Jpeg))
            End If

            _img.ScaleToFit(260, 80)
            _img.SpacingAfter = 10
            cll = New PdfPCell(_img)
            cll.Border = 0
            cll.HorizontalAlignment = PdfPCell.ALIGN_CENTER
            tb.AddCell(cll)
            cll = New PdfPCell(parag)
            cll.PaddingTop = 15
            cll.Border = 0
            cll.HorizontalAlignment = PdfPCell.ALIGN_CENTER
            tb.AddCell(cll)
            Pdf.Add(tb)

            tb = New PdfPTable(2)
            tb.WidthPercentage = 100
            tb.SpacingBefore = 15
            tb.SpacingAfter = 15

            Pdf.Add(line)
            parag = New Paragraph($"Iscritto n. {idUtente} - Riepilogo informazioni", New Font(Font.HELVETICA, 10, Font.BOLD, BaseColor.BLUE))
            parag.Alignment = PdfPCell.ALIGN_LEFT
            parag.SpacingAfter = 7
            Pdf.Add(parag)
            Pdf.Add(line)

            ' Four columns here hold two label/value pairs per row: personal data on the left half
            ' and address/contacts on the right.
            tb = New PdfPTable(4)
            tb.WidthPercentage = 100
            tb.SpacingBefore = 15
            tb.SpacingAfter = 15

            dt = mdlSQL.FillFromDA("SELECT * FROM Utenti WHERE ID = @id", cn, idUtente)
            ' A missing user ends the method early; the Finally block still disposes the stream.
            If dt.Rows.Count = 0 Then Return False Else dr = dt.Rows(0)

            ' Stato is compared with the string "1"; only that value reads Attivo.
            Dim stato As String = If(dr!Stato = "1", "Attivo", "Non Attivo")

            ' Each entry pairs a printed label with its value. Entries with an empty value are
            ' skipped below, and a label line and a value line are added together, so the two
            ' cells stay aligned line by line. For example, an empty Sesso drops both "Sesso:" and
            ' its value.
            Dim DictionaryAnagrafica As New Dictionary(Of String, String)
            DictionaryAnagrafica.Add("Cognome", $"{dr!Cognome.ToString.Trim}")
            DictionaryAnagrafica.Add("Nome", $"{dr!Nome.ToString.Trim}")
            DictionaryAnagrafica.Add("Numero Card", $"{dr!Card.ToString.Trim}")
            DictionaryAnagrafica.Add("Stato", $"{stato}")
            DictionaryAnagrafica.Add("Sesso", $"{dr!Sesso.ToString.Trim}")
            ' A null or invalid Nascita leaves the value empty, so the birth row is dropped.
            Dim d As Date
            Dim nascitaOk As Boolean = Date.TryParse(dr!Nascita.ToString, d)
            ' The "yyy" format pads the year to at least three digits, so a four-digit year such
            ' as 1985 prints in full.
            DictionaryAnagrafica.Add("Nascita", If(nascitaOk, $"{d.ToString("dd-MM-yyy")}", ""))
            DictionaryAnagrafica.Add("Codice Fiscale", $"{dr!CodFiscale.ToString.Trim}")
            DictionaryAnagrafica.Add("Comune di Nascita", $"{dr!ComuneNascita.ToString.Trim}")
            DictionaryAnagrafica.Add("Provincia di Nascita", $"{dr!ProvNascita.ToString.Trim}")
            DictionaryAnagrafica.Add("Nazione", $"{dr!Nazione.ToString.Trim}")

            Dim LabAn As String = ""
            Dim txAn As String = ""
            ' Labels collect in one bold cell and values in a plain cell. Each piece ends with NL,
            ' so the nth label sits beside the nth value.
            For Each el In DictionaryAnagrafica
                If el.Value <> "" Then
                    LabAn &= $"{el.Key}:{NL}"
                    txAn &= $"{el.Value}{NL}"
                End If
            Next
            phr = New Phrase($"{LabAn}", New Font(Font.HELVETICA, 8, Font.BOLD))
            cll = New PdfPCell(phr)
            cll.Border = 0
            tb.AddCell(cll)

            phr = New Phrase($"{txAn}", New Font(Font.HELVETICA, 8))
            cll = New PdfPCell(phr)
            cll.Border = 0
            tb.AddCell(cll)
            Pdf.Add(tb)

            ' The dictionary is reused for the address and contact group and is filled the same
            ' way.
            DictionaryAnagrafica.Clear()
            DictionaryAnagrafica.Add("Indirizzo", $"{dr!Indirizzo.ToString.Trim}")
            DictionaryAnagrafica.Add("Città", $"{dr!Citta.ToString.Trim}")
            DictionaryAnagrafica.Add("Cap", $"{dr!Cap.ToString.Trim}")
            DictionaryAnagrafica.Add("Provincia", $"{dr!Prov.ToString.Trim}")
            DictionaryAnagrafica.Add("Tel1", $"{dr!Tel1.ToString.Trim}")
            DictionaryAnagrafica.Add("Tel2", $"{dr!Tel2.ToString.Trim}")
            DictionaryAnagrafica.Add("Email", $"{dr!Email.ToString.Trim}")

            LabAn = ""
            txAn = ""
            ' These two cells complete the four-column row started by the personal-data cells,
            ' placing contacts beside personal data.
            For Each el In DictionaryAnagrafica
                If el.Value <> "" Then
                    LabAn &= $"{el.Key}:{NL}"
                    txAn &= $"{el.Value}{NL}"
                End If
            Next
            phr = New Phrase($"{LabAn}", New Font(Font.HELVETICA, 8, Font.BOLD))
            cll = New PdfPCell(phr)
            cll.Border = 0
            tb.AddCell(cll)

            phr = New Phrase($"{txAn}", New Font(Font.HELVETICA, 8))
            cll = New PdfPCell(phr)
            cll.Border = 0
            tb.AddCell(cll)
            Pdf.Add(tb)

            If stampaIscrizione Then
                Pdf.Add(line)
                parag = New Paragraph($"Iscrizione", New Font(Font.HELVETICA, 10, Font.BOLD, BaseColor.BLUE))
                parag.Alignment = PdfPCell.ALIGN_LEFT
                parag.SpacingAfter = 7
                Pdf.Add(parag)
                Pdf.Add(line)

                ' Takes the most recent enrolment by start date, ignoring rows whose state equals
                ' iscr_state.eliminata.
                dt = mdlSQL.FillFromDA($"SELECT * FROM Iscrizioni WHERE idUser = @nUtente AND Stato <> @eliminato ORDER BY DataInizio Desc LIMIT 1", cn, idUtente, iscr_state.eliminata)
                tb = New PdfPTable(4)
                tb.WidthPercentage = 100
                tb.SpacingBefore = 15
                tb.SpacingAfter = 15

                Dim LabIscr As String = ""
                Dim txIscr As String = ""
                If dt.Rows.Count > 0 Then
                    LabIscr &= $"Inizio Validità: {NL}"
                    LabIscr &= $"Fine Validità: {NL}"
                    ' Date.Parse throws on an empty or unparsable date; the outer Catch then turns
                    ' that into a False result.
                    Dim dataIn = Date.Parse(dt.Rows(0)!DataInizio)
                    Dim dataFin = Date.Parse(dt.Rows(0)!DataFine)
                    txIscr &= $"{dataIn.ToString("dd-MM-yyy")}{NL}"
                    txIscr &= $"{dataFin.ToString("dd-MM-yyy")}{NL}"
                    ' Start and end are inclusive. The end check uses today's date without the
                    ' time of day, so the enrolment still reads Valida during its last day.
                    If Date.Now >= dataIn AndAlso Date.Now.Date <= dataFin Then txIscr &= $"Valida{NL}" _
                    Else If Date.Now > dataFin Then txIscr &= $"Scaduta{NL}" _
                    Else txIscr &= $"Non ancora in corso di validità{NL}"
                Else
                    txIscr &= $"Non iscritto{NL}"
                End If
                ' The Stato label is always added. Without an enrolment it is the only label and
                ' lines up with "Non iscritto".
                LabIscr &= $"Stato: {NL}"
                phr = New Phrase($"{LabIscr}", New Font(Font.HELVETICA, 8, Font.BOLD))
                cll = New PdfPCell(phr)
                cll.Border = 0
                tb.AddCell(cll)
                phr = New Phrase($"{txIscr}", New Font(Font.HELVETICA, 8))
                cll = New PdfPCell(phr)
                cll.Border = 0
                tb.AddCell(cll)
                ' Two empty cells fill the last two of the four columns so the row is complete and
                ' the block stays at half width.
                cll = New PdfPCell
                cll.Border = 0
                tb.AddCell(cll)
                cll = New PdfPCell
                cll.Border = 0
                tb.AddCell(cll)
                Pdf.Add(tb)
            End If

            If stampaCertificato Then
                Pdf.Add(line)
                parag = New Paragraph($"Certificato Medico", New Font(Font.HELVETICA, 10, Font.BOLD, BaseColor.BLUE))
                parag.Alignment = PdfPCell.ALIGN_LEFT
                parag.SpacingAfter = 7
                Pdf.Add(parag)
                Pdf.Add(line)

                ' Takes the certificate with the latest presentation date; its presentation and
                ' expiry dates act as the validity window.
                dt = mdlSQL.FillFromDA($"Select * FROM Certificati WHERE idUser = @id ORDER BY DataPresentazione DESC LIMIT 1", cn, idUtente)
                tb = New PdfPTable(4)
                tb.WidthPercentage = 100
                tb.SpacingBefore = 15
                tb.SpacingAfter = 15

                Dim LabCert As String = ""
                Dim txCert As String = ""
                If dt.Rows.Count > 0 Then
                    LabCert &= $"Inizio Validità: {NL}"
                    LabCert &= $"Fine Validità: {NL}"
                    Dim dataIn = Date.Parse(dt.Rows(0)!DataPresentazione)
                    Dim dataFin = Date.Parse(dt.Rows(0)!DataScadenza)
                    txCert &= $"{dataIn.ToString("dd-MM-yyy")}{NL}"
                    txCert &= $"{dataFin.ToString("dd-MM-yyy")}{NL}"
                    ' The same inclusive window and end-of-day handling apply here as for the
                    ' enrolment.
                    If Date.Now >= dataIn AndAlso Date.Now.Date <= dataFin Then txCert &= $"Valido{NL}" _
                    Else If Date.Now > dataFin Then txCert &= $"Scaduto{NL}" _
                    Else txCert &= $"Non ancora in corso di validità{NL}"
                Else
                    txCert &= $"Non presentato"
                End If
                LabCert &= $"Stato: {NL}"
                phr = New Phrase($"{LabCert}", New Font(Font.HELVETICA, 8, Font.BOLD))
                cll = New PdfPCell(phr)
                cll.Border = 0
                tb.AddCell(cll)
                phr = New Phrase($"{txCert}", New Font(Font.HELVETICA, 8))
                cll = New PdfPCell(phr)
                cll.Border = 0
                tb.AddCell(cll)
                ' Empty cells complete the four-column row, as in the enrolment block.
                cll = New PdfPCell
                cll.Border = 0
                tb.AddCell(cll)
                cll = New PdfPCell
                cll.Border = 0
                tb.AddCell(cll)
                Pdf.Add(tb)
            End If

            ' Only subscription links with Stato = 1 are listed, joined to the user and the
            ' subscription description. The section heading is printed only when at least one
            ' exists.
            If stampaAbbonamenti Then
                'Abbonamento testa
                dt = mdlSQL.FillFromDA($"SELECT Link_UserAbb.*, Utenti.Cognome || ' ' || Utenti.Nome AS NomeUtente, Abbonamenti.Descrizione 
                            FROM Link_UserAbb, Utenti, Abbonamenti 
                            WHERE Abbonamenti.ID = Link_UserAbb.idAbb AND Utenti.ID = Link_UserAbb.idUser AND Link_UserAbb.idUser = @idUser AND Link_UserAbb.Stato = 1", cn, idUtente)
                If dt.Rows.Count > 0 Then
                    Pdf.Add(line)
                    parag = New Paragraph($"Riepilogo Abbonamenti Validi", New Font(Font.HELVETICA, 10, Font.BOLD, BaseColor.BLUE))
                    parag.Alignment = PdfPCell.ALIGN_LEFT
                    parag.SpacingAfter = 7
                    Pdf.Add(parag)
                    Pdf.Add(line)

                    ' Each subscription gets its own two-column table: its descriptions and dates
                    ' in a nested table on the left, and its disciplines on the right.
                    For Each _dr As DataRow In dt.Rows
                        parag = New Paragraph
                        tb = New PdfPTable(2)
                        tb.WidthPercentage = 100
                        tb.SpacingBefore = 5
                        tb.SpacingAfter = 5

                        'abbonamento singolo
                        Dim tbLocal As New PdfPTable(2)
                        ' Date.Parse failures here also end in the outer Catch, so one bad date
                        ' makes the whole report return False.
                        Dim dataIn = Date.Parse(_dr!DataInizio)
                        Dim dataFin = Date.Parse(_dr!DataFine)
                        LabAn = $"Descrizione:{NL}Inizio validità: {NL}Fine validità: {NL}"
                        txAn = $"{_dr!Descrizione}{NL}{dataIn.ToString("dd-MM-yyy")}{NL}{dataFin.ToString("dd-MM-yyy")}"
                        phr = New Phrase($"{LabAn}", New Font(Font.HELVETICA, 8, Font.BOLD))
                        cll = New PdfPCell(phr)
                        cll.Border = 0
                        tbLocal.AddCell(cll)
                        phr = New Phrase($"{txAn}", New Font(Font.HELVETICA, 8))
                        cll = New PdfPCell(phr)
                        cll.Border = 0
                        tbLocal.AddCell(cll)
                        cll = New PdfPCell(tbLocal)
                        cll.Border = 0
                        tb.AddCell(cll)


                        ' Disciplines are linked through the subscription link's own ID
                        ' (idUserAbb). Only disciplines with Stato = 1 are shown.
                        Dim dt1 As DataTable = mdlSQL.FillFromDA($"SELECT * FROM Link_UserDisc INNER JOIN Discipline ON Link_UserDisc.idDisc = Discipline.ID WHERE idUserAbb = @idUserAbb AND Discipline.Stato = 1", cn, _dr!ID)
                        If dt1.Rows.Count > 0 Then
                            ' Ten columns hold two disciplines per row: each one uses a one-column
                            ' icon cell and a name cell spanning four.
                            tbLocal = New PdfPTable(10)
                            tbLocal.WidthPercentage = 100
                            tbLocal.SpacingBefore = 5
                            tbLocal.SpacingAfter = 5
                            Dim cont As Int16 = 0
                            For Each dr1 As DataRow In dt1.Rows
                                cont += 1
                                ' The icon is taken from listaIco by the row's Ico value and
                                ' converted to PNG bytes, then shrunk to fit 16 x 16 points.
                                Dim _img2 = Image.GetInstance(ImgBytes(listaIco.Images.Item(dr1!Ico), Imaging.ImageFormat.Png))
                                _img2.ScaleToFit(16, 16)
                                cll = New PdfPCell(_img2)
                                cll.Border = 0
                                cll.HorizontalAlignment = PdfPCell.ALIGN_CENTER
                                cll.Padding = 5
                                cll.PaddingBottom = 2
                                tbLocal.AddCell(cll)

                                phr = New Phrase(CStr(dr1!Descrizione), New Font(Font.HELVETICA, 9, Font.BOLD))
                                cll = New PdfPCell(phr)
                                cll.Border = 0
                                cll.Colspan = 4
                                cll.VerticalAlignment = PdfPCell.ALIGN_CENTER
                                cll.PaddingBottom = 2
                                tbLocal.AddCell(cll)
                            Next

                            Dim cols = 5 - dt1.Rows.Count
                            ' An odd count leaves half a row. A five-column empty cell completes
                            ' it; for example, three disciplines use 15 columns and the padding
                            ' brings that to 20, two full rows.
                            If cont Mod 2 = 1 Then
                                cll = New PdfPCell
                                cll.Border = 0
                                cll.Colspan = 5
                                cll.PaddingBottom = 2
                                tbLocal.AddCell(cll)
                            End If
                            ' The nested discipline table becomes the right-hand cell of this
                            ' subscription's row.
                            cll = New PdfPCell(tbLocal)
                            cll.Border = 0
                            tb.AddCell(New PdfPCell(cll))
                        Else
                            ' Without disciplines, an empty cell still completes the two-column
                            ' row.
                            cll = New PdfPCell
                            cll.Border = 0
                            tb.AddCell(cll)
                        End If

                        ' The table is wrapped in a paragraph and followed by a light gray 1-point
                        ' rule across the full width, separating one subscription from the next.
                        parag.Add(tb)
                        Pdf.Add(parag)
                        Pdf.Add(New iTextSharp.text.pdf.draw.LineSeparator(1.0F, 100.0F, BaseColor.LightGray, Element.ALIGN_CENTER, 0))
                    Next
                End If
            End If

            'open
            Pdf.Close()

            Process.Start(fName)
            Return True
        Catch ex As Exception
            If DEBUG Then MessageBox.Show(ex.Message, $"Pdf_anagrafica, (idUtente={idUtente})", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Finally
            ' Runs after success, after the early Return False and after exceptions alike, so the
            ' file stream is always released.
            If fs IsNot Nothing Then fs.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Saves the image into a memory stream in the requested format and returns the encoded bytes.
    ''' Image.GetInstance reads those bytes for both the fallback logo and the discipline icons.
    ''' </summary>
    Friend Function ImgBytes(img As System.Drawing.Image, fmt As Imaging.ImageFormat) As Byte()
        Dim ms As New MemoryStream
        img.Save(ms, fmt)
        Return ms.ToArray()
    End Function

End Module
