' Draws a page header for PDFs written with iTextSharp. As a page event helper, OnStartPage runs
' whenever the writer opens a new page and adds a full-width, two-column table at the top. The
' left cell holds a logo. The right cell stacks the name, address, phone/fax and VAT/email lines
' of the first Strutture row whose Stato is 1. Each line is built only from non-empty fields and
' starts with a line break, so missing details collapse instead of leaving blank labels.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.IO
Imports System.Data.SQLite
Imports System.Drawing.Imaging


Public Class pdfToday
    Inherits PdfPageEventHelper
#Region "pdfOption"

    ''' <summary>
    ''' The table is added through document.Add, so it flows as ordinary content and text written
    ''' later on the page starts below it.
    ''' </summary>
    Public Overrides Sub OnStartPage(ByVal writer As PdfWriter, ByVal document As Document)

        Dim line As New iTextSharp.text.pdf.draw.LineSeparator() With {.LineWidth = 0.5}
        Dim struttura As New Paragraph
        Dim htab As PdfPTable

        Dim ph As Phrase
        Dim img As Image
        Dim cell As PdfPCell

        Dim riga As String = ""
        ' Stays 0 when no active row exists, which later selects the fallback logo and leaves the
        ' text cell empty.
        Dim idStruttura As Integer = 0

        'tabellona generale
        htab = New PdfPTable(2)
        htab.WidthPercentage = 100
        htab.SpacingBefore = 15
        htab.SpacingAfter = 15

        Using cn As SQLiteConnection = NewCN()
            Dim cmd As New SQLiteCommand("SELECT * FROM Strutture WHERE Stato = 1", cn)
            Dim rd As SQLiteDataReader = cmd.ExecuteReader()
            ' Only the first matching row is read; any further active rows are ignored.
            If rd.HasRows Then
                rd.Read()

                idStruttura = CInt(rd.Item("ID"))

                ph = New Phrase(CStr(rd("Descrizione")), New Font(Font.HELVETICA, 11, Font.BOLD, BaseColor.BLUE))
                struttura.Add(ph)

                Dim ind As String = rd("Indirizzo").ToString
                Dim cap As String = rd("CAP").ToString
                Dim loca As String = rd("Citta").ToString
                Dim prov As String = rd("Prov").ToString.ToUpper

                If ind.Length > 0 Or cap.Length > 0 Or loca.Length > 0 Or prov.Length > 0 Then

                    ' The province is uppercased and wrapped in parentheses before the tests
                    ' below, e.g. "rm" becomes "(RM)".
                    If prov.Length > 0 Then prov = "(" & prov & ")"

                    ' Only a complete address prints in full. With no street, the remaining parts
                    ' are printed. With a street but any other part empty, only the street is
                    ' printed, e.g. street "Via X" with no CAP gives just "Via X".
                    If ind.Length > 0 And cap.Length > 0 And loca.Length > 0 And prov.Length > 0 Then
                        riga = vbCrLf & ind & " - " & cap & " " & loca & " " & prov
                    ElseIf ind.Length = 0 Then
                        riga = vbCrLf & cap & " " & loca & " " & prov
                    Else
                        riga = vbCrLf & ind
                    End If

                    ph = New Phrase(riga, New Font(Font.HELVETICA, 8))
                    struttura.Add(ph)
                End If

                Dim tel As String = rd("Tel").ToString
                Dim fax As String = rd("Fax").ToString

                If tel.Length > 0 Or fax.Length > 0 Then

                    ' When both exist, tel and fax share one line separated by a dash; otherwise
                    ' only the present one is printed with its label.
                    If tel.Length > 0 And fax.Length > 0 Then
                        riga = vbCrLf & "Tel " & tel & "  -  Fax " & fax
                    ElseIf tel.Length > 0 Then
                        riga = vbCrLf & "Tel " & tel
                    Else
                        riga = vbCrLf & "Fax " & fax
                    End If

                    ph = New Phrase(riga, New Font(Font.HELVETICA, 8))
                    struttura.Add(ph)

                End If

                Dim piva As String = rd("Piva").ToString
                Dim mail As String = rd("Email").ToString

                ' Same pattern for the VAT number and the email, with the email printed without a
                ' label.
                If piva.Length > 0 Or mail.Length > 0 Then

                    If piva.Length > 0 And mail.Length > 0 Then
                        riga = vbCrLf & "P.Iva " & piva & " - " & mail
                    ElseIf piva.Length > 0 Then
                        riga = vbCrLf & "P.Iva " & piva
                    Else
                        riga = vbCrLf & mail
                    End If

                    ph = New Phrase(riga, New Font(Font.HELVETICA, 8))
                    struttura.Add(ph)
                End If

                struttura.SpacingAfter = 10
            End If
            rd.Close()

            ' A JPEG in Folder.Img named after the row ID overrides the embedded default image,
            ' which is converted to JPEG bytes for iTextSharp.
            If idStruttura > 0 AndAlso File.Exists(String.Format("{0}{1}.jpg", Folder.Img, idStruttura)) Then
                img = Image.GetInstance(String.Format("{0}{1}.jpg", Folder.Img, idStruttura))
            Else
                img = Image.GetInstance(ImgBytes(My.Resources.fondo_wellness, ImageFormat.Jpeg))
            End If

            ' ScaleToFit keeps the aspect ratio within 260 by 80 points, e.g. a 520 by 100 image
            ' becomes 260 by 50.
            img.ScaleToFit(260, 80)
            img.SpacingAfter = 10
            cell = New PdfPCell(img)
            cell.Border = PdfPCell.NO_BORDER
            cell.HorizontalAlignment = Element.ALIGN_LEFT
            cell.VerticalAlignment = Element.ALIGN_MIDDLE

            htab.AddCell(cell)

            cell = New PdfPCell(struttura)
            cell.PaddingTop = 15
            cell.Border = PdfPCell.NO_BORDER
            ' The text block is centred beside the left-aligned logo, and PaddingTop adds space
            ' above the text.
            cell.HorizontalAlignment = Element.ALIGN_CENTER
            cell.VerticalAlignment = Element.ALIGN_MIDDLE

            htab.AddCell(cell)

            ' This runs for every page, so each page repeats the database query and the image
            ' load.
            document.Add(htab)
        End Using


    End Sub

#End Region

End Class
