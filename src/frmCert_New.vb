' Dialog that creates or edits a certificate for a user; the caller must set user and cert first,
' and cert.id greater than zero selects edit mode. Load copies the certificate into the controls,
' Salva validates them, writes them into cert, saves through a new SQLite connection and logs the
' outcome, and a failed save rolls cert back.
Imports System.Data.SQLite

Public Class frmCert_New

    Friend user As ia_user
    Friend cert As ia_certificato

    Private Sub frmCert_New_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        cDescrizione.SelectedIndex = 0
        ' Setting the presentation date fires datePresentazione_ValueChanged, which also proposes
        ' an expiry date.
        datePresentazione.Value = Today.Date
        If cert.id > 0 Then
            cDescrizione.Text = cert.Descrizione
            txNote.Text = cert.Note
            datePresentazione.Value = cert.DataPresentazione
            ' Must come after the presentation date, because that assignment overwrites the expiry
            ' through ValueChanged.
            dateScadenza.Value = cert.DataScadenza
            Me.Text = "Modifica Certificato"
        End If
    End Sub

    Private Sub Salva_Click(sender As System.Object, e As System.EventArgs) Handles Salva.Click
        '--- controlla campo obbligatorio
        cDescrizione.Text = Trim(cDescrizione.Text)
        txNote.Text = Trim(txNote.Text)
        If cDescrizione.Text.Length = 0 Then
            MessageBox.Show("Compilare campo 'DESCRIZIONE'", "Attenzione!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            cDescrizione.Focus()
            Exit Sub
        End If
        '---- date controls
        If dateScadenza.Value.Date < datePresentazione.Value.Date Then
            Dim resp As DialogResult = MessageBox.Show(String.Format("La scadenza inserita è antecedente alla data di presentazione del certificato!{0}{1}Continuare comunque?", NL, NL), "Attenzione!", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
            If resp = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
        End If

        ' Snapshot of the fields, so a failed save leaves the in-memory certificate as it was.
        Dim oldIdUser = cert.idUser
        Dim oldDescrizione = cert.Descrizione
        Dim oldDataPresentazione = cert.DataPresentazione
        Dim oldDataScadenza = cert.DataScadenza
        Dim oldNote = cert.Note

        cert.idUser = user.id
        cert.Descrizione = cDescrizione.Text
        cert.DataPresentazione = datePresentazione.Value.Date
        cert.DataScadenza = dateScadenza.Value.Date
        cert.Note = txNote.Text

        Using cn As SQLiteConnection = NewCN()
            ' Taken before save, so it records whether the certificate had no id before saving.
            Dim isnew As Boolean = cert.id = 0
            If cert.save(cn) Then
                If isnew Then
                    ' Only new certificates are added to the user's list; edited ones are already
                    ' the same object.
                    user.cert.Add(cert)
                    Dim log As String = String.Format("Nuovo certificato '{0}' validità {1} - {2}, iscritto {3}", _
                                                      cert.Descrizione, Format(cert.DataPresentazione, "dd/MM/yyyy"), Format(cert.DataScadenza, "dd/MM/yyyy"), user.NameAndId)
                    ScriviLog(log, cn)
                Else
                    ' Uses the picker values, which give the same formatted dates that were just
                    ' copied into cert.
                    Dim log As String = String.Format("Modificato certificato n.{0} '{1}' validità {2} - {3}, iscritto {4}", _
                                                      cert.id, cert.Descrizione, Format(datePresentazione.Value, "dd/MM/yyyy"), Format(dateScadenza.Value, "dd/MM/yyyy"), user.NameAndId)
                    ScriviLog(log, cn)
                End If
                ' Setting DialogResult closes the modal dialog and tells the caller the save
                ' succeeded.
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Else
                cert.idUser = oldIdUser
                cert.Descrizione = oldDescrizione
                cert.DataPresentazione = oldDataPresentazione
                cert.DataScadenza = oldDataScadenza
                cert.Note = oldNote
                MessageBox.Show("Salvataggio fallito!", "Oops!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        End Using

    End Sub

    '-- chiude la form (annulla le modifiche)
    Private Sub Annulla_Click(sender As System.Object, e As System.EventArgs) Handles Annulla.Click
        ' Nothing was copied into cert, so closing discards the edits.
        Me.Close()
    End Sub

    Private Sub datePresentazione_ValueChanged(sender As System.Object, e As System.EventArgs) Handles datePresentazione.ValueChanged
        ' Proposes one year minus a day: 15/03/2024 becomes 15/03/2025, then 14/03/2025. From
        ' 29/02/2024, AddYears gives 28/02/2025, so the days differ and nothing is subtracted.
        dateScadenza.Value = datePresentazione.Value.AddYears(1)
        If dateScadenza.Value.Day = datePresentazione.Value.Day Then
            dateScadenza.Value = dateScadenza.Value.AddDays(-1)
        End If
    End Sub
End Class
