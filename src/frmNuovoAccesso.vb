' Creates or edits one access record (ia_accesso) tied to a user and one of that user's
' subscriptions. Load picks the mode: with no accesso it starts from the current date and time;
' with an accesso it resolves user and abbo from the record, locks the date, time and user
' pickers, and keeps the starting subscription id in startAbb. popolaUtenti and popolaAbb fill the
' two combo boxes and preselect the entries matching user and abbo, while the combo change
' handlers keep those fields in step with the selection. Salva inserts or updates the record after
' a password check, Canc deletes it, and both set refresh flags on frmMain.
Imports velriDex.mdlClass

Public Class frmNuovoAccesso

    Friend user As ia_user = Nothing
    Friend abbo As ia_abbonamento_utente = Nothing
    Friend accesso As ia_accesso = Nothing
    ''' <summary>
    ''' Subscription id the record had when the form opened in edit mode; it stays 0 for a new
    ''' record. Salva and Canc use it to recompute that subscription's state after the record moves
    ''' elsewhere or is deleted.
    ''' </summary>
    Friend startAbb As Integer = 0

    Private Sub frmNuovoAccesso_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Using CN As SQLite.SQLiteConnection = mdlSQL.NewCN
            ' No existing record means insert mode: date and time default to now and the delete
            ' button is disabled.
            If accesso Is Nothing Then
                dData.Value = Now().Date
                dOra.Value = Now()
                Canc.Enabled = False
            Else
                ' Ticking expired subscriptions lets an edited record keep showing a subscription
                ' that has since expired; locking the box stops it from being hidden.
                checkAbbScad.Checked = True
                checkAbbScad.Enabled = False
                Me.Text = "MODIFICA ACCESSO"
                If user Is Nothing Then
                    user = New ia_user(accesso.idUser)
                    abbo = user.abb.FirstOrDefault(Function(x) x.id = accesso.idAbb)
                Else
                    If abbo Is Nothing Then abbo = user.abb.FirstOrDefault(Function(x) x.id = accesso.idAbb)
                End If
                ' Requires the record's idAbb to be among user.abb, since FirstOrDefault leaves
                ' abbo Nothing otherwise.
                startAbb = abbo.id
                dData.Value = accesso.DataOra
                dOra.Value = accesso.DataOra
                dData.Enabled = False
                dOra.Enabled = False
                cUtenti.Enabled = False
            End If
            ' Selecting an entry inside popolaUtenti fires cUtenti_SelectedIndexChanged, which
            ' either loads a fresh ia_user and refills the subscriptions or clears user, abbo and
            ' accesso; popolaAbb then runs on that result.
            popolaUtenti(CN)
            popolaAbb()
        End Using
    End Sub

    ''' <summary>
    ''' Overload that opens and disposes its own connection.
    ''' </summary>
    Public Sub popolaUtenti()
        Using CN As SQLite.SQLiteConnection = mdlSQL.NewCN
            popolaUtenti(CN)
        End Using
    End Sub

    ''' <summary>
    ''' Each item carries the user ID as its value; rows with Stato 2 are left out. For ID 12 and
    ''' Rossi Mario the label is "12: Rossi Mario". A label matching user is selected by text and
    ''' the combo is locked, otherwise the placeholder at index 0 is chosen.
    ''' </summary>
    Public Sub popolaUtenti(ByRef cn As SQLite.SQLiteConnection)
        cUtenti.Items.Clear()
        AddComboItem(cUtenti, "Selezionare utente..", 0)
        Dim dr As DataRow
        Dim stItem As String = ""
        Dim dt As DataTable = mdlSQL.FillFromDA("SELECT ID,Cognome || ' ' || Nome AS NomeUtente FROM Utenti WHERE Stato <> 2 ORDER BY Cognome,Nome,ID", cn)
        For Each dr In dt.Rows
            Dim st As String = dr("ID").ToString & ": " & dr("NomeUtente")
            If user IsNot Nothing AndAlso dr("ID") = user.id Then
                stItem = st
            End If
            AddComboItem(cUtenti, st, dr("ID"))
        Next
        dt.Dispose()
        If stItem <> "" Then
            cUtenti.Text = stItem
            cUtenti.Enabled = False
        Else
            cUtenti.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Lists the user's subscriptions with the latest start first: active ones always, expired ones
    ''' only when checkAbbScad is ticked. Labels read "id: description del dd/MM/yyyy". With no user
    ''' only the placeholder remains.
    ''' </summary>
    Public Sub popolaAbb()
        cAbbonamenti.Items.Clear()
        AddComboItem(cAbbonamenti, "Selezionare abbonamento..", 0)
        Dim stItem As String = ""
        If user IsNot Nothing Then
            For Each x As ia_abbonamento_utente In user.abb.OrderByDescending(Function(k) k.DataInizio).ToList
                If x.stato = abb_state.attivo OrElse (checkAbbScad.Checked AndAlso x.stato = abb_state.scaduto) Then
                    Dim st As String = String.Format("{0}: {1} del {2}", x.id, x.abb_desc, Format(x.DataInizio, "dd/MM/yyyy"))
                    If abbo IsNot Nothing AndAlso x.id = abbo.id Then
                        stItem = st
                    End If
                    AddComboItem(cAbbonamenti, st, x.id)
                End If
            Next
        End If
        ' Selecting by text fires cAbbonamenti_SelectedIndexChanged, which sets abbo and enables
        ' Salva; if abbo is not listed the placeholder is chosen and Salva is disabled.
        If stItem <> "" Then
            cAbbonamenti.Text = stItem
        Else
            cAbbonamenti.SelectedIndex = 0
        End If
    End Sub

    Private Sub cUtenti_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cUtenti.SelectedIndexChanged
        Try
            ' Index 0 is the placeholder, so choosing it drops user, abbo and accesso together and
            ' disables saving.
            If cUtenti.SelectedIndex > 0 Then
                cAbbonamenti.Enabled = True
                user = New ia_user(cUtenti.SelectedItem.value)
                popolaAbb()
            Else
                user = Nothing
                abbo = Nothing
                accesso = Nothing
                cAbbonamenti.Enabled = False
                Salva.Enabled = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Si è verificato il seguente errore:", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cAbbonamenti_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cAbbonamenti.SelectedIndexChanged
        Try
            If cAbbonamenti.SelectedIndex > 0 Then
                ' The item value is the subscription id stored by popolaAbb.
                abbo = user.abb.FirstOrDefault(Function(x) x.id = cAbbonamenti.SelectedItem.value)
                Salva.Enabled = True
            Else
                abbo = Nothing
                Salva.Enabled = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Si è verificato il seguente errore:", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub checkAbbScad_CheckedChanged(sender As Object, e As EventArgs) Handles checkAbbScad.CheckedChanged
        ' The list is rebuilt only while a user is chosen, since the combo is disabled otherwise.
        If cAbbonamenti.Enabled Then popolaAbb()
    End Sub

    Private Sub Salva_Click(sender As Object, e As EventArgs) Handles Salva.Click
        ' All saving runs only after the admin password check passes; otherwise the click does
        ' nothing.
        If APP.checkPwd(adm_pwd_iscr_editItems) Then
            'Controlliamo se ci sono altri accessi per lo stesso abbonamento nel giorno selezionato:
            Dim quando As Date = Format(dData.Value, "dd/MM/yyyy") & " " & Format(dOra.Value, "HH:mm")
            ' A missing accesso marks insert mode; the flag is kept because accesso is assigned
            ' further down.
            Dim nuovo As Boolean = (accesso Is Nothing)

            Using CN As SQLite.SQLiteConnection = mdlSQL.NewCN
                ' quando joins dData's date with dOra's hours and minutes, so seconds are dropped;
                ' as @dataSel it is compared by day only through date().
                Dim sel As String = String.Format("SELECT DataOra FROM Accessi WHERE Stato <> 2 AND idUser = {0} AND idAbb = {1} AND date(DataOra) = date(@dataSel)", user.id, abbo.id)
                If nuovo Then
                    ' A non-null result means another non-deleted access exists for this user,
                    ' subscription and day; the user may still go on.
                    If mdlSQL.LeggiQueryScalar(sel, CN, quando) IsNot Nothing Then
                        If MessageBox.Show(String.Format("Sono già presenti degli accessi per l'utente, abbonamento e giorno selezionato.{0}{1}Continuare comunque?", mdlComune.NL, mdlComune.NL), "Attenzione!", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.No Then
                            Exit Sub
                        End If
                    End If
                End If
                If Not nuovo Then
                    If MessageBox.Show(String.Format("L'accesso verrà modificato con i nuovi valori inseriti.{0}{1}Continuare?", mdlComune.NL, mdlComune.NL), "Conferma modifica..", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.No Then
                        Exit Sub
                    End If
                End If
                If nuovo Then accesso = New ia_accesso
                accesso.idUser = user.id
                accesso.idAbb = abbo.id
                accesso.DataOra = quando
                If nuovo Then
                    If accesso.save(CN, False) Then
                        mdlComune.ScriviLog(String.Format("Accesso registrato per iscritto n.{0} su abbonamento n.{1}: data/ora {2}", accesso.idUser, accesso.idAbb, Format(accesso.DataOra, "dd/MM/yyyy HH:mm")), CN)
                    Else
                        ' Nothing was stored: the dialog stays open and a new Salva inserts again.
                        accesso = Nothing
                        MessageBox.Show("Operazione fallita!", "Oops!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
                Else
                    If accesso.save(CN, False) Then
                        ' After an update the applied subscription's state is recomputed, and the
                        ' original one too when the record moved: going from startAbb 5 to abbo 8
                        ' resets both 8 and 5.
                        accesso.reset_abb_state(CN, abbo.id)
                        If abbo.id <> startAbb Then accesso.reset_abb_state(CN, startAbb)
                        mdlComune.ScriviLog(String.Format("Accesso modificato: iscritto n.{0}, abb.originale: {1}, abb.applicato: {2}, data/ora: {3}", accesso.idUser, startAbb, accesso.idAbb, Format(accesso.DataOra, "dd/MM/yyyy HH:mm")), CN)
                        frmMain.forzaRefresh_Abb = True
                    Else
                        MessageBox.Show("Operazione fallita!", "Oops!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
                End If
            End Using
            ' The main form's subscription view for this user is refreshed only when the users tab
            ' is showing.
            If frmMain.tabWellness.SelectedTab.Name = frmMain.tabUtenti.Name Then frmMain.popolaUser_AbbDisc(user)
            frmMain.forzaRefresh_Oggi = True
            If nuovo Then MessageBox.Show("Accesso memorizzato correttamente!", "Fatto!", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Only a new record gets a success message; setting DialogResult closes the form when
            ' it was opened with ShowDialog.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub Canc_Click(sender As Object, e As EventArgs) Handles Canc.Click
        ' Any answer other than No goes ahead.
        If MessageBox.Show("Eliminare l'accesso corrente?", "Cancellazione ..", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> Windows.Forms.DialogResult.No Then
            If APP.checkPwd(adm_pwd_iscr_editItems) Then
                Using cn As SQLite.SQLiteConnection = NewCN()
                    ' Only a successful delete resets the subscription state and writes the log;
                    ' the refresh flags and DialogResult are set either way.
                    If accesso.delete(cn, False) Then
                        ' startAbb is the subscription the record had when opened, not any
                        ' selection made since.
                        accesso.reset_abb_state(cn, startAbb)
                        ScriviLog("Eliminato accesso n." & accesso.id & " per iscritto n." & accesso.idUser, cn)
                    End If
                End Using
                frmMain.forzaRefresh_Oggi = True
                frmMain.forzaRefresh_Abb = True
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        End If
    End Sub
End Class
