' Administration form for the program's global settings: per-area password flags, the admin
' password, the operations log and backup options, data clean-up and the database dump folder.
' Load copies the current global values into the controls and then clears the dirty state. Any
' checkbox or password change enables Ok, which acts as the unsaved-changes flag for both Ok_Click
' and Annulla_Click. Ok_Click packs the flags into strings, writes them to the Settings row with
' Cod = 9, and reloads the settings. The clean-up buttons soft-delete rows by setting Stato = 2.
' adm_clearAllOld then permanently removes every row in that state, through pulisciUserAbb and
' pulisclanneVexi.
Imports System.IO
Imports System.Data.SQLite
Imports ToolKit
Public Class frmAdmin
    ''' <summary>
    ''' Password waiting to be saved. Load starts it equal to adm_pwd. adm_setPwd_Click compares it
    ''' with adm_pwd after the password dialog, and Ok_Click encrypts and stores it. It is Friend so
    ''' code elsewhere in the assembly can read or set it.
    ''' </summary>
    Friend adm_newPW As String = ""

#Region " Eventi Form "
    Private Sub frmAdmin_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'Carica impostazioni amministrazione
        ckStorico.Checked = saveLogs
        ckBackup.Checked = startupBackup

        ckPwd.Checked = adm_usaPwd
        ckPwd_admPanel.Checked = adm_pwd_admPanel
        ckPwd_logsOp.Checked = adm_pwd_logsOp
        ckPwd_avvio.Checked = adm_pwd_avvio

        ckPwd_pag.Checked = adm_pwd_pag
        ckPwd_settings.Checked = adm_pwd_settings
        ckPwd_strut.Checked = adm_pwd_strut
        ckPwd_reports.Checked = adm_pwd_reports

        ckPwd_abb_new.Checked = adm_pwd_abb_new
        ckPwd_abb_edit.Checked = adm_pwd_abb_edit
        ckPwd_abb_del.Checked = adm_pwd_abb_del

        ckPwd_iscr_new.Checked = adm_pwd_iscr_new
        ckPwd_iscr_edit.Checked = adm_pwd_iscr_edit
        ckPwd_iscr_del.Checked = adm_pwd_iscr_del
        ckPwd_iscr_newItems.Checked = adm_pwd_iscr_newItems
        ckPwd_iscr_editItems.Checked = adm_pwd_iscr_editItems

        ckPwd_let_new.Checked = adm_pwd_let_new
        ckPwd_let_edit.Checked = adm_pwd_let_edit
        ckPwd_let_del.Checked = adm_pwd_let_del
        ckPwd_let_aziona.Checked = adm_pwd_let_aziona

        'Pulizia iscritti inattivi
        dClearIscr.Value = Today.AddDays(-90)
        nInattiviGiorni.Value = 90
        ' Checking this radio runs rCancInattivi_CheckedChanged, which disables the date picker
        ' and enables the day counter.
        rCancInattiviGiorni.Checked = True

        If adm_pwd = "" Then
            lAvviso.Text = "Non impostata"
            lAvviso.ForeColor = Color.Indigo
        Else
            lAvviso.Text = "Impostata"
            lAvviso.ForeColor = Color.DarkGreen
        End If
        ' Both variables start equal, so the label logic in adm_setPwd_Click can tell set, removed
        ' and changed apart later.
        adm_newPW = adm_pwd
        lAvviso.Visible = True

        'Impostazioni DataBase
        ckBackup.Checked = APP.Database.autoDump
        ' Each Checked assignment above raises ck_CheckedChanged, which enables Ok. Resetting it
        ' here, after all assignments, makes the form open with no pending changes.
        Ok.Enabled = False
        ' A folder that fails the read/write check is treated like the default one: the radio
        ' switches to the default location and the stored path is reset to Folder.Backup.
        If APP.Database.dumpPath = Folder.Backup Or checkFolder_RW(APP.Database.dumpPath) = False Then
            Rb_BackupLocPredef.Checked = True
            APP.Database.dumpPath = Folder.Backup
        Else
            Rb_BackupLoc_Custom.Checked = True
            Tb_BackupLocation.Text = APP.Database.dumpPath
            ' Setting Tb_BackupLocation.Text raised TextChanged and enabled the save button. It is
            ' disabled again because the shown path is already the stored one.
            Bu_BackupLocSave.Enabled = False
        End If
        ' Rb_BackupLocPredef_CheckedChanged saves the path only while pDB is enabled. Enabling it
        ' after the radio buttons are set keeps the load-time selection from acting as a user
        ' edit.
        pDB.Enabled = True

        debug_admincheckPW.Visible = DEBUG

    End Sub
#End Region

#Region " Eventi Bottoni  "
    Private Sub Annulla_Click(sender As Object, e As EventArgs) Handles Annulla.Click
        ' Ok.Enabled doubles as the dirty flag, so confirmation is asked only when something was
        ' changed.
        If Ok.Enabled Then
            If MessageBox.Show("Modifiche non salvate." & vbCrLf & vbCrLf & "Uscire comunque?", "Uscire?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Exit Sub
        End If
        Me.Close()
    End Sub

    Private Sub Ok_Click(sender As Object, e As EventArgs) Handles Ok.Click

        'db backup
        If Pa_SelectLocation.Visible Then
            If Bu_BackupLocSave.Enabled Then

            End If
        End If

        'Storico, Protezione, Backup
        Dim app_sette As String = ckStorico.Checked.ToInt & ckPwd.Checked.ToInt & ckBackup.Checked.ToInt & "00000"
        Dim pwd As String = cryptNum(cryptStr(adm_newPW, False))
        ' The order here (startup, operations log, admin panel, settings, payments, structure,
        ' reports, then a "0" filler) differs from the order of assignments in Load. The position
        ' in the string, not the control order, is what matters.
        Dim pwds_sette As String = ckPwd_avvio.Checked.ToInt & ckPwd_logsOp.Checked.ToInt & ckPwd_admPanel.Checked.ToInt & ckPwd_settings.Checked.ToInt & ckPwd_pag.Checked.ToInt & ckPwd_strut.Checked.ToInt & ckPwd_reports.Checked.ToInt & "0"
        pwds_sette &= ckPwd_abb_new.Checked.ToInt & ckPwd_abb_edit.Checked.ToInt & ckPwd_abb_del.Checked.ToInt
        pwds_sette &= ckPwd_iscr_new.Checked.ToInt & ckPwd_iscr_edit.Checked.ToInt & ckPwd_iscr_del.Checked.ToInt & ckPwd_iscr_newItems.Checked.ToInt & ckPwd_iscr_editItems.Checked.ToInt
        pwds_sette &= ckPwd_let_new.Checked.ToInt & ckPwd_let_edit.Checked.ToInt & ckPwd_let_del.Checked.ToInt & ckPwd_let_aziona.Checked.ToInt

        Using cn As SQLiteConnection = NewCN()
            ' On success the global settings are reloaded from the database so they match what was
            ' written. The main form then rereads its admin settings and autoDump is persisted. On
            ' failure Exit Sub keeps the form open with the edits intact.
            If ScriviQuery("UPDATE Settings SET Val1 = '" & app_sette & "', Val2 = '" & pwd & "', Val3 = '" & pwds_sette & "' WHERE Cod = 9", cn) Then
                APP.Settings.Load(cn)
                frmMain.leggiSet_AdmPanel()
                APP.Database.autoDump = ckBackup.Checked
                APP.Database.Save()
            Else
                Exit Sub
            End If
        End Using

        Me.Close()

    End Sub
#End Region

#Region " Gestione Dati "

    ''' <summary>
    ''' Marks as removed (Stato = 2) every Link_UserAbb row with Stato = 0 and the Accessi rows tied
    ''' to each. adm_clearAllOld later deletes those rows for good.
    ''' </summary>
    Private Sub adm_clearAbb_Click(sender As Object, e As EventArgs) Handles adm_clearAbb.Click

        If MessageBox.Show("Tutti gli abbonamenti scaduti e gli accessi ad essi associati verranno eliminati." & vbCrLf & vbCrLf & "Procedere?", "Attenzione!", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.No Then
            Exit Sub
        Else
            Me.Cursor = Cursors.WaitCursor
            Dim rec As Integer = 0
            Try
                Using cn As SQLiteConnection = NewCN()

                    Dim dt As DataTable = FillFromDA("SELECT ID FROM Link_UserAbb WHERE Stato = 0", cn)
                    For Each r As DataRow In dt.Rows
                        Dim idAbb As Integer = r.Item(0)

                        'Scritto in questo modo per ottimizzare il riutilizzo delle query
                        Dim q As String = String.Format("UPDATE Accessi SET Stato = 2 WHERE idAbb = {0}", idAbb)
                        ' A failed update leaves the Try through Exit Try, which also disposes the
                        ' connection. The remaining subscriptions and the final Link_UserAbb
                        ' update are then skipped.
                        If Not ScriviQuery(q, cn) Then Exit Try
                        rec += 1
                    Next
                    dt.Dispose()

                    ' The accesses are marked before the subscriptions. The loop selects by Stato
                    ' = 0, so updating the links first would leave the loop nothing to find.
                    ScriviQuery("UPDATE Link_UserAbb SET Stato = 2 WHERE Stato = 0", cn)

                    cn.Close()
                End Using
            Catch ex As Exception
                MessageBox.Show("Operazione fallita!", "Oops!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
            Me.Cursor = Cursors.Default
        End If

    End Sub


    Private Sub adm_clearInattivi_Click(sender As Object, e As EventArgs) Handles adm_clearInattivi.Click

        Dim dDel As Date
        ' Cut-off date, either picked directly or counted back from today. For example, with 90
        ' days and today 10 June, dDel is 12 March.
        If rCancInattiviData.Checked Then
            dDel = dClearIscr.Value
        Else
            dDel = Today.AddDays(-nInattiviGiorni.Value)
        End If

        If MessageBox.Show(String.Format("Tutti gli iscritti con abbonamenti inattivi dal {0} ad oggi verranno cancellati.{1}{2}Procedere?", Format(dDel, "dd/MM/yyyy"), NL, NL), "Attenzione!", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.No Then
            Exit Sub
        Else
            Dim rec As Integer = 0
            Using cn As SQLiteConnection = NewCN()
                Me.Cursor = Cursors.WaitCursor
                ScriviLog(String.Format("Avvio pulizia utenti inattivi dal {0} al {1}", Format(dDel, "dd/MM/yyyy"), Format(Today, "dd/MM/yyyy")), cn)

                ' Only users not already removed (Stato < 2) are examined. Each one gets its own
                ' check query.
                Dim dt As DataTable = FillFromDA("SELECT ID, Cognome || ' ' || Nome as NomeUtente FROM Utenti WHERE Stato < 2", cn)
                For Each r As DataRow In dt.Rows
                    Dim idUser As Integer = CInt(r.Item(0))
                    Dim NomeUtente As String = r.Item(1).ToString

                    'Check Ultimo accesso
                    Dim q As String = String.Format("SELECT l.ID, l.DataFine, s.DataOra 
                            FROM Link_UserAbb l LEFT OUTER JOIN LogsScadenze s ON l.ID = s.idAbb 
                            WHERE l.idUser = {0} AND l.Stato < 2 AND l.DataFine >= @dataDel AND ( s.DataOra IS NULL OR s.DataOra >= @dataDel )", idUser)
                    ' A row comes back when the user has a live subscription ending on or after
                    ' dDel, and it either has no LogsScadenze entry or one dated on or after dDel.
                    ' The LEFT JOIN returns one row per log entry, so one qualifying entry is
                    ' enough to keep the user. The code treats a Nothing result as no qualifying
                    ' subscription, meaning the user counts as inactive. dDel is passed separately
                    ' from the query text for @dataDel.
                    Dim prog As Object = LeggiQueryScalar(q, cn, New Object() {dDel})

                    If prog Is Nothing Then
                        rec += 1

                        ' The user and all of their subscription links are only marked Stato = 2,
                        ' so adm_clearAllOld can still find and purge them later.
                        q = String.Format("UPDATE Utenti SET Stato = 2 WHERE ID = {0}", idUser)
                        ScriviQuery(q, cn)

                        q = String.Format("UPDATE Link_UserAbb SET Stato = 2 WHERE idUser = {0}", idUser)
                        ScriviQuery(q, cn)

                        'Cancellazione Cartella
                        Try
                            ' Removes the user's folder, named after the ID, with all of its
                            ' contents. Errors are ignored unless DEBUG is on. In that case the
                            ' operator can stop the loop, and the summary then reports the users
                            ' removed so far.
                            Directory.Delete(Folder.Iscritti & idUser, True)
                        Catch ex As Exception
                            If DEBUG Then
                                Me.Cursor = Cursors.Default
                                If MessageBox.Show(String.Format("DEBUG: errore eliminazione cartella durante 'Pulizia inattivi'{0}{1}{2}{3}Interrompere il processo?", NL, ex.Message, NL, NL), "Oops!", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
                                    Exit For
                                Else
                                    Me.Cursor = Cursors.WaitCursor
                                End If
                            End If
                        End Try
                        ScriviLog("Utente inattivo cancellato: " & NomeUtente & " (" & idUser.ToString & ")")
                    End If
                Next

                Me.Cursor = Cursors.Default
            End Using
            MessageBox.Show(String.Format("Pulizia utenti inattivi dal {0} al {1} completata.{2}{3}Utenti inattivi eliminati: {4}", Format(dDel, "dd/MM/yyyy"), Format(Today, "dd/MM/yyyy"), NL, NL, rec.ToString), "Fatto!", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End If

    End Sub


    ''' <summary>
    ''' Empties the operations log table in one statement. The query is given no connection, so
    ''' ScriviQuery uses its own.
    ''' </summary>
    Private Sub adm_clearStorico_Click(sender As Object, e As EventArgs) Handles adm_clearStorico.Click

        If MessageBox.Show("Lo storico operazioni verrà cancellato." & vbCrLf & vbCrLf & "Procedere?", "Attenzione!", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.No Then
            Exit Sub
        Else
            If ScriviQuery("DELETE FROM LogsOp") Then
                MessageBox.Show("Operazione completata!", "...fatto!", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("Operazione fallita!", "Oops!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Permanently removes every row marked Stato = 2 and the rows that reference it. Child rows
    ''' are removed before their parents. Any exception ends the sequence at that step and shows a
    ''' failure message instead of the completion message.
    ''' </summary>
    Private Sub adm_clearAllOld_Click(sender As Object, e As EventArgs) Handles adm_clearAllOld.Click
        ' The test is against No, so only a Yes answer continues.
        If MessageBox.Show(
                      "Questa operazione pulirà completamente l'archivio da tutti i dati eliminati e non più visibili sul programma." & vbCrLf &
                      vbCrLf &
                      "Utilizzare solo in caso di rallentamenti del programma! L'operazione non sarà reversibile." & vbCrLf &
                      vbCrLf &
                      "Procedere?",
                      "Attenzione!",
                      MessageBoxButtons.YesNo,
                      MessageBoxIcon.Exclamation
                      ) <> DialogResult.No Then

            Dim dt As DataTable
            Me.Cursor = Cursors.WaitCursor

            Try
                Using cn As SQLiteConnection = NewCN()

                    'Utenti
                    dt = FillFromDA("SELECT ID FROM Utenti WHERE Stato = 2", cn)
                    For Each r As DataRow In dt.Rows
                        Dim ID As Integer = r.Item(0)
                        ScriviQuery(String.Format("DELETE FROM UtentiFP WHERE idUser = {0}", ID), cn)
                        ScriviQuery(String.Format("DELETE FROM Iscrizioni WHERE idUser = {0}", ID), cn)
                        ScriviQuery(String.Format("DELETE FROM Certificati WHERE idUser = {0}", ID), cn)
                        ScriviQuery(String.Format("DELETE FROM Pagamenti WHERE idUser = {0}", ID), cn)
                        ' pulisci_accessi is False because the next call already removes every
                        ' Accessi row for this user by idUser.
                        pulisciUserAbb(cn, "idUser", ID, False)
                        pulisclanneVexi(cn, "idUser", ID)
                        ScriviQuery(String.Format("DELETE FROM Link_UserDisc WHERE idUser = {0}", ID), cn)
                    Next
                    ScriviQuery("DELETE FROM Utenti WHERE Stato = 2", cn)
                    dt.Dispose()
                    ' This also purges links that were soft-deleted on their own, such as those
                    ' marked by adm_clearAbb_Click or adm_clearInattivi_Click, even when the user
                    ' is still active.
                    pulisciUserAbb(cn, "Stato", 2)

                    'Iscrizioni
                    dt = FillFromDA("SELECT ID FROM Iscrizioni WHERE Stato = 2", cn)
                    For Each r As DataRow In dt.Rows
                        Dim idIscr As Integer = r.Item(0)
                        ' CosaPag = 2 marks payments that belong to an enrollment. pulisciUserAbb
                        ' removes the CosaPag = 1 payments, which belong to subscription links.
                        ScriviQuery(String.Format("DELETE FROM Pagamenti WHERE CosaPag = 2 AND idOggetto = {0}", idIscr), cn)
                    Next
                    dt.Dispose()
                    ScriviQuery("DELETE FROM Iscrizioni WHERE Stato = 2", cn)
                    ' dbgAccessi is emptied entirely, whatever the Stato of its rows.
                    ScriviQuery("DELETE FROM dbgAccessi", cn)

                    '-- Lettori
                    dt = FillFromDA("SELECT ID FROM Lettori WHERE Stato = 2", cn)
                    For Each r As DataRow In dt.Rows
                        Dim idTerm As Integer = r.Item(0)
                        ' Link_DiscTerm is cleared from both sides: here by reader, below by
                        ' discipline.
                        ScriviQuery(String.Format("DELETE FROM Link_DiscTerm WHERE idTerm = {0}", idTerm), cn)
                    Next
                    dt.Dispose()
                    ScriviQuery("DELETE FROM Lettori WHERE Stato = 2", cn)

                    '-- Discipline
                    dt = FillFromDA("SELECT ID FROM Discipline WHERE Stato = 2", cn)
                    For Each r As DataRow In dt.Rows
                        Dim idDisc As Integer = r.Item(0)
                        ScriviQuery(String.Format("DELETE FROM Link_DiscTerm WHERE idDisc = {0}", idDisc), cn)
                        ScriviQuery(String.Format("DELETE FROM Link_DiscAbb WHERE idDisc = {0}", idDisc), cn)
                        ScriviQuery(String.Format("DELETE FROM Link_UserDisc WHERE idDisc = {0}", idDisc), cn)
                    Next
                    dt.Dispose()
                    ScriviQuery("DELETE FROM Discipline WHERE Stato = 2", cn)

                    'Abbonamenti
                    dt = FillFromDA("SELECT ID FROM Abbonamenti WHERE Stato = 2", cn)
                    For Each r As DataRow In dt.Rows
                        Dim idAbb As Integer = r.Item(0)
                        ScriviQuery(String.Format("DELETE FROM Link_DiscAbb WHERE idAbb = {0}", idAbb), cn)
                        ' This overload opens a separate connection for each subscription instead
                        ' of reusing cn.
                        pulisciUserAbb("idAbb", idAbb)
                    Next
                    ScriviQuery("DELETE FROM Abbonamenti WHERE Stato = 2", cn)

                End Using

            Catch ex As Exception
                Me.Cursor = Cursors.Default
                MessageBox.Show("Operazione fallita!", "Oops!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End Try
            Me.Cursor = Cursors.Default
            MessageBox.Show("Operazione completata!", "..fatto!", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    ''' <summary>
    ''' Convenience overload that opens its own connection and passes the result of the
    ''' connection-based overload back.
    ''' </summary>
    Function pulisciUserAbb(ByVal campoRicerca As String, ByVal val As String, Optional ByVal pulisci_accessi As Boolean = True)
        Using cn As SQLiteConnection = NewCN()
            pulisciUserAbb = pulisciUserAbb(cn, campoRicerca, val, pulisci_accessi)
        End Using
    End Function
    ''' <summary>
    ''' Deletes the Link_UserAbb rows where the given column equals val, together with their
    ''' dependants. campoRicerca is inserted as a column name and val as a literal, so ("idUser", 5)
    ''' selects with "WHERE idUser = 5". For each link, the CosaPag = 1 payments and the
    ''' LogsScadenze rows keyed by the link ID go first, and optionally its Accessi rows. The links
    ''' are deleted last. It returns True when every step ran without an exception, and False
    ''' otherwise.
    ''' </summary>
    Function pulisciUserAbb(ByRef cn As SQLiteConnection, ByVal campoRicerca As String, ByVal val As String, Optional ByVal pulisci_accessi As Boolean = True)
        Try
            Dim dt As DataTable = FillFromDA(String.Format("SELECT ID FROM Link_UserAbb WHERE {0} = {1}", campoRicerca, val), cn)
            For Each r As DataRow In dt.Rows
                Dim ID As Integer = r.Item(0)
                ScriviQuery(String.Format("DELETE FROM Pagamenti WHERE CosaPag = 1 AND idOggetto = {0}", ID), cn)
                ScriviQuery(String.Format("DELETE FROM LogsScadenze WHERE idAbb = {0}", ID), cn)
                ' Goes through the overload that opens its own connection, not cn.
                If pulisci_accessi Then pulisclanneVexi("idAbb", ID)
            Next
            ScriviQuery(String.Format("DELETE FROM Link_UserAbb WHERE {0} = {1}", campoRicerca, val), cn)
            Return True
        Catch ex As Exception
            If DEBUG Then MessageBox.Show("DEBUG: " & ex.Message, "pulisciUserAbb", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return False
    End Function
    Function pulisclanneVexi(ByVal campoRicerca As String, ByVal val As String)
        Using cn As SQLiteConnection = NewCN()
            pulisclanneVexi = pulisclanneVexi(cn, campoRicerca, val)
        End Using
    End Function
    ''' <summary>
    ''' Same column/value pattern as pulisciUserAbb. The Accessi_multiAbb rows that point at each
    ''' access through idLog are removed before the Accessi rows themselves.
    ''' </summary>
    Function pulisclanneVexi(ByRef cn As SQLiteConnection, ByVal campoRicerca As String, ByVal val As String)

        Try
            Dim dt As DataTable = FillFromDA(String.Format("SELECT ID FROM Accessi WHERE {0} = {1}", campoRicerca, val), cn)
            For Each r As DataRow In dt.Rows
                Dim ID As Integer = r.Item(0)
                ScriviQuery(String.Format("DELETE FROM Accessi_multiAbb WHERE idLog = {0}", ID), cn)
            Next
            ScriviQuery(String.Format("DELETE FROM Accessi WHERE {0} = {1}", campoRicerca, val), cn)
            Return True
        Catch ex As Exception
            If DEBUG Then MessageBox.Show("DEBUG: " & ex.Message, "pulisclanneVexi", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return False

    End Function

    ''' <summary>
    ''' One handler for both radio buttons. Only the input that belongs to the selected mode stays
    ''' editable.
    ''' </summary>
    Private Sub rCancInattivi_CheckedChanged(sender As Object, e As EventArgs) Handles rCancInattiviData.CheckedChanged, rCancInattiviGiorni.CheckedChanged
        dClearIscr.Enabled = rCancInattiviData.Checked
        nInattiviGiorni.Enabled = rCancInattiviGiorni.Checked
    End Sub

    Private Sub dClearIscr_ValueChanged(sender As Object, e As EventArgs) Handles dClearIscr.ValueChanged
        ' Caps the cut-off at yesterday, so today's activity can never count as inactivity.
        ' Assigning Value raises this event again, but the new value passes the test, so the
        ' recursion stops after one step.
        If dClearIscr.Value > Today.AddDays(-1) Then dClearIscr.Value = Today.AddDays(-1)
    End Sub
#End Region

#Region " Eventi Password "
    Private Sub ck_CheckedChanged(sender As Object, e As EventArgs) Handles _
        ckPwd.CheckedChanged,
        ckPwd_admPanel.CheckedChanged, ckPwd_logsOp.CheckedChanged, ckPwd_avvio.CheckedChanged,
        ckPwd_pag.CheckedChanged, ckPwd_strut.CheckedChanged, ckPwd_reports.CheckedChanged, ckPwd_settings.CheckedChanged,
        ckPwd_abb_new.CheckedChanged, ckPwd_abb_edit.CheckedChanged, ckPwd_abb_del.CheckedChanged,
        ckPwd_iscr_new.CheckedChanged, ckPwd_iscr_edit.CheckedChanged, ckPwd_iscr_del.CheckedChanged, ckPwd_iscr_newItems.CheckedChanged, ckPwd_iscr_editItems.CheckedChanged,
        ckPwd_let_new.CheckedChanged, ckPwd_let_edit.CheckedChanged, ckPwd_let_del.CheckedChanged, ckPwd_let_aziona.CheckedChanged,
        ckStorico.CheckedChanged, ckBackup.CheckedChanged

        ' Any change to a flag marks the form as modified. Ok_Click saves all flags together, so
        ' which box changed does not matter.
        If Not Ok.Enabled Then Ok.Enabled = True

    End Sub
    ''' <summary>
    ''' Opens the password dialog in mode 1. On OK the label reflects the pending state. adm_pwd is
    ''' checked first, so any OK while no password is saved shows the "set" text. Otherwise an empty
    ''' adm_newPW reads as removal, and anything else as a change. Nothing is stored until Ok_Click.
    ''' </summary>
    Private Sub adm_setPwd_Click(sender As Object, e As EventArgs) Handles adm_setPwd.Click

        frmPwd1 = New frmPwd
        frmPwd1.Operazione = 1
        Dim res As DialogResult = frmPwd1.ShowDialog
        If res = Windows.Forms.DialogResult.OK Then
            If adm_pwd = "" Then
                lAvviso.Text = "Passw. impostata! Salvare"
                lAvviso.ForeColor = Color.DarkGreen
            ElseIf adm_newPW = "" Then
                lAvviso.Text = "Passw. rimossa! Salvare"
                lAvviso.ForeColor = Color.DarkRed
            Else
                lAvviso.Text = "Passw. modificata! Salvare"
                lAvviso.ForeColor = Color.Indigo
            End If
            If Not Ok.Enabled Then Ok.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' The button is visible only when DEBUG is set (see Load). It shows both the saved password
    ''' and the pending one.
    ''' </summary>
    Private Sub debug_admincheckPW_Click(sender As Object, e As EventArgs) Handles debug_admincheckPW.Click
        MessageBox.Show("Password di sistema: '" & adm_pwd & "'" & vbCrLf &
                        "Password in memoria per salvataggio: '" & adm_newPW & "'", "DEBUG: checkPW", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub


#End Region

    Private Sub bu_BackupLocation_Click(sender As Object, e As EventArgs) Handles bu_BackupLocation.Click
        Dim dlg As FolderBrowserDialog
        Dim sel_path As String
        ' Repeats the folder dialog until a folder passes the read/write check. Cancel leaves the
        ' current text untouched.
        Do While True
            dlg = New FolderBrowserDialog() With {
                .Description = "Selezionare cartella",
                .ShowNewFolderButton = True
                }
            If dlg.ShowDialog() <> DialogResult.OK Then Exit Sub
            sel_path = dlg.SelectedPath
            If checkFolder_RW(sel_path) Then
                Exit Do
            Else
                MessageBox.Show("La cartella selezionata non è valida o è protetta da scrittura", "Percorso non valido", MessageBoxButtons.OK, MessageBoxIcon.Information)
                dlg = Nothing
                sel_path = Nothing
            End If
        Loop
        ' Setting the text raises Tb_BackupLocation_TextChanged, which enables the save button.
        ' Choosing a folder alone does not store it.
        Tb_BackupLocation.Text = sel_path

    End Sub
    Private Sub Bu_BackupLocSave_Click(sender As Object, e As EventArgs) Handles Bu_BackupLocSave.Click
        Dim path As String = Tb_BackupLocation.Text
        If checkFolder_RW(path) Then
            ' A trailing backslash is added so the stored path ends with a separator, as
            ' Folder.Backup is compared against it: "D:\Dump" becomes "D:\Dump\".
            If path.Substring(path.Length - 1) <> "\" Then path &= "\"
            APP.Database.dumpPath = path
            APP.Database.Save()
            Bu_BackupLocSave.Enabled = False
        Else
            MessageBox.Show("La cartella selezionata non è valida o è protetta da scrittura", "Percorso non valido", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

    End Sub

    ''' <summary>
    ''' Handles only the default-location radio. CheckedChanged fires both when it is selected and
    ''' when it is cleared by choosing the custom one, so this one handler covers both. The default
    ''' path is saved immediately, while a custom path waits for Bu_BackupLocSave.
    ''' </summary>
    Private Sub Rb_BackupLocPredef_CheckedChanged(sender As Object, e As EventArgs) Handles Rb_BackupLocPredef.CheckedChanged
        Pa_SelectLocation.Visible = Rb_BackupLoc_Custom.Checked
        bu_BackupLocation.Enabled = Rb_BackupLoc_Custom.Checked
        If pDB.Enabled Then
            Bu_BackupLocSave.Enabled = Rb_BackupLoc_Custom.Checked
            If Rb_BackupLocPredef.Checked Then
                APP.Database.dumpPath = Folder.Backup
                APP.Database.Save()
            End If
        End If
    End Sub

    Private Sub Tb_BackupLocation_TextChanged(sender As Object, e As EventArgs) Handles Tb_BackupLocation.TextChanged
        ' Any edit, typed or set by the folder picker, requires an explicit save before it is
        ' stored.
        Bu_BackupLocSave.Enabled = True
    End Sub

    Private Sub adm_dbRecovery_Click(sender As Object, e As EventArgs) Handles adm_dbRecovery.Click
        frmRestore1 = New frmRestore
        ' Only an OK result from the restore dialog closes frmMain, with the global RIAVVIA flag
        ' set to True first.
        If frmRestore1.ShowDialog = DialogResult.OK Then
            RIAVVIA = True
            frmMain.Close()
        End If
    End Sub


End Class
