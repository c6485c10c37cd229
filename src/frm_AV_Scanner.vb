' Captures a fingerprint from a USB reader for one user and saves it as fingerprint 1 or 2. A
' preview thread polls the device into the shared fpFeature buffer and shows its images, while a
' watcher thread waits for that preview thread to end and then re-enables the form or closes it.
' Clicking the scan button while the watcher runs calls StopScan, which feeds fresh readings of
' fpFeature into a new AV_scanner_bio until it builds a template into fpBuff, then sets stop_scan
' to end the preview. Saving converts fpBuff into a database record and marks the user on key
' reader tables.
Imports CModule
Imports CModule.CKT_AV_Bio

Public Class frm_AV_Scanner

    ''' <summary>
    ''' Read by the preview thread and by StopScan's loop; setting it ends both, and the end of the
    ''' preview thread is what lets the watcher thread finish.
    ''' </summary>
    Public stop_scan As Boolean = False 'Flag di terminazione scan
    ''' <summary>
    ''' Set on the first FormClosing; it tells the watcher thread to close the form instead of
    ''' restoring the buttons, and keeps the second FormClosing from cancelling again.
    ''' </summary>
    Public chiudi As Boolean = False    'Flag di chiusura imminente
    ''' <summary>
    ''' Load closes the form while this is still 0, so the caller must set it before showing the
    ''' form.
    ''' </summary>
    Friend id_user As Integer = 0 'Id dell'utente proprietario dell'impronta
    ''' <summary>
    ''' Only the value 2 changes the initial selection; any other value leaves rb_fp2 unchecked.
    ''' </summary>
    Public finger_n As Integer = 1 'Numero di impronta da acquisire a sistema (fp1 / fp2)

    ''' <summary>
    ''' Preview reads the device; thScan only watches Preview and restores the UI once it ends.
    ''' </summary>
    Private Preview, thScan As Threading.Thread

    Public bio As New AV_scanner_bio

    ''' <summary>
    ''' Latest feature read by the preview thread; every access locks on this array instance, so the
    ''' field must keep pointing to the same array.
    ''' </summary>
    Private fpFeature(255) As Byte
    ''' <summary>
    ''' Template written by CreateFP in StopScan and converted by bu_save_Click; the save panel is
    ''' enabled only after the preview thread has stopped.
    ''' </summary>
    Private fpBuff(511) As Byte

    Private languageSection = "frm_AV_scanner"

    Private Sub frm_AV_Scanner_Load(sender As Object, e As EventArgs) Handles Me.Load
        SetUI()
        rb_fp2.Checked = finger_n = 2
        ' Closing here still runs FormClosing; thScan is not yet created, so nothing cancels the
        ' close.
        If id_user = 0 Then Me.Close()

    End Sub

    Private Sub SetUI()
        Me.Text = "Acquisizione Impronte da dispositivo USB"
        bu_scan.Text = "Avvia Scansione"
        la_log.Text = "Posizionare il dito ed avviare la scansione"
        Label1.Text = "Destinazione :"
        rb_fp1.Text = "Impronta 1"
        rb_fp2.Text = "Impronta 2"
        Label3.Text = "Anteprima"
        Label2.Text = "Mappa Riferimenti"

    End Sub

    Private Sub bu_scan_Click(sender As Object, e As EventArgs) Handles bu_scan.Click
        ' thScan stays alive as long as the preview runs, so the same button starts a scan when
        ' idle and finalises the capture while previewing.
        If Not IsNothing(thScan) Then
            If thScan.IsAlive Then
                StopScan()
            Else
                StartScan()
            End If
        Else
            StartScan()
        End If
    End Sub

    Public Sub StartScan()
        ' Removes leftover avz_ bitmap files from the temp folder before a new scan; FormClosing
        ' does the same.
        mdlComune.clearFile("bmp", "avz_", IO.Path.GetTempPath)
        pa_save.Enabled = False
        stop_scan = False
        bu_scan.Text = "Cattura Impronta..."
        la_log.Text = "In attesa della cattura..."

        Pb_cattura.Value = 0
        Pb_cattura.Enabled = False

        la_log.ForeColor = Color.DimGray
        bu_scan.Image = My.Resources.fingerprint_blue_plus_32
        Preview = New Threading.Thread(Sub()
                                           ' With ml = 7 and a 100 ms sleep the device is read
                                           ' about every 700 ms; cnt starts equal to ml so the
                                           ' first read happens at once.
                                           Dim ml = 7
                                           Dim cnt = ml
                                           While True
                                               If stop_scan Or mdlComune.CHIUDI Then Exit While
                                               If cnt >= ml Then
                                                   cnt = 0
                                                   Dim img1, img2 As Image
                                                   img1 = Nothing
                                                   img2 = Nothing
                                                   ' fpFeature is shared: this thread keeps overwriting
                                                   ' it between StopScan's readings; both sides lock it.
                                                   Dim got As Boolean
                                                   SyncLock fpFeature
                                                       got = get_bio_feature(fpFeature, img1, img2)
                                                   End SyncLock
                                                   If got Then
                                                       ' The picture boxes are updated on the UI thread;
                                                       ' the replaced bitmaps are disposed afterwards
                                                       ' unless the device returned the same object again.
                                                       Invoke(Sub()
                                                                  Dim old1 = pb_preview.Image
                                                                  Dim old2 = pb_keymap.Image
                                                                  pb_preview.Image = img1
                                                                  pb_keymap.Image = img2
                                                                  If old1 IsNot Nothing AndAlso old1 IsNot img1 Then old1.Dispose()
                                                                  If old2 IsNot Nothing AndAlso old2 IsNot img2 Then old2.Dispose()
                                                              End Sub)
                                                   End If
                                               End If

                                               Threading.Thread.Sleep(100)
                                               cnt += 1
                                           End While
                                       End Sub)

        Preview.Start()

        ' The first loop waits for Preview to start and the second for it to end; only then is the
        ' capture treated as finished.
        thScan = New Threading.Thread(Sub()
                                          While True
                                              If Preview.IsAlive Then Exit While
                                              Threading.Thread.Sleep(150)
                                          End While

                                          While True
                                              If Not Preview.IsAlive Then Exit While
                                              Threading.Thread.Sleep(150)
                                          End While

                                          ' When FormClosing has cancelled a close, the Invoke in
                                          ' the Else branch repeats it; chiudi is already True, so
                                          ' the second FormClosing lets it through.
                                          If Not chiudi Then
                                              Invoke(Sub()
                                                         pa_save.Enabled = True
                                                         la_log.Text = "Impronta catturata!"
                                                         la_log.ForeColor = Color.Goldenrod

                                                         bu_scan.Text = "Riavvia Scansione"
                                                         bu_scan.Image = My.Resources.play_32x32
                                                         bu_scan.Enabled = True

                                                     End Sub)
                                          Else
                                              Invoke(Sub() Me.Close())
                                          End If
                                      End Sub)
        thScan.Start()

    End Sub

    ''' <summary>
    ''' True while StopScan's background loop runs; clearing it elsewhere ends that loop early.
    ''' </summary>
    Public Property capturing As Boolean = False
    Public Property captured_bio As AV_scanner_bio

    ''' <summary>
    ''' Async Sub: the handler returns at the first Await while the capture loop runs on the thread
    ''' pool, and stop_scan is set only after that loop ends.
    ''' </summary>
    Public Async Sub StopScan()
        capturing = True
        bu_scan.Enabled = False
        Pb_cattura.Enabled = True
        la_log.Text = "Acquisizione in corso..."

        ' A fresh object per capture so feature counts from an earlier attempt do not carry over;
        ' the current reading is fed immediately.
        captured_bio = New AV_scanner_bio
        SyncLock fpFeature
            captured_bio.SetFeature(fpFeature)
        End SyncLock

        Await Task.Run(Async Function()
                           While True
                               If mdlComune.CHIUDI Then Exit While
                               If captured_bio.FP_Ready Then Exit While

                               If Not capturing Then Exit While

                               If stop_scan Then Exit While

                               ' Progress follows FeatureAmount: 0 shows 10, 1 shows 40, and 2
                               ' shows 70 and runs CreateFP into fpBuff; once FP_Ready is true the
                               ' bar shows 100 and the loop exits on its next pass.
                               Select Case captured_bio.FeatureAmount
                                   Case 0
                                       Invoke(Sub() Pb_cattura.Value = 10)

                                       SyncLock fpFeature
                                           captured_bio.SetFeature(fpFeature)
                                       End SyncLock
                                       Await Task.Delay(250)
                                   Case 1
                                       Invoke(Sub() Pb_cattura.Value = 40)

                                       SyncLock fpFeature
                                           captured_bio.SetFeature(fpFeature)
                                       End SyncLock
                                       Await Task.Delay(250)
                                   Case 2
                                       Invoke(Sub() Pb_cattura.Value = 70)
                                       ' CreateFP is awaited before FP_Ready is checked below.
                                       Await Task.Run(Sub()
                                                          captured_bio.CreateFP(fpBuff)
                                                      End Sub)

                               End Select

                               If captured_bio.FP_Ready Then
                                   Invoke(Sub() Pb_cattura.Value = 100)
                                   Await Task.Delay(250)
                               End If

                           End While

                           capturing = False

                       End Function)
        ' Stopping the preview thread here lets thScan end and re-enable the save panel and the
        ' scan button.
        stop_scan = True

    End Sub

    Private Sub bu_save_Click(sender As Object, e As EventArgs) Handles bu_save.Click
        Dim bioS As New bioInfo_Wellness
        bioS.idUser = id_user
        bioS.bioType = tscore.bioType.av_mini
        If rb_fp1.Checked Then
            bioS.bioIndex = 1
        ElseIf rb_fp2.Checked Then
            bioS.bioIndex = 2
        Else
            MessageBox.Show("Selezionare l'impronta di destinazione", "Attenzione!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' Converts the captured template in fpBuff into the record before it is saved.
        Devices.AV_CommonMethods.AV_FP_to_TS_FP(fpBuff, bioS)

        Using objSQLcn = mdlSQL.NewCN
            ' The row for this user and terminal type holds fingerprints by index in columns
            ' sData1 and sData2.
            Dim Query As String = String.Format("SELECT * FROM UtentiFP WHERE TermType = {0} AND idUser = {1}", CInt(bioS.bioType), id_user)
            Dim dt1 As DataTable = mdlSQL.FillFromDA(Query, objSQLcn)
            If dt1.Rows.Count > 0 Then 'Se il record esiste già
                Dim dr = dt1.Rows(0)
                ' Copies the existing row's ID into the record before Save; with no row, idBio is
                ' left unset.
                bioS.idBio = CInt(dr.Item("ID"))
                Dim canSave As Boolean = True
                ' Only a non-empty column for the chosen index triggers the overwrite prompt;
                ' answering No leaves without saving.
                If dr.Item(String.Format("sData{0}", bioS.bioIndex)).ToString.Length > 0 Then
                    canSave = MessageBox.Show(String.Format("Esiste già l'impronta {0} memorizzata per questo utente.{1}{2}Sovrascrivere?", bioS.bioIndex, mdlComune.NL, mdlComune.NL), "Attenzione!", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes
                End If
                If Not canSave Then Exit Sub
            End If
            dt1.Dispose()
            If bioS.Save Then 'Save fp
                Dim tList = {6, 7, 9, 16} 'Lista terminali chiave (AV, RH4, AV Mini, uFinger) da aggiornare
                Query = String.Format("SELECT ID FROM Lettori WHERE Stato = 1 AND Tipo IN ({0})", String.Join(",", tList))
                dt1 = mdlSQL.FillFromDA(Query, objSQLcn)
                For Each riga As DataRow In dt1.Rows
                    ' Each active reader of those types has its own Rdr{ID}_term table; for
                    ' example reader ID 12 yields an update on Rdr12_term for this user.
                    Dim sWhere As String = String.Format("UPDATE Rdr{0}_term SET Card = 'x' WHERE idUser = {1}", riga.Item(0).ToString, id_user)
                    mdlSQL.ScriviQuery(sWhere, objSQLcn)
                Next
                dt1.Dispose()

                ' On a form shown with ShowDialog, setting DialogResult closes it, which passes
                ' through FormClosing.
                Me.DialogResult = DialogResult.OK

            Else
                MessageBox.Show("Salvataggio fallito!", "Oops!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        End Using

    End Sub

    Private Sub frm_AV_Scanner_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' First pass: flag shutdown, stop both loops, release device 0, and cancel if the watcher
        ' thread is still running; the watcher then calls Close again, and this second pass with
        ' chiudi True lets the form close.
        If Not chiudi Then
            Me.ControlBox = False
            Cursor.Current = Cursors.WaitCursor
            chiudi = True
            stop_scan = True
            mdlComune.clearFile("bmp", "avz_", IO.Path.GetTempPath)
            ' Errors from closing the device are ignored so that a failure there does not block
            ' closing.
            Try
                AvzCloseDevice(0)
            Catch ex As Exception

            End Try
            Cursor.Current = Cursors.Default

            If Not IsNothing(thScan) Then
                If thScan.IsAlive Then
                    e.Cancel = True
                End If
            End If
        End If

    End Sub

End Class
