' Watches for a particular USB fingerprint reader and handles the form's biometric and maintenance
' buttons. Window messages in WndProc start a background scan of USB devices. If the reader's
' vendor and device IDs are present and no search is running, a task polls Ubio_FindDevice until
' it connects, StartFindUbio is cleared, or CHIUDI is set. Ubio_FindDevice holds the shared mutex
' mut and waits while the sync_Init, sync_Utenti or sync_Bio counters are positive. When the
' device is found or lost, it enables or disables the two registration buttons through Invoke.
Imports CModule
Imports System.Threading
Imports velriDex.mdlClass
Imports velriDex.mdlCloud
Imports velriDex.mdlSQL

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "UBio"

    ''' <summary>
    ''' Makes the check and set of StartFindUbio atomic, so scans started by bursts of window
    ''' messages create only one polling task.
    ''' </summary>
    Private ReadOnly ubioLock As New Object

    Friend Sub Ubio_CheckPlugged()
        ' Each call starts a new thread, so the USB enumeration stays off the UI thread; the
        ' thread takes the caller's CurrentCulture.
        Dim tr As New Thread(Sub()
                                 Dim ListOfUSB As New List(Of USB.USBDeviceInfo)
                                 ListOfUSB = USB.UsbDevices
                                 If DEBUG Then
                                     Console.WriteLine("[Debug] ListOfUSB:")
                                     ListOfUSB.ForEach(Sub(u As USB.USBDeviceInfo)
                                                           Console.WriteLine($"VID: {u.VID} - PnpDevID: {u.PnpDeviceID}")
                                                       End Sub)
                                 End If
                                 ' The device counts as plugged only when one entry matches both
                                 ' the VID and the PnpDeviceID.
                                 If Not ListOfUSB.Any(Function(u As USB.USBDeviceInfo) u.VID = "0483" AndAlso u.PnpDeviceID = "5720") Then
                                     If StartFindUbio Then
                                         ' This runs on the scan thread, so the buttons are
                                         ' disabled through Invoke on the UI thread.
                                         Me.Invoke(Sub()
                                                       User_regFP.Enabled = False
                                                       User_regFP_2.Enabled = False
                                                   End Sub)
                                     End If
                                     ' Clearing the flag makes a running polling task exit at its
                                     ' next loop check.
                                     StartFindUbio = False
                                 Else
                                     SyncLock ubioLock
                                         If StartFindUbio = False Then
                                             StartFindUbio = True
                                             t_ubio = New Task(Sub()
                                                                   Console.WriteLine("UBio task Started")
                                                                   Dim conn As Boolean = False
                                                                   Dim maxcount As Int16 = 12
                                                                   ' Each outer pass tries Ubio_FindDevice once, then
                                                                   ' the inner loop waits before the next try.
                                                                   While conn = False AndAlso StartFindUbio AndAlso CHIUDI = False
                                                                       conn = Ubio_FindDevice()
                                                                       Dim t As Int16 = 0
                                                                       ' t runs from 0 to 12, giving 13 waits of 250 ms
                                                                       ' each, so attempts come about 3.25 s apart unless
                                                                       ' the exit check stops it sooner.
                                                                       While t <= maxcount
                                                                           Dim lastm As DateTime
                                                                           If (conn = True Or StartFindUbio = False Or CHIUDI = True) Then
                                                                               Exit While
                                                                           End If
                                                                           t += 1
                                                                           lastm = DateTime.UtcNow
                                                                           ' Spins until 250 ms have passed since lastm,
                                                                           ' instead of sleeping the task's thread.
                                                                           SpinWait.SpinUntil(Function() DateTime.UtcNow >= lastm.AddMilliseconds(250))
                                                                       End While
                                                                   End While
                                                                   Console.WriteLine("UBio task ended, Ubio connected = " & conn)
                                                               End Sub)
                                             t_ubio.Start()
                                         End If
                                     End SyncLock
                                 End If
                             End Sub) With {
            .CurrentCulture = Thread.CurrentThread.CurrentCulture
        }
        tr.Start()
    End Sub

    Friend Function Ubio_FindDevice() As Boolean
        ' Gives up at once while any sync counter is positive, without touching the mutex; the
        ' polling loop retries on its next pass.
        If sync_Init > 0 Or sync_Utenti > 0 Or sync_Bio > 0 Then Return False
        Dim conn As Boolean = False
        ' Waits up to 2.5 s for mut; on timeout conn stays False and the caller tries again later.
        Dim acquired As Boolean = mut.WaitOne(2500)
        If acquired And CHIUDI = False Then
            conn = CKT_AV_Bio.find_ubio()
            If conn Then
                Console.WriteLine("UBio connected")
                ' Runs from the polling task, so the buttons are enabled on the UI thread.
                Me.Invoke(Sub()
                              User_regFP.Enabled = True
                              User_regFP_2.Enabled = True
                          End Sub)
            End If
        End If
        ' Releases only a mutex that was acquired, because releasing an unowned mutex throws.
        If acquired Then mut.ReleaseMutex()
        Return conn
    End Function

    Private Sub info_biometric_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles info_biometric.LinkClicked
        Try
            Process.Start("https://service.vendor.example/informativa_acquisizione_biometrica.html")
        Catch ex As Exception
            MessageBox.Show(ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Lets the base class process the message first; the listed message codes, including 0x219
    ''' (WM_DEVICECHANGE), trigger a new USB scan.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)
        Try
            MyBase.WndProc(m)
            If m.Msg = &H8004 Or m.Msg = &H8000 Or m.Msg = &H219 Then
                Ubio_CheckPlugged()
            End If
        Catch ex As Exception
            ' Errors are only logged, so nothing is thrown back into the message loop.
            Console.WriteLine("[Error] WndProc: " & ex.Message)
        End Try
    End Sub

    Private Sub bu_del_fp_Click(sender As Object, e As EventArgs) Handles bu_del_fp2.Click, bu_del_fp1.Click
        Dim s As Button = sender
        ' The button's Tag holds the fingerprint slot number. The handler returns when no user is
        ' selected, the Tag is not numeric, or the user answers No.
        If SEL_Utente Is Nothing OrElse Not IsNumeric(s.Tag) OrElse MessageBox.Show($"L'impronta {s.Tag.ToString()} verrà cancellata. Procedere ?", "Cancellazione dati biometrici", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then Return
        Using cn = NewCN()
            ' With Tag 2 this sets nData2 and sData2 to NULL for the selected user.
            Dim q As String = $"UPDATE UtentiFP SET nData{s.Tag.ToString()} = NULL, sData{s.Tag.ToString()} = NULL WHERE idUser = {SEL_Utente.id.ToString()}"
            If ScriviQuery(q, cn) Then
                ' Each active fingerprint reader (Stato 1, Tipo 6, 7, 9, 16: the old 2 to 5 before the
                ' revision-66 remap) has its own Rdr{ID}_term table. The user's row is marked Card = 'x'.
                Dim dt As DataTable = FillFromDA("SELECT ID FROM Lettori WHERE Stato = 1 AND Tipo IN (6, 7, 9, 16)", cn)
                For Each r As DataRow In dt.Rows
                    q = $"UPDATE Rdr{r(0).ToString()}_term SET Card = 'x' WHERE idUser = {SEL_Utente.id.ToString()}"
                    ' The result of each reader update is not checked, so one failure does not
                    ' stop the others.
                    ScriviQuery(q, cn)
                Next
                ' Sets the refresh flag, reloads the user's biometric data and redraws the panel,
                ' so the deleted slot disappears at once.
                forzaRefresh_Utenti = True
                SEL_Utente.UpdateBio()
                popolaUser_bio(SEL_Utente)
            Else
                MessageBox.Show("Il comando non è andato a buon fine", "Oops!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Using
    End Sub

    Private Sub bu_dbg_update_Click(sender As Object, e As EventArgs) Handles bu_dbg_update.Click
        If MessageBox.Show($"[DEBUG MODE] State per registrare online l'aggiornamento alla versione {APP.GetVersion(False)} dell'applicazione{NL}Continuare?", "Reg.Version", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.No Then Return
        Dim pw As String
        Dim dn As Boolean = False
        ' Keeps asking until the input matches, ignoring case; empty input, which Cancel also
        ' gives, stops the whole operation.
        While Not dn
            pw = InputBox("Password?")
            If pw.Length = 0 Then
                MessageBox.Show("Operazione annullata")
                Return
            End If
            If pw.ToLower() = "<debug-password>" Then dn = True
        End While
        If MessageBox.Show($"Registrazione della versione {APP.GetVersion(False)} pronta, premere OK per avviare.", "Conferma n.2", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.Cancel Then Return
        Try
            Dim sp_svc As String = $"{WebHost}/services/sc_servizi.php"
            Console.WriteLine("[DEBUG] Invio update web: " & sp_svc)
            Dim se_upd_req As New sr_generic_request("update_app_version", Nothing)
            ' The request sends the full version string from GetVersion(True), while the dialogs
            ' show the short form.
            se_upd_req.params("app_version") = APP.GetVersion(True)
            se_upd_req.params("app_cod") = APP.cod
            Dim sec As New tscore.SecureReq(sp_svc, Nothing, "1", Nothing) With {.Crypt_key = "<CRYPT_KEY>"}
            ' The server's raw reply is shown as is; exceptions from the request go to the error
            ' box.
            Dim resp As String = se_upd_req.go(sec)
            MessageBox.Show("Risposta del server: " & resp)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

    Private Sub bu_usb_net_set_Click(sender As Object, e As EventArgs) Handles bu_usb_net_set.Click
        Dim d As New frmDevice_AV_net With {.device = New w_device(SEL_Term_ID)}
        d.ShowDialog()
        ' Resets sync_Init after the network dialog closes, which also lets Ubio_FindDevice go
        ' ahead again.
        sync_Init = 0
    End Sub

    Private Sub listAbbonamenti_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles listAbbonamenti.ColumnClick
        ' Sorting is done by the list control's own SortByColumn for the clicked column.
        listAbbonamenti.SortByColumn(e.Column)
    End Sub

    Private Sub listUser_Abb_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles listUser_Abb.ColumnClick
        listUser_Abb.SortByColumn(e.Column)
    End Sub

    Private Sub listCertScadenza_SelectedIndexChanged(sender As Object, e As EventArgs) Handles listCertScadenza.SelectedIndexChanged

    End Sub

    Private Sub releaseObject(ByVal obj As Object)
        Try
            System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
            ' obj is passed ByVal, so setting it to Nothing clears only the local copy; the
            ' caller's reference remains.
            obj = Nothing
        Catch ex As Exception
            obj = Nothing
        Finally
            ' Runs a garbage collection whether or not ReleaseComObject succeeded.
            GC.Collect()
        End Try
    End Sub

    Private Sub dbg_Test_Device_Click(sender As Object, e As EventArgs) Handles dbg_Test_Device.Click
        ' The Using block disposes the test form after its modal dialog closes.
        Using f As New frmTestDevice
            f.d = New w_device(Me.SEL_Term_ID).d
            f.ShowDialog()
        End Using
    End Sub

    Private Sub Btn_iscritto_pdf_Click(sender As Object, e As EventArgs) Handles Btn_iscritto_pdf.Click
        ' Does nothing when no user is selected, because the export dialog needs one.
        If SEL_Utente Is Nothing Then Return
        Using dlg As New dlgExportAnagrafiche With {.iscritto = SEL_Utente}
            dlg.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Clean up any resources being used.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sits in Finally so the base form is disposed even if disposing components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
