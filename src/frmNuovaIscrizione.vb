''' <summary>
''' Form that records a new enrollment period for the user assigned to `user` before it is shown.
''' Load pre-fills the fee from the active Strutture row and a one-year date range. The two date
''' pickers' handlers keep the range ordered, toggling Enabled so that neither handler re-triggers
''' the other. Salva validates the input, saves an ia_iscrizione, adds it to user.iscr, logs it on
''' the same connection and returns DialogResult.OK.
''' </summary>
Public Class frmNuovaIscrizione
    Friend user As ia_user = Nothing
    Private Sub frmNuovaIscrizione_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        labQuotaValuta.Text = $"{labQuotaValuta.Tag.ToString()}{valuta.Selected}"
        If user Is Nothing Then Close()
        Dim quota As Double = 0.0
        Dim xres = LeggiQueryScalar("SELECT Quota FROM Strutture WHERE Stato = 1")
        ' Only a non-null numeric result is used; otherwise the fee stays 0.
        If xres IsNot Nothing Then If IsNumeric(xres) Then quota += xres
        nQuota.Value = quota
        dInizio.Value = Today.Date
        dFine.Value = Today.AddYears(1).Date
        ' Makes the period end the day before the anniversary, e.g. 15/03/2024 gives 14/03/2025;
        ' from 29 Feb, AddYears yields 28 Feb, the days differ, and no day is removed.
        If dInizio.Value.Day = dFine.Value.Day Then dFine.Value = dFine.Value.AddDays(-1)
    End Sub
    Private Sub Salva_Click(sender As Object, e As EventArgs) Handles Salva.Click
        If dFine.Value.Date < dInizio.Value.Date Then
            MessageBox.Show("Compilare correttamente le date di inizio e termine iscrizione!", "Dati incorretti", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            dInizio.Focus() : Exit Sub
        End If
        Dim importo As Double = nQuota.Value
        ' A zero fee is still allowed once the user confirms.
        If importo = 0 Then If MessageBox.Show("Non è stato inserito alcun importo per la quota d'iscrizione!" & vbNewLine & vbNewLine & "Continuare comunque?", "Attenzione!", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.No Then nQuota.Focus() : Exit Sub
        Dim iscr As New ia_iscrizione
        iscr.idUser = user.id
        iscr.DataInizio = dInizio.Value
        iscr.Datafine = dFine.Value
        iscr.Importo = importo
        Using cn As SQLite.SQLiteConnection = NewCN()
            If iscr.save(cn) Then
                ' The in-memory list grows only after a successful save.
                user.iscr.Add(iscr)
                Dim desc As String = $"Nuova iscrizione: Utente {user.NameAndId} dal {Format(iscr.DataInizio, "dd/MM/yyyy")} al {Format(iscr.Datafine, "dd/MM/yyyy")}, € {iscr.Importo.ToString}"
                ScriviLog(desc, cn)
                DialogResult = Windows.Forms.DialogResult.OK
            Else
                MessageBox.Show("Savlataggio fallito", "Oops!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Using
    End Sub
    Private Sub Chiudi_Click(sender As Object, e As EventArgs) Handles Chiudi.Click
        Close()
    End Sub
    Private Sub dInizio_ValueChanged(sender As Object, e As EventArgs) Handles dInizio.ValueChanged
        If dInizio.Enabled Then
            ' Disabling dFine makes its handler skip, so this computed end cannot pull the start
            ' back.
            dFine.Enabled = False
            dFine.Value = dInizio.Value.AddYears(1).Date
            If dInizio.Value.Day = dFine.Value.Day Then dFine.Value = dFine.Value.AddDays(-1)
            dFine.Enabled = True
        End If
    End Sub
    Private Sub dFine_ValueChanged(sender As Object, e As EventArgs) Handles dFine.ValueChanged
        If dFine.Enabled Then
            dInizio.Enabled = False
            ' An end before the start drags the start to it; dInizio is disabled so its handler
            ' does not recompute the end.
            If dFine.Value < dInizio.Value Then dInizio.Value = dFine.Value
            dInizio.Enabled = True
        End If
    End Sub
End Class
