' Part of the main form: it initializes the selected access reader, manages the list of structures
' and handles a few menu and closing events. InitTerm checks that the device can be reached and
' desyncs it. It waits until no other reader operation is flagged, then rebuilds the reader's
' local user table. It then runs a brand-specific command chain that adds every failed step to one
' error counter. The final counter decides whether the Lettori row gets Sync = 2 and which buttons
' are enabled. The structure handlers share SEL_Strut_ID and the Stato column, where 1 marks the
' main structure and 2 a deleted one that popolaStrutture no longer lists.
Imports System.IO
Imports System.IO.Ports
Imports System.Threading
Imports CModule.Devices
Partial Public Class frmMain
    Inherits Form

#Region "Metodi"
    ''' <summary>
    ''' Returns False only on early exits: unknown or unreachable device, a declined
    ''' re-initialization, a failed DeSync, a failed final UPDATE or an exception. When device
    ''' commands fail it still returns True, after showing the error summary and leaving the UI in
    ''' the "NON INIZIALIZZATO" state.
    ''' </summary>
    Friend Function InitTerm(ByRef cn As SQLite.SQLiteConnection) As Boolean
        Try
            Dim dev As New w_device(cn, SEL_Term_ID)
            ' An undefined state means no reader matches SEL_Term_ID, so nothing is shown and
            ' nothing is touched.
            If dev.stato = device_states.undefined Then Return False 'Il lettore non esiste
            Cursor.Current = Cursors.WaitCursor
            'Stabilisce se c'è la connessione
            Dim isOk As Boolean
            ' This step only tests that the device can be reached. The real session for the
            ' commands is opened later by the Connect overload below.
            Select Case dev.Mode
                Case ts_connection_mode.net_1
                    isOk = dev.Connect(2000)
                    If Not isOk Then
                        Me.Cursor = Cursors.Default
                        MessageBox.Show("Impossibile comunicare con il dispositivo. Verificare la connessione.", "Connessione fallita", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                ' USB mode has no reachability check here and goes straight on.
                Case ts_connection_mode.usb_1
                Case ts_connection_mode.serial_1
                    ' The address is normalized before the exact match against the port names, so
                    ' " com 3" becomes "COM3". Only the port's presence is checked; the port is
                    ' not opened.
                    dev.addr = Trim(dev.addr.Replace(" ", "").ToUpper)
                    isOk = False
                    Dim serialPorts() As String = SerialPort.GetPortNames
                    For ix As Integer = 0 To serialPorts.Length - 1
                        If serialPorts(ix) = dev.addr Then
                            isOk = True
                            Exit For
                        End If
                    Next
                    If Not isOk Then
                        Me.Cursor = Cursors.Default
                        MessageBox.Show("Impossibile comunicare con il dispositivo. Verificare la connessione.", "Connessione fallita", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                Case Else
                    Me.Cursor = Cursors.Default
                    MessageBox.Show("Impossibile comunicare con il dispositivo. Metodo di comunicazione sconosciuto.", "Connessione fallita", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
            End Select
            Cursor.Current = Cursors.Default
            ' Re-initializing a reader that is already initialized needs an explicit Yes.
            ' Answering No leaves the device and the database untouched.
            If dev.sync = device_sync.initalized Then
                If MessageBox.Show(String.Format("Il dispositivo risulta già inizializzato!{0}{1}Effettuando una nuova inizializzazione il dispositivo potrebbe risultare non funzionante per qualche minuto.{2}{3}Eseguire l'inizializzazione?", NL, NL, NL, NL), "Attenzione!", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.No Then Return False
            End If
            ' This counter collects failures from the table step and from every device command.
            ' Most later blocks run only while it is still 0, so a failed DELETE or CREATE also
            ' skips the guarded device steps.
            Dim errors As Integer = 0
            'DeSync
            If Not dev.DeSync() Then Return False
            ScriviLog(String.Format("Inizializzazione lettore n.{0}", dev.id.ToString))
            Cursor.Current = Cursors.WaitCursor
            lTermStato.ForeColor = Color.Indigo
            lTermStato.Text = "ATTESA TERMINE DELLE OPERAZIONI IN CORSO SUI LETTORI..."
            ' This loop spins until the four sync markers are all zero. Only then is sync_Init
            ' claimed with this device's id. TermSync_Click clears that id again once InitTerm
            ' returns.
            Do
            Loop While sync_Apri <> 0 Or sync_Term <> 0 Or sync_Utenti <> 0 Or sync_Bio <> 0
            sync_Init = dev.id
            lTermStato.ForeColor = Color.Indigo
            lTermStato.Text = "INIZIALIZZAZIONE IN CORSO..."
            lTerm.Text = String.Format("Inizializzazione {0} in corso..", dev.DevFullName)

            'Ricrea tabella terminale
            Dim sTab As String
            ' The reader's local table is named from its id, so device 3 uses Rdr3_term. An
            ' existing table is emptied; a missing one is created with the user, card, password
            ' and time-zone columns.
            sTab = String.Format("Rdr{0}_term", dev.id.ToString)
            If DoesTableExist(sTab, cn.ConnectionString) Then
                'Svuota
                If Not ScriviQuery(String.Format("DELETE FROM {0}", sTab), cn) Then
                    errors += 1
                End If
            Else
                'Crea tabella
                If Not ScriviQuery(String.Format("CREATE TABLE {0} ([idUser] Integer, [Card] TEXT(10), [Psw] TEXT(6), [Tz] SHORT)", sTab), cn) Then
                    errors += 1
                End If
            End If
            ' Failed steps append their own line to this text, and the whole text is shown only
            ' when errors is not 0.
            Dim rMsg As String = "Errori rilevati:"
            ' The Select Case True below runs the first branch whose device list contains
            ' dev.Type. A type in none of the lists gets no device commands, and with no errors it
            ' still counts as initialized.
            If dev.Connect(True, True, 2000) Then
                'Esegue inizializzazione specifica della marca
                Select Case True
                    Case devices_shared.devList_CV.Contains(dev.Type)
                        Dim CVOk As CVIOACCESS_COM.TCVIOACCESS_COM = CType(dev.d, CV_Device).CV
                        Dim nRet As Integer

                        ' Each command reports through nRet, and here 0 means success. Clearing
                        ' the user info runs only after the event clear succeeds, and a failure at
                        ' either step adds one error and skips everything after it.
                        CVOk.CVClearEventInfo(0, nRet)

                        If nRet = 0 Then
                            CVOk.CVClearUserInfo(0, nRet)

                            If nRet = 0 Then
                                'TIMEZONES PLACEHOLDER
                                Dim AlwaysGreen As String = "00000000" ' FF(HEXcode)
                                Dim AllDay As String = "00002359"
                                Dim AlwaysRed As String = "00000000" ' 0(i(n)BINARY)
                                'TIMEZONES PLACEHOLDER
                                CVOk.CVModeSwitchControl(0, 1, nRet)
                                ' d runs from 0 to 7, so eight mode-switch entries are written.
                                ' Each failed call adds one error, but the loop does not stop
                                ' early.
                                For d = 0 To 7
                                    CVOk.CVSetModeSwitchTime(0, d, AlwaysGreen, AllDay, AlwaysRed, nRet)
                                    If nRet <> 0 Then
                                        errors += 1
                                    End If
                                Next

                                'Esegue FUNZIONI AVANZATE
                                term_setTZ(cn, dev.d, errors)

                                ' Six output-point delay settings are sent only when nothing has
                                ' failed so far. Each one that fails adds one error, and any
                                ' failure here blocks the alarm clear below.
                                If errors = 0 Then
                                    CVOk.CVSetOutputPointDelay(0, 0, 1, 0, 0, 0, 4, 0, 0, 0, nRet)
                                    If nRet <> 0 Then
                                        errors += 1
                                    End If
                                    CVOk.CVSetOutputPointDelay(0, 9, 1, 0, 0, 0, 4, 0, 0, 0, nRet)
                                    If nRet <> 0 Then
                                        errors += 1
                                    End If
                                    CVOk.CVSetOutputPointDelay(0, 1, 0, 1, 0, 0, 2, 0, 0, 0, nRet)
                                    If nRet <> 0 Then
                                        errors += 1
                                    End If
                                    CVOk.CVSetOutputPointDelay(0, 10, 0, 1, 0, 0, 2, 0, 0, 0, nRet)
                                    If nRet <> 0 Then
                                        errors += 1
                                    End If
                                    CVOk.CVSetOutputPointDelay(0, 11, 0, 0, 0, 0, 15, 0, 0, 0, nRet)
                                    If nRet <> 0 Then
                                        errors += 1
                                    End If
                                    CVOk.CVSetOutputPointDelay(0, 5, 1, 0, 0, 0, 4, 0, 0, 0, nRet)
                                    If nRet <> 0 Then
                                        errors += 1
                                    End If
                                End If

                                If errors = 0 Then
                                    'Alarm data clear 
                                    CVOk.CVRecorderAlarmEvent(0, 0, nRet)
                                    If nRet <> 0 Then
                                        errors += 1
                                    End If

                                End If
                            Else
                                errors += 1
                            End If
                        Else
                            errors += 1
                        End If

                    Case devices_shared.devList_ZK.Contains(dev.Type)

                    Case devices_shared.devList_AV.Contains(dev.Type)
                        Cursor.Current = Cursors.Default
                        Dim AV As IAVInterop = CType(dev.d, AVOld_Device).AV
                        ' Here success is 1, not 0. nRet starts at 1 so that the first guarded
                        ' step runs. Any step skipped through dbg_ask keeps the previous nRet, and
                        ' the chain goes on.
                        Dim nRet As Integer = 1
                        Dim admin_pwd As String = ""
                        ' Only for this model, the loop keeps asking until the trimmed entry is
                        ' numeric and between 0 and 999999. The value becomes the admin password
                        ' written further down.
                        If dev.Type = ts_devices.i955_v2 Then
                            Dim msg As String = String.Format("Digitare una password numerica compresa tra 0 e 999999.{0}{1}Verrà utilizzata come password dell'amministratore per il dispositivo lanneVex i955-V2.", NL, NL)
                            Do While Not IsNumeric(admin_pwd) OrElse (CLng(admin_pwd) < 0 Or CLng(admin_pwd) > 999999)
                                admin_pwd = Trim(InputBox(msg, "Impostazione della password amministratore", admin_pwd))
                                If Not IsNumeric(admin_pwd) OrElse (CLng(admin_pwd) < 0 Or CLng(admin_pwd) > 999999) Then
                                    MessageBox.Show(String.Format("Digitare una password numerica compresa tra 0 e 999999{0}{1}(numerica, da 1 a 6 cifre)", NL, NL), "Oops!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                End If
                            Loop
                        End If
                        If Not APP.Debug Then Cursor.Current = Cursors.WaitCursor

                        'ESEGUE INIZIALIZZAZIONE IN MODO PIU' CONSERVATIVO DATO CHE MOLTI DEI COMANDI DA ISTRUZIONI NON FUNZIONANO:
                        '   - 7001 cancella solo una persona alla volta
                        '   - 7016 vedi sopra
                        '   - 7003 non specificato cosa fa
                        '   - LE BIOMETRICHE NON VENGONO CANCELLATE (7002)

                        If nRet = 1 Then
                            'Cancella tutti gli utenti

                            If dev.Type <> ts_devices.i955_v2 Then
                                If dbg_ask("CKT_DeleteAllPersonInfo") Then nRet = AV.CKT_DeleteAllPersonInfo(0)
                                If nRet = 1 Then
                                    If dbg_ask("AV_Reconnect") Then AV_Reconnect(AV, dev)
                                    'Cancella tutti i dati
                                    If dbg_ask("CKT_ClearClockingRecord") Then AV.CKT_ClearClockingRecord(0, 0, 0)
                                End If
                            Else
                                If dbg_ask("CKT_ResetDevice") Then nRet = AV.CKT_ResetDevice(0)
                            End If

                            If nRet = 1 Then
                                ' Only iDR6 gets the SetWG and sleep-time settings. For other
                                ' types nRet is still 1 here, so the "WiegandSet failed!" branch
                                ' can only fire for iDR6.
                                If dev.Type = ts_devices.iDR6 Then
                                    If dbg_ask("AV_Reconnect") Then AV_Reconnect(AV, dev)
                                    If dbg_ask("CKT_SetWG") Then nRet = AV.CKT_SetWG(0, 1)
                                    If nRet = 1 Then
                                        If dbg_ask("CKT_SetSleepTime") Then AV.CKT_SetSleepTime(0, 10)
                                    End If
                                End If

                                If nRet = 1 Then
                                    If dbg_ask("AV_Reconnect") Then AV_Reconnect(AV, dev)
                                    ' Date and time are each tried twice, with a reconnect before
                                    ' each attempt. Only a second failure stops the chain.
                                    If dbg_ask("CKT_SetDeviceDate") Then nRet = AV.CKT_SetDeviceDate(0, Now.Year, Today.Month, Today.Day)
                                    If nRet <> 1 Then
                                        If dbg_ask("AV_Reconnect") Then AV_Reconnect(AV, dev)
                                        If dbg_ask("CKT_SetDeviceDate") Then nRet = AV.CKT_SetDeviceDate(0, Now.Year, Today.Month, Today.Day)
                                    End If

                                    If nRet = 1 Then
                                        If dbg_ask("AV_Reconnect") Then AV_Reconnect(AV, dev)
                                        If dbg_ask("CKT_SetDeviceTime") Then nRet = AV.CKT_SetDeviceTime(0, Now.Hour, Now.Minute, Now.Second)
                                        If nRet <> 1 Then
                                            If dbg_ask("AV_Reconnect") Then AV_Reconnect(AV, dev)
                                            If dbg_ask("CKT_SetDeviceTime") Then nRet = AV.CKT_SetDeviceTime(0, Now.Hour, Now.Minute, Now.Second)
                                        End If

                                        If nRet = 1 Then
                                            'Imposta la precisione della comparazione
                                            If dev.d.isBiometric Then
                                                If dbg_ask("CKT_SetComparePrecision") Then AV.CKT_SetComparePrecision(0, 0)
                                            End If

                                            If dbg_ask("CKT_SetDoor") Then nRet = AV.CKT_SetDoor(0, 1)

                                            If nRet = 1 Then
                                                'Disabilita il campanello
                                                If dbg_ask("CKT_SetRingAllow") Then nRet = AV.CKT_SetRingAllow(0, 0)
                                                If nRet = 1 Then
                                                    'Imposta i timezones
                                                    If dbg_ask("term_setTZ") Then term_setTZ(cn, dev.d, errors)

                                                    'Imposta password admin su iDR72
                                                    If dev.Type = ts_devices.i955_v2 AndAlso errors = 0 Then
                                                        ' This builds an admin record with PersonID 999999
                                                        ' on the i955_v2. It runs only when no error has
                                                        ' been counted, which includes errors that
                                                        ' term_setTZ reports.
                                                        Dim pinfo As New CModule.Devices.CKT_AV.PERSONINFO

                                                        pinfo.PersonID = 999999
                                                        ' ReDim Preserve fixes the byte arrays at 8 and 12
                                                        ' elements. A password of "1234" becomes its 4 bytes
                                                        ' plus 4 zero bytes, and "ADMIN" becomes 5 bytes
                                                        ' plus 7 zeros.
                                                        pinfo.Password = System.Text.Encoding.Default.GetBytes(admin_pwd)
                                                        ReDim Preserve pinfo.Password(7)
                                                        pinfo.Name = System.Text.Encoding.Default.GetBytes("ADMIN")
                                                        ReDim Preserve pinfo.Name(11)
                                                        pinfo.Group = 1
                                                        pinfo.Other = 1

                                                        If dbg_ask("CKT_ModifyPersonInfo") Then nRet = AV.CKT_ModifyPersonInfo(0, pinfo)

                                                        If nRet <> 1 Then
                                                            errors += 1
                                                        End If

                                                        ' The credentials are shown even when
                                                        ' ModifyPersonInfo failed. In that case the failure
                                                        ' is already counted in errors.
                                                        Dim info As String = String.Format("{0}{1}Utilizzare i seguenti dati per accedere al menù del dispositivo:{2}{3}Num. Utente Admin: 999999{4}Password Admin: {5}", NL, NL, NL, NL, NL, admin_pwd)
                                                        MessageBox.Show(info, "Password amministratore", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                                    End If

                                                Else
                                                    errors += 1
                                                    rMsg = rMsg & mdlComune.NL & "SetRingAllow failed!"
                                                End If
                                            Else
                                                errors += 1
                                                rMsg = rMsg & mdlComune.NL & "SetDoor failed!"
                                            End If
                                        Else
                                            errors += 1
                                            rMsg = rMsg & mdlComune.NL & "SetTime failed!"
                                        End If
                                    Else
                                        errors += 1
                                        rMsg = rMsg & mdlComune.NL & "SetDate failed!"
                                    End If
                                Else
                                    errors += 1
                                    rMsg = rMsg & mdlComune.NL & "WiegandSet failed!"
                                End If
                            Else
                                errors += 1
                                rMsg = rMsg & mdlComune.NL & "DataClear failed!"
                            End If
                        Else
                            errors += 1
                        End If
                    Case devices_shared.devList_AVCom.Contains(dev.Type)
                        Dim com_dev As AVCom_Device = dev.d
                        ' OrElse stops early, so DelRecords is not called when DelUsers fails.
                        ' Either failure counts as one error.
                        If Not com_dev.DelUsers OrElse Not com_dev.DelRecords Then
                            errors += 1
                            rMsg = rMsg & mdlComune.NL & "DataClear failed!"
                        End If
                        If errors = 0 Then
                            If Not com_dev.SyncClock Then
                                errors += 1
                                rMsg = rMsg & mdlComune.NL & "SyncClock failed!"
                            End If
                        End If
                        If errors = 0 Then
                            ' The current basic configuration is read and passed through
                            ' prepare_basicCFG. A password of 0 or less, or a volume above 5, is
                            ' treated as a failed read, and nothing is written back.
                            Dim com_cmd As AVCom.CCHEX_SET_BASIC_CFG_INFO_STRU = com_dev.prepare_basicCFG(com_dev.GetBasicCFG)
                            If com_cmd.password <= 0 OrElse com_cmd.volume > 5 Then
                                errors += 1
                                rMsg = rMsg & mdlComune.NL & "GetBasicCFG failed!"
                            Else
                                'MODIFICA COMUNE A TUTTI I LETTORI AVCOM
                                'SPOSTA IL DELAY A ISTRUZIONI BASIC CFG2 ASSIEME A TUTTE LE ALTRE PER NON DOVER FARE NUOVAMENTE UNA CHIAMATA
                                com_cmd.delay_for_sleep = 0
                                'FINE MODIFICA
                                If Not com_dev.SetBasicCFG(com_cmd) Then
                                    errors += 1
                                    rMsg = rMsg & mdlComune.NL & "SetBasicCFG failed!"
                                End If
                            End If
                        End If
                        If errors = 0 Then
                            Dim com_cmd2 As AVCom.CCHEX_GET_BASIC_CFG_INFO2_STRU_EXT_INF = com_dev.GetBasicCFG2
                            ' The second configuration counts as unread only when both
                            ' wiegand_range and record_over_alarm are 0 or less. If either is
                            ' positive, the Wiegand, bell and lock-delay fields are changed and
                            ' written back.
                            If com_cmd2.wiegand_range <= 0 AndAlso com_cmd2.record_over_alarm <= 0 Then
                                errors += 1
                                rMsg = rMsg & mdlComune.NL & "GetBasicCFG2 failed!"
                            Else
                                com_cmd2.wiegand_type = 1
                                com_cmd2.bell_lock = 0
                                com_cmd2.lock_delay = 1
                                If com_dev.isBiometric Then
                                    com_cmd2.auto_update = 1
                                    com_cmd2.compare_level = 0
                                End If
                                If Not com_dev.SetBasicCFG2(com_cmd2) Then
                                    errors += 1
                                    rMsg = rMsg & mdlComune.NL & "SetBasicCFG2 failed!"
                                End If
                            End If
                        End If
                        If errors = 0 Then
                            ' A False return from term_setTZ adds its own error and message, on
                            ' top of anything term_setTZ itself adds to errors.
                            If Not term_setTZ(cn, dev.d, errors) Then
                                errors += 1
                                rMsg = rMsg & mdlComune.NL & "SetTZ failed!"
                            End If
                        End If
                End Select
            Else
                errors += 1
                rMsg = rMsg & mdlComune.NL & "Connection failed!"
            End If
            Cursor.Current = Cursors.Default
            ' Only a run with no errors sets Sync = 2 for the reader. It also enables TermLock,
            ' enables BackupFP when that button is visible, and raises both refresh flags.
            If errors = 0 Then
                lTerm.Text += "OK"
                If Not ScriviQuery("UPDATE Lettori SET Sync = 2 WHERE ID = " & SEL_Term_ID.ToString) Then Return False
                If BackupFP.Visible Then BackupFP.Enabled = True
                TermLock.Enabled = True
                Me.lTermStato.Text = "INIZIALIZZATO CORRETTAMENTE"
                Me.lTermStato.ForeColor = Color.DarkGreen
                forzaRefresh_Term = True
                forzaRefresh_Utenti = True
            Else
                If BackupFP.Visible Then BackupFP.Enabled = False
                TermLock.Enabled = False
                Me.lTermStato.Text = "NON INIZIALIZZATO"
                Me.lTermStato.ForeColor = Color.DarkOrange
                lTerm.Text += "FAIL"
                MessageBox.Show(String.Format("Sono stati riscontrati problemi di comunicazione con il dispositivo!{0}{1}Inizializzazione fallita!", NL, NL), "Attenzione!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                MessageBox.Show(rMsg)
            End If
            Return True
        Catch ex As Exception
            If BackupFP.Visible Then BackupFP.Enabled = False
            Me.lTermStato.Text = "NON INIZIALIZZATO"
            Me.lTermStato.ForeColor = Color.DarkOrange
            lTerm.Text += "FAIL"
            Me.Cursor = Cursors.Default
            MessageBox.Show(ex.Message, "Inizializzazione fallita!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Outside debug mode it always returns True, so every guarded device call runs. In debug mode,
    ''' answering No skips just that one call, and the chain goes on with the previous result.
    ''' </summary>
    Private Function dbg_ask(ByVal text As String) As Boolean
        If Not APP.Debug Then Return True
        Dim retOK As Boolean = True
        If MessageBox.Show(String.Format("{0}?", text), "[Debug]", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.No Then retOK = False
        Return retOK
    End Function

    ''' <summary>
    ''' Drops the current link and registers again using the device's mode. net_1 registers by port
    ''' and address, and every other mode, serial included, registers over USB.
    ''' </summary>
    Private Sub AV_Reconnect(ByRef AV As CModule.Devices.IAVInterop, ByRef device As w_device)
        AV.CKT_Disconnect()
        If device.Mode = ts_connection_mode.net_1 Then
            AV.CKT_RegisterNetWithPort(0, device.port, device.addr)
        Else
            AV.CKT_RegisterUSB(0, 0)
        End If
    End Sub

    Private Sub TermSync_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TermSync.Click
        InitTerm()
        ' Clears the init marker after every exit of InitTerm, including the early returns and the
        ' Catch branch, none of which reset it. InitTerm runs on the UI thread, so this line runs
        ' only after it has finished.
        sync_Init = 0
    End Sub

#End Region

#Region "Funzioni"

    ''' <summary>
    ''' Builds an "HHmm" string by padding hour and minute to two digits each. For 9:05 the hour "9"
    ''' becomes "09", the minute "5" becomes "05", and the result is "0905".
    ''' </summary>
    Private Function preparaStrRefresh(ByVal orario As Date) As String
        Dim ris As String = orario.Hour
        If ris.Length < 2 Then
            ris = "0" & ris
        End If

        Dim risOra As String = orario.Minute
        If risOra.Length < 2 Then
            risOra = "0" & risOra
        End If

        ris += risOra
        Return ris
    End Function
#End Region

#Region "STRUTTURE"
    ''' <summary>
    ''' Opens its own connection through NewCN, fills the list through the overload below and
    ''' disposes the connection afterwards.
    ''' </summary>
    Friend Sub popolaStrutture()
        Using cn As SQLite.SQLiteConnection = NewCN()
            popolaStrutture(cn)
        End Using
    End Sub

    ''' <summary>
    ''' Rebuilds the list from every structure whose Stato is not 2. The item Name holds the ID, and
    ''' the main structure (Stato 1) is painted PaleGreen and copied into SEL_Strut_ID. The
    ''' selection-dependent buttons are reset because Clear drops any selection.
    ''' </summary>
    Friend Sub popolaStrutture(ByRef cn As SQLite.SQLiteConnection)
        Dim item As ListViewItem
        listStrutture.Items.Clear()
        strutSel.Visible = False
        StrutLogo.Visible = False
        StrutDel.Enabled = False
        StrutMod.Enabled = False

        Dim dtStrut As DataTable = FillFromDA("SELECT * FROM Strutture WHERE Stato <> 2", cn)
        For Each dr As DataRow In dtStrut.Rows
            item = New ListViewItem
            item.Name = dr("ID").ToString
            item.Text = dr("Descrizione").ToString & " (" & dr("ID").ToString & ")"
            item.ImageIndex = 5
            If dr("Stato") = 1 Then
                item.BackColor = Color.PaleGreen
                SEL_Strut_ID = dr("ID")
            End If

            listStrutture.Items.Add(item)
        Next

        ' SEL_Strut_ID is only assigned from a Stato 1 row. When it is still 0 after the loop, the
        ' user is offered the registration form.
        If SEL_Strut_ID = 0 Then
            If MessageBox.Show("Nessuna struttura registrata! Registrarla ora?", "Dati azienda non presenti", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.No Then
                frmStrutture1 = New frmStrutture()
                frmStrutture1.ShowDialog()
            End If
        End If
    End Sub

    Private Sub strutSel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles strutSel.Click
        ' Every change to structures first passes the structure password check.
        If checkPwd(adm_pwd_strut) = False Then Return
        If listStrutture.SelectedItems.Count = 1 Then
            Using cn As New SQLite.SQLiteConnection(APP.Database.GetConnectionString(App_Database.dbmode.file))
                cn.Open()
                'Ripristina la vecchia struttura selezionata
                If Not ScriviQuery("UPDATE Strutture SET Stato = 0 WHERE Stato = 1") Then Exit Sub
                'Imposta la nuova struttura selezionata come principale
                If Not ScriviQuery("UPDATE Strutture SET Stato = 1 WHERE ID = " & listStrutture.SelectedItems(0).Name) Then Exit Sub
            End Using
            ' Reloading picks up the new main structure in SEL_Strut_ID and the green highlight.
            ' The logo is then refreshed on frmScreen1.
            popolaStrutture()
            frmScreen1.updLogo()
        Else
            strutSel.Visible = False
        End If

    End Sub

    Private Sub listStrutture_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles listStrutture.SelectedIndexChanged
        If listStrutture.SelectedItems.Count = 1 Then
            strutSel.Visible = True
            ' A green item is already the main structure, so the select button stays visible but
            ' is disabled for it.
            If listStrutture.SelectedItems(0).BackColor = Color.PaleGreen Then
                strutSel.Enabled = False
            Else
                strutSel.Enabled = True
            End If
            StrutLogo.Visible = True
            StrutDel.Enabled = True
            StrutMod.Enabled = True
        Else
            strutSel.Visible = False
            StrutLogo.Visible = False
            StrutDel.Enabled = False
            StrutMod.Enabled = False
        End If

    End Sub

    Private Sub StrutNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles StrutNew.Click
        If checkPwd(adm_pwd_strut) = False Then Return
        frmStrutture1 = New frmStrutture()
        frmStrutture1.ShowDialog()
    End Sub

    Private Sub StrutDel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles StrutDel.Click
        If checkPwd(adm_pwd_strut) = False Then Return
        ' The main structure cannot be deleted. Any other one is soft-deleted with Stato = 2,
        ' which removes it from the list on the reload that follows.
        If SEL_Strut_ID = listStrutture.SelectedItems(0).Name Then
            MessageBox.Show("Impossibile eliminare la struttura attualmente selezionta come principale!", "Impossibile!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            If MessageBox.Show(listStrutture.SelectedItems(0).Text & vbCrLf & vbCrLf & "Eliminare la struttura selezionata?", "Conferma eliminazione", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> Windows.Forms.DialogResult.No Then
                Using cn As SQLite.SQLiteConnection = NewCN()
                    If Not ScriviQuery("UPDATE Strutture SET Stato = 2 WHERE ID = " & listStrutture.SelectedItems(0).Name, cn) Then Exit Sub
                    popolaStrutture(cn)
                End Using
            End If
        End If
    End Sub

    Private Sub StrutMod_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles StrutMod.Click
        If checkPwd(adm_pwd_strut) = False Then Return
        frmStrutture1 = New frmStrutture()
        ' nStrut is set from the selected item's ID before ShowDialog, so the form edits that
        ' structure rather than creating a new one.
        frmStrutture1.nStrut = CInt(listStrutture.SelectedItems(0).Name)
        frmStrutture1.ShowDialog()
    End Sub

    Private Sub listStrutture_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles listStrutture.MouseDoubleClick
        ' StrutMod is enabled only while exactly one item is selected, so the double click never
        ' reaches an empty selection.
        If StrutMod.Enabled Then StrutMod.PerformClick()
    End Sub

    Private Sub StrutLogo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles StrutLogo.Click
        ' Without exactly one selected item there is no ID to pass, so nothing happens.
        If listStrutture.SelectedItems.Count <> 1 Then Return
        UpdateLogoStruttura(CInt(listStrutture.SelectedItems(0).Name))
    End Sub

#End Region

#Region "UTENTI"
    Private Sub UserIscrizioni_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UserIscrizioni.Click
        Dim frmIscr As New frmIscrizioni
        frmIscr.user = SEL_Utente
        frmIscr.ShowDialog()
        ' After the dialog closes, the user's enrolments are reloaded first. The enrolment and
        ' suspended-amount displays are then refreshed for the same SEL_Utente.
        SEL_Utente.Popola_Iscrizioni()
        popolaUser_Iscrizione(SEL_Utente)
        popolaUser_ImportoSospeso(SEL_Utente)
    End Sub

#End Region

#Region "SOCI"
    Private Sub ListAccessi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListAccessi.Click
        frmAccessi1 = New frmAccessi
        frmAccessi1.ShowDialog()
    End Sub

#End Region

    Private Sub frmMain_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Cursor = Cursors.WaitCursor
        ' CHIUDI is raised and the logger is told the close is under way. If thCheckAll is still
        ' alive, the handler waits a single fixed half second; it does not wait for the thread to
        ' end.
        CHIUDI = True

        If Not CModule.tsglobal.logger Is Nothing Then CModule.tsglobal.logger.CloseExecuted = True

        If Not IsNothing(thCheckAll) AndAlso thCheckAll.IsAlive Then Thread.Sleep(500)
        ' RIAVVIA is cleared before Application.Restart. A restart is never triggered in debug
        ' mode.
        If RIAVVIA AndAlso Not APP.Debug Then RIAVVIA = False : Application.Restart()
    End Sub

    Private Sub MostraIscritti_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MostraIscritti.Click
        Dim iscritti As New frmIscrizioni
        iscritti.ShowDialog()
    End Sub

#Region "TONI"
    Private Sub contexMenu_Lettori_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles contexMenu_Lettori.Opening
        ' The menu opens only for exactly one selected reader. Its first item is relabelled with
        ' the reader's text and tagged with its Name, and it is enabled only when the reader's
        ' icon is image 1.
        If listMainTerm.SelectedItems.Count <> 1 Then
            e.Cancel = True
        Else
            contexMenu_Lettori.Items.Item(0).Text = "Aziona " & listMainTerm.SelectedItems(0).Text
            contexMenu_Lettori.Items.Item(0).Tag = listMainTerm.SelectedItems(0).Name
            If listMainTerm.SelectedItems(0).ImageIndex = 1 Then
                contexMenu_Lettori.Items.Item(0).Enabled = True
            Else
                contexMenu_Lettori.Items.Item(0).Enabled = False
            End If
        End If
    End Sub
#End Region

End Class
