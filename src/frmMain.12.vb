' Handles the access readers listed in listMainTerm and the subscription details grid of the main
' form. A reader open request from the context menu or a double-click is only stored in
' tmp_aproID. AzionaLettore carries it out when syncUtenti checks that field between steps, and it
' clears the field before doing anything else. syncTerm maps a device's reachability to a status
' icon. syncUtenti aligns a terminal's user list with the database through a per-terminal mirror
' table Rdr{id}_term that records what was uploaded. sync_Apri holds the reader being opened for
' the whole of AzionaLettore and is set back to 0 on every exit.
Imports System.Data.SQLite
Imports CModule
Imports CModule.Devices
Imports CModule.Drawing
Imports CModule.Net
Imports CVIOACCESS_COM
Imports lanneVexControl
Imports velriDex.mdlClass
Imports Newtonsoft.Json.Linq
Imports tscore

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Lettori"

    ''' <summary>
    ''' Records the selected reader as a pending open request. The door is actuated only when
    ''' AzionaLettore is later called with this value, for example by syncUtenti between users.
    ''' </summary>
    Private Sub contexMenu_Lettori_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles contexMenu_Lettori.ItemClicked
        tmp_aproID = CInt(listMainTerm.SelectedItems.Item(0).Name)
        ScriviLog("Comandata apertura lettore n." & CInt(listMainTerm.SelectedItems.Item(0).Name) & " '" & listMainTerm.SelectedItems.Item(0).Text & "'")
    End Sub
    ''' <summary>
    ''' Makes the same request as the context menu, but only for a single selected reader whose list
    ''' icon index is 1. Readers with any other icon ignore the double-click.
    ''' </summary>
    Private Sub listMainTerm_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles listMainTerm.MouseDoubleClick
        If listMainTerm.SelectedItems.Count = 1 Then
            If listMainTerm.SelectedItems.Item(0).ImageIndex = 1 Then
                ScriviLog("Comandata apertura lettore n." & CInt(listMainTerm.SelectedItems.Item(0).Name) & " '" & listMainTerm.SelectedItems.Item(0).Text & "'")
                tmp_aproID = CInt(listMainTerm.SelectedItems.Item(0).Name)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the icon for a device's state. Unpinged and sync-disabled devices return before any
    ''' connection is tried. The first Case whose list contains the type wins, so list order decides
    ''' for a type that is in more than one list. CV readers connect with True as the first
    ''' argument, AV and AVCom with False, all with 750 last. A refused connect shows red, while
    ''' other types keep the not_yet_pinged icon.
    ''' </summary>
    Friend Function syncTerm(dev As w_device) As device_state_icon
        Try
            If dev.stato = w_device.ts_stato_terminali.not_yet_pinged Then Return device_state_icon.not_yet_pinged
            If dev.sync = 0 Then Return device_state_icon.disabled

            Select Case True            'Mi semplifica l'uso di condizioni multiple nel Select Case del tipo devList_AV.Contains(dev.Type)
                Case devList_CV.Contains(dev.Type)
                    Return If(dev.Connect(True, False, 750), device_state_icon.conn_ok, device_state_icon.conn_error_red)
                Case devList_AV.Contains(dev.Type)
                    Return If(dev.Connect(False, False, 750), device_state_icon.conn_ok, device_state_icon.conn_error_red)
                Case devList_AVCom.Contains(dev.Type)
                    Return If(dev.Connect(False, False, 750), device_state_icon.conn_ok, device_state_icon.conn_error_red)
                Case Else       '=> devList_AltriTerm
                    'N.B. su ts_devices.EasyNeu NON va emesso il Connect() perché il socket cosi aperto non viene più liberato... (altrimenti andrebbe aggiunta una funzione mirata per simili dispositivi)
                    Return device_state_icon.not_yet_pinged     'Resta Giallo (non verificabile), ma non rosso!
            End Select

        Catch ex As Exception
            If DEBUG Then MsgBox("syncTerm: " & NL & ex.Message)
            ' Orange rather than red marks an exception during the probe, as distinct from a
            ' Connect that simply returned False.
            Return device_state_icon.conn_error_orange
        End Try
    End Function

    'Ricarica gli utenti sul terminale facendo un ciclo di 3 query a seconda delle condizioni del rapporto tra i DB remoto/locale
    Friend Overloads Function syncUtenti(nTerm As Integer) As Boolean
        ' Opens a connection only for this call and disposes it after the sync returns, so callers
        ' without a connection can still sync one terminal.
        Using cn As SQLiteConnection = NewCN()
            Return syncUtenti(cn, nTerm)
        End Using
    End Function
    ''' <summary>
    ''' Returns False when the device is unpinged, in DA_server mode, unreachable or hits any
    ''' exception. Returns True after a completed pass or when CHIUDI stops it early. The CTS_User
    ''' field idDept is reused as an action marker: 0 add, 1 aligned, 2 delete, 3 update. Example:
    ''' the mirror holds users 5 and 7, and the query returns 5 unchanged plus 9. User 5 becomes 1,
    ''' 9 is appended with 0, and 7 stays 2 and is deleted.
    ''' </summary>
    Friend Overloads Function syncUtenti(ByRef cn As SQLiteConnection, nTerm As Integer) As Boolean
        Try
            Dim tmpDev As New w_device(nTerm)
            If tmpDev.stato = w_device.ts_stato_terminali.not_yet_pinged Then Return False

            ' Name of the per-terminal mirror table, for example Rdr4_term for device id 4. It is
            ' spliced into the SQL text, not bound as a parameter.
            Dim tb_usrName As String = $"Rdr{tmpDev.id}_term"
            If tmpDev.Mode = ts_connection_mode.DA_server Then Return False

            lTerm.Text = $"Sync {tmpDev.DevFullName} in corso.."
            If Not tmpDev.Connect(True, False, 750) Then Return False

            Dim dbTutUtenti As New List(Of CTS_User)
            ' Candidate users are those linked through a subscription to a discipline assigned to
            ' this terminal, with an active user, an unblocked subscription, a discipline state
            ' other than 2, a link that is active and already started, and a card or a PIN.
            ' DISTINCT gives one row per user as long as card and PIN match.
            Dim qUtenti As DataTable = FillFromDA($"
                SELECT DISTINCT u.ID, u.Card, u.Psw
                FROM (((Link_DiscTerm dt
                INNER JOIN Link_UserDisc ud ON dt.idDisc = ud.idDisc)
                INNER JOIN Link_UserAbb ua ON ud.idUserAbb = ua.ID)
                INNER JOIN Discipline d ON ud.idDisc = d.id)
                INNER JOIN Utenti u ON ua.idUser = u.ID
                INNER JOIN Abbonamenti a ON ua.idAbb = a.ID
                WHERE u.Stato = 1
                AND a.bloccato = 0
                AND d.Stato <> 2 AND (date(ua.DataInizio) <= DATE('now')) AND ua.Stato = 1
                AND dt.idTerm = @nTerm
                AND (length(u.Card) > 0 OR length(u.Psw) > 0);
                ", cn, nTerm)
            For Each dr As DataRow In qUtenti.Rows
                'Popolo la lista CTS_User tutti gli utenti della disciplina
                Dim tmpUser As New CTS_User With {.idUser = CInt(dr("ID")), .Card = dr("Card").ToString, .Pwd = dr("Psw").ToString}

                'Filtro i casi di blocco per iscrizioni & certificati
                Dim addRecord As Boolean = True
                ' With the enrollment block on, a user without an enrollment covering today and
                ' with Stato below 2 is left out. The certificate check below is skipped once
                ' addRecord is False.
                If APP.Settings.BloccoIscr And addRecord Then
                    If LeggiQueryScalar($"SELECT ID FROM Iscrizioni WHERE idUser = {tmpUser.idUser} AND ( date('now') BETWEEN date(DataInizio) AND date(DataFine) ) AND Stato < 2") = Nothing Then addRecord = False
                End If
                If APP.Settings.BloccoCert And addRecord Then
                    ' Requires a certificate whose expiry date is today or later.
                    If LeggiQueryScalar($"SELECT ID FROM Certificati WHERE idUser = {tmpUser.idUser} AND ( date('now') <= date(DataScadenza) )") = Nothing Then addRecord = False
                End If

                If addRecord Then
                    'Aggiungo fuso orario se valido (= l'utente può entrare), sennò non va in TzGroup(1)
                    Dim tmpTz As New ia_tz
                    ' Each active subscription link's TimeZone is assigned to calcola in turn. The
                    ' value read back afterwards becomes the group sent to the terminal, and how
                    ' successive assignments combine is decided inside ia_tz.
                    Dim qTz As DataTable = FillFromDA($"SELECT TimeZone FROM Link_UserAbb Where Stato = 1 And idUser = {tmpUser.idUser}", cn)
                    For Each dr_a As DataRow In qTz.Rows
                        tmpTz.calcola = CInt(dr_a(0))
                    Next
                    qTz.Dispose()

                    tmpUser.tzGroup = tmpTz.calcola
                    dbTutUtenti.Add(tmpUser)
                End If
            Next
            qUtenti.Dispose()

            ' Loads the mirror of what was previously uploaded to this terminal. idDept 2 marks
            ' every row as a deletion candidate until a matching remote user is found.
            Dim qdbTerm As DataTable = FillFromDA($"SELECT * FROM {tb_usrName}", cn)
            Dim dbTermUser As New List(Of CTS_User)
            For Each dr As DataRow In qdbTerm.Rows
                'Popolo la lista CTS_User tutti gli utenti già presenti in locale (devDB)
                Dim tmpUser As New CTS_User With {.idUser = CInt(dr("idUser")), .Card = dr("Card").ToString, .Pwd = dr("Psw").ToString, .tzGroup = CInt(dr("Tz")), .idDept = 2}
                dbTermUser.Add(tmpUser)
            Next
            '---------------------------------------------------------------------------
            If CHIUDI Then Return True      'Esco subito se richiesto dall'utente!!

            'Ora tiro fuori una lista con tutti i record che sono allineati e quelli da aggiornare
            'Mi serve per una successiva query e riprendere solo quelli con sono ALLINEATI!!.
            If tmp_aproID > 0 Then
                ' A pending open request is served in the middle of the sync. The sync then calls
                ' Connect again on its own device object before continuing, since AzionaLettore
                ' works through a separate one.
                AzionaLettore(tmp_aproID)
                lTerm.Text = $"Sync {tmpDev.DevFullName} in corso.."
                If Not tmpDev.Connect(False, False, 750) Then Return False           'Riaggancio...
            End If

            For Each u_remote In dbTutUtenti
                Dim SiTrova As Boolean = False

                ' Linear search by idUser. A changed card, PIN or time zone group marks the local
                ' copy 3, identical values mark it 1, and Exit For stops at the first match.
                For Each u_local In dbTermUser
                    If u_remote.idUser = u_local.idUser Then
                        SiTrova = True

                        If Not (u_local.Card = u_remote.Card And u_local.Pwd = u_remote.Pwd And u_local.tzGroup = u_remote.tzGroup) Then
                            'Aggiorna
                            u_local.idDept = 3
                        Else
                            'Allinea
                            u_local.idDept = 1
                        End If
                        Exit For
                    End If
                Next

                If Not SiTrova Then
                    'Aggiunge
                    u_remote.idDept = 0
                    ' The remote object itself joins the list with marker 0, so the upload below
                    ' sends the values just read from the database.
                    dbTermUser.Add(u_remote)            'Aggiunge il nuovo record alla lista per doverci fare cicla dopo!!
                End If
            Next

            'Ora nella lista in memoria (non sul db devo SOLO invertire quelli cancellati)
            For Each u_local In dbTermUser
                ' Checked on every user, so a stop request or an open command is handled between
                ' terminal operations rather than after the whole list.
                If CHIUDI Then Return True      'Esco subito se richiesto dall'utente!!
                If tmp_aproID > 0 Then
                    AzionaLettore(tmp_aproID)
                    lTerm.Text = $"Sync {tmpDev.DevFullName} in corso.."
                    If Not tmpDev.Connect(False, False, 750) Then Return False           'Riaggancio...
                End If

                ' Marker 1 has no case, so aligned users cause no terminal traffic. The mirror
                ' table changes only after the terminal call succeeds. A failed upload or delete
                ' therefore leaves the mismatch in place, and the next sync tries it again.
                Select Case u_local.idDept
                    Case 0         'Aggiunge
                        WriteLog($"Sync-Adding user {u_local.idUser} ( Card:'{u_local.GetCard(0)}' Pin:'{If(String.IsNullOrEmpty(u_local.Pwd), "", "****")}' Tz:'{u_local.tzGroup}' )", False)
                        If Term_UploadUser(u_local, tmpDev.d) Then
                            ' Single quotes in card and PIN are doubled because the values are
                            ' spliced into the SQL text.
                            ScriviQuery($"INSERT INTO {tb_usrName} VALUES ({u_local.idUser},'{u_local.Card.Replace("'", "''")}','{u_local.Pwd.Replace("'", "''")}',{u_local.tzGroup})", cn)
                            WriteLog("...done!", False)
                        End If
                    Case 2         'Esegue solo sul terminale!!
                        WriteLog($"Sync-Deleting user {u_local.idUser} ( Card:'{u_local.GetCard(0)}' Pin:'{If(String.IsNullOrEmpty(u_local.Pwd), "", "****")}' Tz:'{u_local.tzGroup}' ) ...", False)
                        If Term_DeleteUser(u_local, tmpDev.d) Then
                            ScriviQuery($"DELETE FROM {tb_usrName} WHERE idUser = {u_local.idUser}", cn)
                            WriteLog("...done!", False)
                        End If
                    Case 3      'Aggiorna (tutta il resto)
                        ' On iAcRevo the user is removed first and then uploaded again, rather
                        ' than updated in place. The result of that delete is not checked.
                        If tmpDev.Type = ts_devices.iAcRevo Then Term_DeleteUser(u_local, tmpDev.d)    'Su Revo' Aggiornare fa casino (0-0-0)
                        For Each u_remote In dbTutUtenti
                            If u_remote.idUser = u_local.idUser Then
                                WriteLog($"Sync-Updating user {u_local.idUser} ( Card:'{u_local.GetCard(0)}' Pin:'{If(String.IsNullOrEmpty(u_local.Pwd), "", "****")}' Tz:'{u_local.tzGroup}' )", False)
                                ' u_local still holds the mirror's old card, PIN and zone. So the
                                ' matching remote record is looked up, and its values are written
                                ' to both the terminal and the mirror.
                                If Term_UploadUser(u_remote, tmpDev.d) Then       'Uso i valori più freschi scaricati da Online_DB X l'upload
                                    ScriviQuery($"UPDATE {tb_usrName} SET Card = '{u_remote.Card.Replace("'", "''")}', Psw = '{u_remote.Pwd.Replace("'", "''")}', Tz = {u_remote.tzGroup} WHERE idUser = {u_local.idUser}", cn)
                                    WriteLog("...done!", False)
                                End If
                                Exit For
                            End If
                        Next
                End Select
            Next
            lTerm.Text &= "OK"

            '**Qua TRANNE i Revo' GLI AVEnter vuole un altro round....
            Select Case tmpDev.Type
                Case ts_devices.iAcRevo
                    ' Counts the users in the mirror after the pass, to compare with the user
                    ' count the iAcRevo terminal reports.
                    Dim dbTermUserNum As Integer = CInt(LeggiQueryScalar($"SELECT COUNT({tb_usrName}.idUser) AS dbTermUser FROM {tb_usrName}", cn))
                    Dim dev As CVIOACCESS_COM.TCVIOACCESS_COM = DirectCast(tmpDev.d, CV_Device).CV
                    Dim Status As Integer
                    Dim TermUserNum As UInt16      'Corrisponde === iTer.UserNumber 
                    dev.CVGetUserNumber(0, TermUserNum, Status)
                    ' Status 0 is treated as success. If the terminal answers but the counts
                    ' differ, all users are cleared on the terminal. If that also succeeds, the
                    ' mirror is emptied, so the next sync finds no local rows and uploads every
                    ' remote user with marker 0.
                    If Status = 0 AndAlso TermUserNum <> dbTermUserNum Then
                        dev.CVClearUserInfo(0, Status)
                        If Status = 0 Then ScriviQuery($"DELETE FROM {tb_usrName}", cn)
                    End If

            End Select
            '***********************************

            Return True

        Catch ex As Exception
            ' Any exception ends the pass with FAIL. Mirror rows already written stay, so the next
            ' sync only redoes what is still mismatched.
            lTerm.Text &= "FAIL"
            If DEBUG Then MsgBox("syncUtenti > " & ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Opens the door of reader nTerm. Clearing tmp_aproID first consumes the pending request, so
    ''' the checks in syncUtenti do not call this again for the same click. Unpinged and DA_server
    ''' readers are skipped with SKIP, and a failed connect shows a message box.
    ''' </summary>
    Friend Sub AzionaLettore(nTerm As Integer)
        tmp_aproID = 0              'Disabilita l'apertura da menu context e doppio click della lista stessa
        sync_Apri = nTerm

        Dim tmpDev As w_device = Nothing
        Try
            tmpDev = New w_device(nTerm)
            If tmpDev.stato = w_device.ts_stato_terminali.not_yet_pinged Then
                lTerm.Text &= "SKIP"
                sync_Apri = 0
                Exit Sub
            End If

            lTerm.Text = $"Azionamento {tmpDev.DevFullName} in corso.."
            If tmpDev.Mode = ts_connection_mode.DA_server Then
                lTerm.Text &= "SKIP"
                sync_Apri = 0
                Exit Sub
            End If

            If Not tmpDev.Connect(False, False, 750) Then
                lTerm.Text &= "FAIL"
                MessageBox.Show("Apertura fallita.", "Oops!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                'Semplifico x Codice
                Select Case True            'Mi semplifica l'uso di condizioni multiple nel Select Case del tipo devList_AV.Contains(dev.Type)
                    ' CV readers are handled in four steps: open, wait, set the remote IP and port
                    ' to the device's own address, then close. A nonzero close status is retried
                    ' up to 10 more times, 500 ms apart, for at most 11 close attempts. If every
                    ' attempt fails, the label gets no result suffix.
                    Case devList_CV.Contains(tmpDev.Type)
                        Dim dev As CVIOACCESS_COM.TCVIOACCESS_COM = DirectCast(tmpDev.d, CV_Device).CV
                        Dim ris As Integer
                        dev.CVOpenDoor(0, ris)        'Guarda su in activate.vb per questi controlli
                        If ris = 0 Then
                            Threading.Thread.Sleep(500)
                            dev.CVSetRemoteIPPort(CVIOACCESS_COM.TCVRemoteIPPort.root, tmpDev.addr, tmpDev.port, 0, ris)
                            dev.CVCloseDoor(0, ris)
                            If ris <> 0 Then        'Tento il secondo azionamento
                                Dim Attempt As Integer = 0
                                While ris <> 0 And Attempt < 10
                                    Attempt += 1
                                    Threading.Thread.Sleep(500)
                                    dev.CVSetRemoteIPPort(CVIOACCESS_COM.TCVRemoteIPPort.root, tmpDev.addr, tmpDev.port, 0, ris)
                                    dev.CVCloseDoor(0, ris)
                                End While
                            End If
                            If ris = 0 Then lTerm.Text &= "OK"
                        Else
                            lTerm.Text &= "FAIL"
                            MessageBox.Show("Apertura fallita.", "Oops!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    ' AV and AVCom readers use the generic OpenDoor of the wrapped device. A type
                    ' found in no list connects but gets no door command and no label suffix.
                    Case devList_AV.Contains(tmpDev.Type)
                        If tmpDev.d.OpenDoor() Then
                            lTerm.Text &= "OK"
                        Else
                            lTerm.Text &= "FAIL"
                            MessageBox.Show("Apertura fallita.", "Oops!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    Case devList_AVCom.Contains(tmpDev.Type)
                        If tmpDev.d.OpenDoor() Then
                            lTerm.Text &= "OK"
                        Else
                            lTerm.Text &= "FAIL"
                            MessageBox.Show("Apertura fallita.", "Oops!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                End Select
            End If

            ' Restores the default cursor. This line is skipped on the exception path.
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            lTerm.Text &= "FAIL"
            'Dirty-Fix x OpenCV
            If tmpDev IsNot Nothing AndAlso tmpDev.addr <> "" Then
                Dim tmp As String = ""
                Select Case tmpDev.Type
                    Case ts_devices.iAcRevo         'Mantis 0003349: Revo' ha lo stesso problema???
                        Dim dev As TCVIOACCESS_COM = DirectCast(tmpDev.d, CV_Device).CV
                        dev.CVSetRemoteIPPort(TCVRemoteIPPort.root, tmpDev.addr, tmpDev.port, 0, tmp)
                        dev.CVCloseDoor(0, tmp)
                End Select
            End If
            If DEBUG Then MsgBox(ex.Message)
        End Try
        ' Reached after both the try block and the catch, so sync_Apri ends at 0 on every exit, as
        ' it does on the early SKIP returns.
        sync_Apri = 0
    End Sub

#End Region

#Region "Pagina 1 - griglia Utenti ed Abbonamenti"

    ''' <summary>
    ''' Edits the single selected subscription of SEL_Utente, matched by comparing the item Name,
    ''' parsed as a Double, with the subscription id. If nothing matches, abbo is Nothing. Only an
    ''' OK result sets both refresh flags and repopulates the user's subscriptions and disciplines.
    ''' </summary>
    Private Sub UserAbbDettagli_Click(sender As Object, e As EventArgs) Handles UserAbbDettagli.Click
        If listUser_Abb.SelectedItems.Count = 1 Then
            Dim dlgUserAbbDett As New frmUserAbb_Dettagli() With {
            .abbo = SEL_Utente.abb.FirstOrDefault(Function(x) x.id = CDbl(listUser_Abb.SelectedItems(0).Name)),
            .user = SEL_Utente
        }
            If dlgUserAbbDett.ShowDialog() = Windows.Forms.DialogResult.OK Then
                forzaRefresh_Abb = True                 'Cosi questi due Grid ricaricano in GridAbbonamentiView()
                forzaRefresh_Utenti = True
                popolaUser_AbbDisc(SEL_Utente)
            End If
        End If
    End Sub
    Private Sub listUser_Abb_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles listUser_Abb.MouseDoubleClick
        ' Goes through the button, so a double-click follows the same enabled state and the same
        ' handler as the button.
        If UserAbbDettagli.Enabled Then UserAbbDettagli.PerformClick()
    End Sub

    ''' <summary>
    ''' Shared overload that opens its own connection, delegates to the overload taking one, and
    ''' disposes the connection once the result is returned.
    ''' </summary>
    Friend Overloads Shared Function pdf_scheda(ByVal idUserAbb As Integer) As Boolean
        Using cn As SQLiteConnection = NewCN()
            Return pdf_scheda(idUserAbb, cn)
        End Using
    End Function

#End Region

End Class
