' Loads and saves the alert settings for four sections: rows 3, 4, 5 and 6 of the Settings table,
' plus the currency choice. Load reads the whole table once and copies each row's Val1 to Val5
' into checkboxes, radio pairs and numeric fields, using defaults when a value is missing or
' invalid. Ok_Click turns the controls back into "0"/"1" or whole-number strings and writes one
' UPDATE per row. It then saves the currency through valuta, logs the change, sets refresh flags
' on frmMain and reloads APP.Settings. The currency code lives in tmpCurVal, and fwVal.Enabled
' works as a switch that mutes rVal_CheckedChanged while Load selects the first radio.
Imports System.Data.SQLite
Imports ToolKit

Public Class frmAvvisi

    ''' <summary>
    ''' Currency code picked in the form: 1 euro, 2 dollaro, 3 sterlina, 4 franco. Load selects the
    ''' radio from this value and does not read it from valuta, so a caller must set it before the
    ''' form loads. Ok_Click compares it with valuta.curVal.
    ''' </summary>
    Public tmpCurVal As Integer = 1

    Private Sub frmAvvisi_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim sSQL As String
        Dim dt As DataTable
        Dim dr As DataRow, sVal As String

        ' The connection is closed when End Using is reached, after the table has been read.
        Using CN As SQLiteConnection = NewCN()

            sSQL = "SELECT * FROM Settings"
            ' Each section takes its row by Cod with FirstOrDefault. Rows 3 to 6 must exist,
            ' because dr is used without a Nothing check.
            dt = FillFromDA(sSQL, CN)

            'Abbonamenti
            dr = dt.AsEnumerable.Where(Function(x) x.Item("Cod") = 3).FirstOrDefault
            'attivo/disattivo
            sVal = dr.Item("Val1").ToString()
            ' Only the exact text "1" checks the box. Anything else, including a DBNull that
            ' ToString turns into "", leaves it unchecked.
            If sVal = "1" Then
                ckAbb.Checked = True
            Else
                ckAbb.Checked = False
            End If
            'Ordinamento
            sVal = dr.Item("Val2").ToString()
            ' "0" selects name order and "1" selects date order. Any other text falls back to name
            ' order, so one radio of the pair is always set.
            Select Case sVal
                Case "0"
                    rAbbOrdNome.Checked = True
                Case "1"
                    rAbbOrdData.Checked = True
                Case Else
                    rAbbOrdNome.Checked = True
            End Select
            'Scadenza Avviso
            If IsNumeric(dr.Item("Val3")) Then
                ' A numeric value such as "7.5" goes through CInt, which rounds half to even and
                ' gives 8. A value outside the control's Minimum/Maximum makes NumericUpDown.Value
                ' throw.
                nScadAbb.Value = CInt(dr.Item("Val3"))
            Else
                nScadAbb.Value = 15
            End If
            'Scrivi data scadenza
            sVal = dr.Item("Val4").ToString()
            If sVal = "1" Then
                ckAbbDataScad.Checked = True
            Else
                ckAbbDataScad.Checked = False
            End If
            'Scadenza Abbonamento per ingressi residuo
            If IsNumeric(dr.Item("Val5")) Then
                ' Val5 here is a count of remaining entries, with a default of 3. In rows 4 and 5,
                ' Val5 is a 0/1 flag.
                nScadAbbIn.Value = CInt(dr.Item("Val5"))
            Else
                nScadAbbIn.Value = 3
            End If

            'Iscrizioni
            dr = dt.AsEnumerable.Where(Function(x) x.Item("Cod") = 4).FirstOrDefault
            'attivo/disattivo
            sVal = dr.Item("Val1").ToString()
            If sVal = "1" Then
                ckIscr.Checked = True
            Else
                ckIscr.Checked = False
            End If
            'Ordinamento
            sVal = dr.Item("Val2").ToString()
            Select Case sVal
                Case "0"
                    rIscrOrdNome.Checked = True
                Case "1"
                    rIscrOrdData.Checked = True
                Case Else
                    rIscrOrdNome.Checked = True
            End Select
            'Scadenza Avviso
            If IsNumeric(dr.Item("Val3")) Then
                nScadIscr.Value = CInt(dr.Item("Val3"))
            Else
                nScadIscr.Value = 15
            End If
            'Scrivi data scadenza
            sVal = dr.Item("Val4").ToString()
            If sVal = "1" Then
                ckIscrDataScad.Checked = True
            Else
                ckIscrDataScad.Checked = False
            End If
            'Iscrizione obbligatoria per l'accesso
            sVal = dr.Item("Val5").ToString()
            ' Val5 for this row is the flag that blocks access without an enrolment.
            If sVal = "1" Then
                ckIscrBlocca.Checked = True
            Else
                ckIscrBlocca.Checked = False
            End If

            'Certificati
            dr = dt.AsEnumerable.Where(Function(x) x.Item("Cod") = 5).FirstOrDefault
            'attivo/disattivo
            sVal = dr.Item("Val1").ToString()
            If sVal = "1" Then
                ckCert.Checked = True
            Else
                ckCert.Checked = False
            End If
            'Ordinamento
            sVal = dr.Item("Val2").ToString()
            Select Case sVal
                Case "0"
                    rCertOrdNome.Checked = True
                Case "1"
                    rCertOrdData.Checked = True
                Case Else
                    rCertOrdNome.Checked = True
            End Select
            'Scadenza Avviso
            If IsNumeric(dr.Item("Val3")) Then
                nScadCert.Value = CInt(dr.Item("Val3"))
            Else
                nScadCert.Value = 15
            End If
            'Scrivi data scadenza
            sVal = dr.Item("Val4").ToString()
            If sVal = "1" Then
                ckCertDataScad.Checked = True
            Else
                ckCertDataScad.Checked = False
            End If
            'Certificato obbligatorio per l'accesso
            sVal = dr.Item("Val5").ToString()
            If sVal = "1" Then
                ckCertBlocca.Checked = True
            Else
                ckCertBlocca.Checked = False
            End If

            'Pagamenti
            dr = dt.AsEnumerable.Where(Function(x) x.Item("Cod") = 6).FirstOrDefault
            'attivo/disattivo
            sVal = dr.Item("Val1").ToString()
            If sVal = "1" Then
                ckPag.Checked = True
            Else
                ckPag.Checked = False
            End If

            'Valuta
            fwVal.Enabled = False
            Select Case tmpCurVal
                Case 1
                    rVal_euro.Checked = True
                    rVal_euro.Font = New Font(rVal_euro.Font, FontStyle.Bold)
                Case 2
                    rVal_dollaro.Checked = True
                    rVal_dollaro.Font = New Font(rVal_dollaro.Font, FontStyle.Bold)
                Case 3
                    rVal_sterlina.Checked = True
                    rVal_sterlina.Font = New Font(rVal_sterlina.Font, FontStyle.Bold)
                Case 4
                    rVal_franco.Checked = True
                    rVal_franco.Font = New Font(rVal_franco.Font, FontStyle.Bold)
            End Select
            fwVal.Enabled = True

            dt.Dispose()

        End Using
    End Sub

    Private Sub Ok_Click(sender As Object, e As EventArgs) Handles OkIscr.Click, OkPag.Click, OkCert.Click, OkAbb.Click
        ' One handler serves all four OK buttons, so OK on any tab saves every section, not just
        ' the visible one.
        Dim g As String, ord As String, cg As String, cs As String, ck As String

        ' Each section builds g (show alerts), ord, cg (days before expiry) and ck (write the
        ' date) from its controls. Convert.ToInt32 on the decimal Value rounds half to even, so
        ' 14.5 is stored as "14". Row 6 updates Val1 only.
        Using CN As SQLiteConnection = NewCN()

            'Abbonamenti
            'g=0 --> NON mostra nulla
            'g=1 --> mostra avvisi
            If ckAbb.Checked Then g = "1" Else g = "0"
            'Ordinamento dei clienti: alfabetico=0, data scadenza=1
            If rAbbOrdNome.Checked Then ord = "0" Else ord = "1"
            'Durata giorni durata avviso della scadenza dell'abbonamento
            cg = Convert.ToInt32(nScadAbb.Value).ToString
            'Durata ingressi residui
            cs = Convert.ToInt32(nScadAbbIn.Value).ToString
            'Scrivi data cliente in 2° riga panel
            If ckAbbDataScad.Checked Then ck = "1" Else ck = "0"
            'aggiorna le impostazioni
            ScriviQuery("UPDATE Settings SET Val1 = @sAttivo, Val2 = @sOrd, Val3 = @sGiorni, Val4 = @sScriviData, Val5 = @sIngressi WHERE Cod = 3", CN, g, ord, cg, ck, cs)

            'Iscrizioni
            'g=0 --> NON mostra nulla
            'g=1 --> mostra avvisi
            If ckIscr.Checked Then g = "1" Else g = "0"
            'Ordinamento dei clienti: alfabetico=0, data scadenza=1
            If rIscrOrdNome.Checked Then ord = "0" Else ord = "1"
            'Durata giorni durata avviso della scadenza dell'iscrizione
            cg = Convert.ToInt32(nScadIscr.Value).ToString
            'Scrivi data cliente in 2° riga panel
            If ckIscrDataScad.Checked Then ck = "1" Else ck = "0"
            'Iscrizione obbligatoria per l'accesso
            ScriviQuery("UPDATE Settings SET Val1 = @sAttivo, Val2 = @sOrd, Val3 = @sGiorni, Val4 = @sScriviData, Val5 = @ckIscrBlocca WHERE Cod = 4", CN, g, ord, cg, ck, ckIscrBlocca.Checked.ToInt)

            'Certificati
            'g=0 --> NON mostra nulla
            'g=1 --> mostra avvisi
            If ckCert.Checked Then g = "1" Else g = "0"
            'Ordinamento dei clienti: alfabetico=0, data scadenza=1
            If rCertOrdNome.Checked Then ord = "0" Else ord = "1"
            'Durata giorni durata avviso della scadenza del certificato
            cg = Convert.ToInt32(nScadCert.Value).ToString
            'Scrivi data cliente in 2° riga panel
            If ckCertDataScad.Checked Then ck = "1" Else ck = "0"
            'Certificato obbligatorio per l'accesso
            ScriviQuery("UPDATE Settings SET Val1 = @sAttivo, Val2 = @sOrd, Val3 = @sGiorni, Val4 = @sScriviData, Val5 = @ckCertBlocca WHERE Cod = 5", CN, g, ord, cg, ck, ckCertBlocca.Checked.ToInt)

            'Pagamenti
            'g=0 --> NON mostra nulla
            'g=1 --> mostra avvisi
            If ckPag.Checked Then g = "1" Else g = "0"
            'aggiorna le impostazioni
            ScriviQuery("UPDATE Settings SET Val1 = @sAttivo WHERE Cod = 6", CN, g)

            'Valuta
            If tmpCurVal <> valuta.curVal Then
                ' This runs only when the chosen code differs from the current one, so an
                ' unchanged currency causes no Save or Update call.
                valuta.curVal = tmpCurVal
                valuta.Save()
                valuta.Update()
            End If
            'Log
            ScriviLog("Modificate impostazioni su avvisi", CN)
        End Using
        'forza il ricaricamento dei clienti
        frmMain.forzaRefresh_Abb = True
        ' The subscription, certificate and payment lists are flagged for reload every time,
        ' whether or not anything changed.
        frmMain.forzaRefresh_Cert = True
        frmMain.forzaRefresh_Pag = True
        'verifica se è cambiato impostazione di iscrizioni o certificazioni
        Dim HasChanged As Boolean = False
        ' This compares the old blocking settings with the new checkbox states. It must run before
        ' APP.Settings.Load below, because that call replaces the values it compares against.
        ' Example: BloccoIscr False with ckIscrBlocca now checked sets HasChanged, so the user
        ' list is reloaded.
        If APP.Settings.BloccoIscr <> ckIscrBlocca.Checked Or APP.Settings.BloccoCert <> ckCertBlocca.Checked Then HasChanged = True
        'ricarica impostazioni
        APP.Settings.Load()
        ' The user list is reloaded only when one of the two access-blocking flags changed.
        If HasChanged Then frmMain.forzaRefresh_Utenti = True
        Me.Close()
    End Sub

    Private Sub Undo_Click(sender As Object, e As EventArgs) Handles UndoIscr.Click, UndoPag.Click, UndoCert.Click, UndoAbb.Click
        ' Nothing is written until OK, so closing here drops every edit, including a changed
        ' tmpCurVal.
        Me.Close()
    End Sub

    ''' <summary>
    ''' This recomputes all three groups from the current checkbox states, whichever box fired.
    ''' ckPag is not handled, so no group depends on it. Load triggers it only for boxes it changes
    ''' from their designer state.
    ''' </summary>
    Private Sub ck_CheckedChanged(sender As Object, e As EventArgs) Handles ckCert.CheckedChanged, ckAbb.CheckedChanged, ckIscr.CheckedChanged
        groupAbbonamenti.Enabled = ckAbb.Checked
        groupIscr.Enabled = ckIscr.Checked
        groupCert.Enabled = ckCert.Checked
    End Sub

    ''' <summary>
    ''' Checking one radio unchecks the one that was checked, and each change raises this event.
    ''' Every run scans all four radios. Example: going from euro to dollaro sets tmpCurVal to 2,
    ''' makes dollaro bold and euro regular.
    ''' </summary>
    Private Sub rVal_CheckedChanged(sender As Object, e As EventArgs) Handles rVal_franco.CheckedChanged, rVal_euro.CheckedChanged, rVal_dollaro.CheckedChanged, rVal_sterlina.CheckedChanged
        ' The body is skipped while fwVal is disabled, which is the case during Load's first
        ' selection and during this body itself.
        If fwVal.Enabled Then
            fwVal.Enabled = False
            If rVal_euro.Checked Then
                tmpCurVal = 1
                rVal_euro.Font = New Font(rVal_euro.Font, FontStyle.Bold)
            Else
                rVal_euro.Font = New Font(rVal_euro.Font, FontStyle.Regular)
            End If
            If rVal_dollaro.Checked Then
                tmpCurVal = 2
                rVal_dollaro.Font = New Font(rVal_dollaro.Font, FontStyle.Bold)
            Else
                rVal_dollaro.Font = New Font(rVal_dollaro.Font, FontStyle.Regular)
            End If
            If rVal_sterlina.Checked Then
                tmpCurVal = 3
                rVal_sterlina.Font = New Font(rVal_sterlina.Font, FontStyle.Bold)
            Else
                rVal_sterlina.Font = New Font(rVal_sterlina.Font, FontStyle.Regular)
            End If
            If rVal_franco.Checked Then
                tmpCurVal = 4
                rVal_franco.Font = New Font(rVal_franco.Font, FontStyle.Bold)
            Else
                rVal_franco.Font = New Font(rVal_franco.Font, FontStyle.Regular)
            End If
            ' Turns the switch back on so the next user click is handled.
            fwVal.Enabled = True
        End If
    End Sub

End Class
