Imports System.Text

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "thAll"

    ''' <summary>
    ''' Supervises the worker threads. Roughly every half second it checks each thread and, if it
    ''' has ended, starts a fresh one. On each restart it first clears that area's force-refresh
    ''' flag or sync claim. Once CHIUDI is set it waits a bounded time for seven of the workers; it
    ''' does not wait for thUtenti or thLicenza.
    ''' </summary>
    Private Sub checkAll()
        Dim nAutoSleep As Integer = 5
        Dim n As Integer
        ' These Thread objects are never started. An unstarted thread reports IsAlive False, so
        ' the first pass of the loop below creates and starts a real thread for every area.
        Dim thPag As New System.Threading.Thread(Sub() checkPag())
        Dim thCert As New System.Threading.Thread(Sub() checkCert())
        Dim thAbb As New System.Threading.Thread(Sub() checkAbb())
        Dim thTerm As New System.Threading.Thread(Sub() checkTerm())
        Dim thSync As New System.Threading.Thread(Sub() checkScarico())
        Dim thOggi As New System.Threading.Thread(Sub() checkOggi())
        Dim thAccessi As New System.Threading.Thread(Sub() checkAccessi())
        Dim thUtenti As New System.Threading.Thread(Sub() checkUtenti())
        Dim thLicenza As New System.Threading.Thread(Sub() checkLicenza())


        While Not CHIUDI

            Try
                ' The license thread runs only outside demo mode and while TOKEN is not "0".
                ' checkLicenza sets TOKEN to "0" when the key check returns "2", so once that
                ' happens the thread is not restarted.
                If Not APP.Demo Then
                    If TOKEN <> "0" Then

                        If thLicenza.IsAlive = False Then
                            thLicenza = New Threading.Thread(Sub() checkLicenza())
                            ' The worker gets the culture of the thread that started it, so date
                            ' and number conversions inside it match that thread.
                            thLicenza.CurrentCulture = Threading.Thread.CurrentThread.CurrentCulture
                            ' Background threads do not keep the process alive if they are still
                            ' running when the application shuts down.
                            thLicenza.IsBackground = True
                            thLicenza.Start()
                        End If

                    End If
                End If

                ' terminali
                If thTerm.IsAlive = False Then
                    ' A pending force request is discarded on restart, because the new checkTerm
                    ' begins with first = True and rebuilds the list anyway.
                    forzaRefresh_Term = False
                    thTerm = New Threading.Thread(Sub() checkTerm())
                    thTerm.CurrentCulture = Threading.Thread.CurrentThread.CurrentCulture
                    thTerm.IsBackground = True
                    thTerm.Start()
                End If

                ' paginazioni
                If thPag.IsAlive = False Then
                    forzaRefresh_Pag = False
                    thPag = New Threading.Thread(Sub() checkPag())
                    thPag.CurrentCulture = Threading.Thread.CurrentThread.CurrentCulture
                    thPag.IsBackground = True
                    thPag.Start()
                End If

                ' certificati
                If thCert.IsAlive = False Then
                    forzaRefresh_Cert = False
                    thCert = New Threading.Thread(Sub() checkCert())
                    thCert.CurrentCulture = Threading.Thread.CurrentThread.CurrentCulture
                    thCert.IsBackground = True
                    thCert.Start()
                End If

                ' abbonamenti
                If thAbb.IsAlive = False Then
                    forzaRefresh_Abb = False
                    thAbb = New Threading.Thread(Sub() checkAbb())
                    thAbb.CurrentCulture = Threading.Thread.CurrentThread.CurrentCulture
                    thAbb.IsBackground = True
                    thAbb.Start()
                End If

                ' scaricoTerm
                If thSync.IsAlive = False Then
                    ' The ended download thread may have left its terminal claim in sync_Term. If
                    ' it stayed set, checkUtenti would sit in its wait loop indefinitely, so it is
                    ' cleared before the new thread starts.
                    sync_Term = BIO_ACTION_ENUM.NO_ACTION
                    thSync = New Threading.Thread(Sub() checkScarico())
                    thSync.CurrentCulture = Threading.Thread.CurrentThread.CurrentCulture
                    thSync.IsBackground = True
                    thSync.Start()
                End If

                ' accessi
                If thAccessi.IsAlive = False Then
                    forzaRefresh_Accessi = False
                    thAccessi = New Threading.Thread(Sub() checkAccessi())
                    thAccessi.CurrentCulture = Threading.Thread.CurrentThread.CurrentCulture
                    thAccessi.IsBackground = True
                    thAccessi.Start()
                End If

                ' download accessi di oggi
                If thOggi.IsAlive = False Then
                    forzaRefresh_Oggi = False
                    thOggi = New Threading.Thread(Sub() checkOggi())
                    thOggi.CurrentCulture = Threading.Thread.CurrentThread.CurrentCulture
                    thOggi.IsBackground = True
                    thOggi.Start()
                End If

                ' utenti
                If thUtenti.IsAlive = False Then
                    forzaRefresh_Utenti = False
                    ' As with sync_Term, a leftover sync_Utenti would block checkScarico's wait
                    ' loop, so both the force flag and the claim are reset.
                    sync_Utenti = BIO_ACTION_ENUM.NO_ACTION
                    thUtenti = New Threading.Thread(Sub() checkUtenti())
                    thUtenti.CurrentCulture = Threading.Thread.CurrentThread.CurrentCulture
                    thUtenti.IsBackground = True
                    thUtenti.Start()
                End If

            Catch ex As Exception
                ' Errors are shown only in DEBUG mode; otherwise they are swallowed and the
                ' supervision loop keeps going.
                If DEBUG Then MsgBox("thAll > " & ex.Message)
            End Try


            ' Five naps of 100 ms make about 0.5 s between checks. CHIUDI is tested only at the
            ' top of the While, so shutdown is noticed within that time.
            For n = 1 To nAutoSleep Step 1
                Threading.Thread.Sleep(100)
            Next

        End While

        Dim x As Integer = 0
        ' Bounded wait for the workers after shutdown. x runs from 0 to 20 with a 100 ms nap each
        ' time, so after 21 naps (about 2.1 s) the loop gives up even if some threads are still
        ' alive.
        While thPag.IsAlive Or thAbb.IsAlive Or thAccessi.IsAlive Or thCert.IsAlive Or thOggi.IsAlive Or thTerm.IsAlive Or thSync.IsAlive
            If x > 20 Then Exit While
            x += 1
            Threading.Thread.Sleep(100)
        End While


    End Sub

    ''' <summary>
    ''' Periodic license check. It sleeps first, 6000 × 100 ms = 600 s, testing CHIUDI every 100 ms,
    ''' and then calls APP.CheckKeyAndToken. The results "" and "1" change nothing. "2" resets the
    ''' stored token and ends the thread. Any other value is ignored until the next cycle. The
    ''' return value is always False.
    ''' </summary>
    Private Function checkLicenza() As Boolean
        Dim THsleep As Integer = 6000 ' 600 secs
        Dim n As Integer
        ' CHIUDI
        While Not CHIUDI

            ' dormi
            For n = 1 To THsleep
                ' interrompo il ciclo all'uscita da programma
                If CHIUDI Then Exit For
                Threading.Thread.Sleep(100)
            Next

            ' Re-checked because the sleep loop above also ends early when CHIUDI is set.
            If CHIUDI = False Then

                Try

                    Dim stato As String = APP.CheckKeyAndToken()
                    If stato <> "" AndAlso stato <> "1" Then
                        If stato = "2" Then
                            ' The key is opened writable under LocalMachine. If it cannot be
                            ' opened (Nothing) or the write fails, the exception lands in the
                            ' Catch below: TOKEN keeps its value and the loop continues with
                            ' another 600 s wait.
                            RegPath = My.Computer.Registry.LocalMachine.OpenSubKey("Software\Microsoft\IAW\V1", True)
                            RegPath.SetValue("Token", "0")
                            RegPath.Close()
                            ' Setting TOKEN to "0" in memory, as well as in the registry, is what
                            ' stops checkAll from restarting this thread.
                            TOKEN = "0"
                            Exit While
                        End If
                    End If

                Catch ex As Exception
                    If DEBUG Then MessageBox.Show("T=" & TOKEN & ": " & ex.Message, "checkLicenza", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                End Try

            End If

        End While

        Return False
    End Function

    ''' <summary>
    ''' Opens one connection that the overload keeps for the whole life of its loop. The connection
    ''' is disposed only when that loop exits.
    ''' </summary>
    Private Function checkUtenti() As Boolean
        Using cn = NewCN()
            Return checkUtenti(cn)
        End Using
    End Function
    ''' <summary>
    ''' Reader-user refresh loop. Each cycle it waits until no other sync flag is set, claims
    ''' sync_Utenti, runs aggiornaUtenti and releases the claim. It then pauses about 5 s (50 × 100
    ''' ms), or less if forzaRefresh_Utenti is raised. A success resets FailCounter, so only six
    ''' consecutive failures end the thread, and checkAll then restarts it.
    ''' </summary>
    Private Function checkUtenti(ByRef cn As SQLite.SQLiteConnection) As Boolean
        Dim CHECKsleep As Integer = 50
        Dim FailCounter As Integer = 0
        Dim FailMax As Integer = 5

        Dim n As Integer

        While Not CHIUDI

            ' aspetto che nessun'altra bio stia funzionando 
            ' oppure che mi sia stata accodata una richiesta sync

            ' The check and the claim are taken under one lock, which the download thread takes
            ' for its own claim, so the two never both find the flags clear.
            SyncLock syncFlagsLock
                ' Sleeping while the lock is held means checkScarico, arriving at its own
                ' SyncLock, queues on the lock rather than racing this loop.
                While sync_Apri Or sync_Init Or sync_Term Or sync_Bio
                    Threading.Thread.Sleep(50)
                End While
                sync_Utenti = True
            End SyncLock

            ' The label belongs to the UI thread. BeginInvoke does not wait for it, as the UI
            ' thread may itself be waiting for sync_Utenti to clear (InitTerm).
            BeginInvoke(Sub() lTerm.Text = "Refresh Abbonamenti..")

            If aggiornaUtenti(cn) Then
                BeginInvoke(Sub() lTerm.Text &= "OK")
                FailCounter = 0
            Else
                BeginInvoke(Sub() lTerm.Text &= "FAIL")
                FailCounter += 1
            End If
            ' The claim is released whether the refresh succeeded or failed.
            sync_Utenti = False

            ' FailCounter must exceed 5, so the sixth consecutive failure ends the loop.
            If FailCounter > FailMax Then Exit While

            For n = 1 To CHECKsleep
                If CHIUDI Then Exit For
                ' se mi hanno accodato un force refresh esco subito  
                If forzaRefresh_Utenti Then
                    forzaRefresh_Utenti = False
                    Exit For
                End If

                Threading.Thread.Sleep(100)
            Next

        End While

        Return False
    End Function
    ''' <summary>
    ''' Terminal status loop. On the first pass, and after a force refresh, it rebuilds the list
    ''' through disegnaTerm on the UI thread. It then calls aggiornaTerm for each list item, waiting
    ''' 200 ms between items, and pauses about 3 s (30 × 100 ms). AggiornaFailCounter is never reset
    ''' on success, so six failures in total over the thread's life end it.
    ''' </summary>
    Private Function checkTerm() As Boolean
        Dim TListTerm As ListViewItem
        Dim first As Boolean = True
        Dim CHECKflag As Integer = 30
        Dim AggiornaFailCounter As Integer = 0
        Dim AggiornaFailMax As Integer = 5
        Dim n As Integer


        While Not CHIUDI

            If first Then
                ' Invoke blocks until the UI thread has run disegnaTerm and returns its result.
                If Invoke(New Func(Of Boolean)(AddressOf disegnaTerm)) Then
                    first = False
                Else
                    AggiornaFailCounter += 1
                    ' After a failed build the list is emptied, so the loop below has nothing to
                    ' walk, and first stays True so the build is retried next cycle.
                    Invoke(Sub() listMainTerm.Items.Clear())
                End If
            End If


            For Each TListTerm In listMainTerm.Items
                If CHIUDI Then Exit For
                ' aggiorno i campi
                If Not (aggiornaTerm(TListTerm)) Then AggiornaFailCounter += 1

                Threading.Thread.Sleep(200)
            Next
            ' Failures from the build and from aggiornaTerm add up across all cycles.
            If AggiornaFailCounter > AggiornaFailMax Then Exit While


            For n = 1 To CHECKflag
                If CHIUDI Then Exit For

                If forzaRefresh_Term Then
                    forzaRefresh_Term = False
                    ' Setting first forces disegnaTerm to rebuild the list at the top of the next
                    ' cycle.
                    first = True
                    Exit For
                End If

                Threading.Thread.Sleep(100)
            Next
        End While

        Return False

    End Function

    ''' <summary>
    ''' Refreshes today's accesses by running aggiornaOggi on the UI thread through Invoke, then
    ''' waits 1800 × 100 ms ≈ 3 minutes. aggiornaAccessi raises forzaRefresh_Oggi after new
    ''' accesses, which ends the wait early. The thread ends on the sixth consecutive failure.
    ''' </summary>
    Private Function checkOggi() As Boolean
        Dim THsleep As Integer = 1800
        Dim AggiornaFailCounter As Integer = 0
        Dim AggiornaFailMax As Integer = 5
        Dim n As Integer
        While Not CHIUDI
            If Invoke(New Func(Of Boolean)(AddressOf aggiornaOggi)) Then
                AggiornaFailCounter = 0
            Else
                AggiornaFailCounter += 1
            End If

            If AggiornaFailCounter > AggiornaFailMax Then Exit While

            For n = 1 To THsleep
                ' interrompo il ciclo all'uscita da programma
                If CHIUDI Then Exit For
                If forzaRefresh_Oggi Then
                    forzaRefresh_Oggi = False
                    Exit For
                End If
                Threading.Thread.Sleep(100)
            Next

        End While
        Return False
    End Function

#Region "checkPagCertAbb"
    ''' <summary>
    ''' Same pattern as checkOggi, for aggiornaPag: a UI-thread refresh about every 3 minutes. The
    ''' wait is cut short by forzaRefresh_Pag, and the thread ends after six failures in a row.
    ''' </summary>
    Private Function checkPag() As Boolean
        Dim THsleep As Integer = 1800
        Dim AggiornaFailCounter As Integer = 0
        Dim AggiornaFailMax As Integer = 5
        Dim n As Integer
        While Not CHIUDI
            If Invoke(New Func(Of Boolean)(AddressOf aggiornaPag)) Then
                AggiornaFailCounter = 0
            Else
                AggiornaFailCounter += 1
            End If

            If AggiornaFailCounter > AggiornaFailMax Then Exit While

            For n = 1 To THsleep
                ' interrompo il ciclo all'uscita da programma
                If CHIUDI Then Exit For
                If forzaRefresh_Pag Then
                    forzaRefresh_Pag = False
                    Exit For
                End If
                Threading.Thread.Sleep(100)
            Next

        End While
        Return False

    End Function

    ''' <summary>
    ''' Same 3-minute cycle for aggiornaAbb. aggiornaAccessi sets forzaRefresh_Abb, so subscription
    ''' counts are refreshed soon after accesses are recorded.
    ''' </summary>
    Private Function checkAbb() As Boolean
        Dim THsleep As Integer = 1800
        Dim AggiornaFailCounter As Integer = 0
        Dim AggiornaFailMax As Integer = 5
        Dim n As Integer
        While Not CHIUDI
            If Invoke(New Func(Of Boolean)(AddressOf aggiornaAbb)) Then
                AggiornaFailCounter = 0
            Else
                AggiornaFailCounter += 1
            End If

            If AggiornaFailCounter > AggiornaFailMax Then Exit While

            For n = 1 To THsleep
                ' interrompo il ciclo all'uscita da programma
                If CHIUDI Then Exit For
                If forzaRefresh_Abb Then
                    forzaRefresh_Abb = False
                    Exit For
                End If
                Threading.Thread.Sleep(100)
            Next

        End While
        Return False
    End Function

    ''' <summary>
    ''' Same 3-minute cycle for aggiornaCert, woken early by forzaRefresh_Cert and ended on the
    ''' sixth consecutive failure.
    ''' </summary>
    Private Function checkCert() As Boolean
        Dim THsleep As Integer = 1800
        Dim AggiornaFailCounter As Integer = 0
        Dim AggiornaFailMax As Integer = 5
        Dim n As Integer
        While Not CHIUDI
            If Invoke(New Func(Of Boolean)(AddressOf aggiornaCert)) Then
                AggiornaFailCounter = 0
            Else
                AggiornaFailCounter += 1
            End If

            If AggiornaFailCounter > AggiornaFailMax Then Exit While

            For n = 1 To THsleep
                ' interrompo il ciclo all'uscita da programma
                If CHIUDI Then Exit For
                If forzaRefresh_Cert Then
                    forzaRefresh_Cert = False
                    Exit For
                End If
                Threading.Thread.Sleep(100)
            Next

        End While
        Return False
    End Function
#End Region

    ''' <summary>
    ''' Terminal download loop, repeated about once a second (10 × 100 ms). For each list item it
    ''' reloads the w_device stored in Tag and, when the device reports a pending action, runs
    ''' syncTerm and stores the result as the item's icon. An item whose icon is SYNC_FAIL then gets
    ''' a download through bgScarico under a sync_Term claim. Every fifth cycle that item also gets
    ''' a user sync through bgSyncUtenti.
    ''' </summary>
    Private Function checkScarico() As Boolean
        Dim THsleep As Integer = 10
        Dim FailMax As Integer = 5
        Dim FailCounter As Integer = 0
        Dim n As Integer
        Dim ix As Integer

        While Not CHIUDI

            Try
                ' ix cycles through 1 to 5: starting from 0 it becomes 1, 2, 3, 4, 5, and after 5
                ' it is reset to 0 and becomes 1 again. So ix = 5 exactly on every fifth cycle.
                If ix >= 5 Then ix = 0
                ix += 1
                If listMainTerm.Items.Count > 0 Then
                    For Each LvTerm As ListViewItem In listMainTerm.Items

                        Dim w_term = CType(LvTerm.Tag, w_device)
                        w_term.reload()

                        If w_term.sync <> BIO_ACTION_ENUM.NO_ACTION Then
                            If w_term.Type <> CModule.Devices.ts_devices.TS_F12 Then
                                ' The icon index doubles as the sync state: whatever syncTerm
                                ' returns becomes ImageIndex, and it is later compared with
                                ' BIO_ACTION_ENUM.SYNC_FAIL.
                                LvTerm.ImageIndex = syncTerm(w_term)
                            ElseIf LvTerm.ImageIndex <> BIO_ACTION_ENUM.SYNC_FAIL Then
                                LvTerm.ImageIndex = syncTerm(w_term)
                            End If
                        End If
                        If LvTerm.ImageIndex = BIO_ACTION_ENUM.SYNC_FAIL Then
                            If tmp_aproID > 0 Then
                                AzionaLettore(tmp_aproID)
                            End If
                            ' The terminal's Name becomes the claim, checked with the other flags
                            ' under the same lock that checkUtenti uses.
                            SyncLock syncFlagsLock
                                While sync_Apri Or sync_Init Or sync_Utenti Or sync_Bio
                                    Threading.Thread.Sleep(50)
                                End While
                                sync_Term = LvTerm.Name
                            End SyncLock
                            ' The download starts only if the worker is idle. This thread then
                            ' spins until the worker finishes, so terminals are downloaded one at
                            ' a time while the claim is held.
                            If Not bgScarico.IsBusy Then bgScarico.RunWorkerAsync(LvTerm.Name)
                            While bgScarico.IsBusy
                            End While
                            If ix = 5 Then
                                If Not bgSyncUtenti.IsBusy Then bgSyncUtenti.RunWorkerAsync(LvTerm.Name)
                                While bgSyncUtenti.IsBusy
                                End While
                            End If
                        End If

                    Next
                End If

            Catch ex As Exception
                ' FailCounter is never reset, so six exceptions over the thread's life, not
                ' necessarily consecutive, end the loop.
                FailCounter += 1
            End Try

            ' The claim is released after each full pass, including a pass cut short by an
            ' exception.
            sync_Term = BIO_ACTION_ENUM.NO_ACTION

            If FailCounter > FailMax Then Exit While

            For n = 1 To THsleep
                ' interrompo il ciclo all'uscita da programma
                If CHIUDI Then Exit For
                Threading.Thread.Sleep(100)
            Next

        End While

        Return False

    End Function

    ''' <summary>
    ''' Access processing loop. aggiornaAccessi runs on this worker thread with a new connection on
    ''' each call, then the loop waits about 10 s (100 × 100 ms). forzaRefresh_Accessi ends the wait
    ''' early, and the sixth consecutive failure ends the thread.
    ''' </summary>
    Private Function checkAccessi() As Boolean

        Dim CHECKsleep As Integer = 100
        Dim AggiornaFailCounter As Integer = 0
        Dim AggiornaFailMax As Integer = 5
        Dim n As Integer
        While Not CHIUDI

            If aggiornaAccessi() Then
                AggiornaFailCounter = 0
            Else
                AggiornaFailCounter += 1
            End If

            If AggiornaFailCounter > AggiornaFailMax Then Exit While

            For n = 1 To CHECKsleep
                If CHIUDI Then Exit For
                ' se mi hanno accodato un force refresh esco subito  
                If forzaRefresh_Accessi Then
                    Console.WriteLine("DBG-checkAccessi-force start")
                    forzaRefresh_Accessi = False
                    Exit For
                End If
                Threading.Thread.Sleep(100)
            Next

        End While
        Return False

    End Function

#End Region

#Region "Funzioni per aggiornare stato tabelle"

#Region "Lettori"
    ''' <summary>
    ''' Opens a connection for this call only and disposes it when the overload returns.
    ''' </summary>
    Private Function aggiornaUtenti() As Boolean
        Using cn = NewCN()
            Return aggiornaUtenti(cn)
        End Using
    End Function
    ''' <summary>
    ''' Goes through the active readers with Sync &gt; 0. A reader counts as free when its list item
    ''' exists and does not show SYNC_FAIL, or when the list is empty. For a reader that is not
    ''' free, sync_Utenti is set to its ID. Example: if item "3" shows SYNC_FAIL, sync_Utenti
    ''' becomes 3. Returns False only when the query or the row reads throw.
    ''' </summary>
    Private Function aggiornaUtenti(ByRef cn As SQLite.SQLiteConnection) As Boolean
        Dim q As String
        Dim dt As DataTable
        Try
            q = "SELECT * FROM Lettori WHERE Sync > 0 AND Stato = 1"
            dt = FillFromDA(q, cn)

            Dim nTerm As Integer
            Dim nAddress As String
            Dim nPort As Integer
            Dim nSubKey As String
            Dim scanUtenti As Boolean
            For Each rw As DataRow In dt.Rows
                nTerm = rw.Item("ID")
                nAddress = rw.Item("Address").ToString
                nPort = rw.Item("Port")
                nSubKey = "Rdr" & nTerm & "_term"
                scanUtenti = False

                ' se il terminale e' libero allora lo scarico!
                Try
                    If listMainTerm.Items.Count > 0 Then
                        For n As Integer = 0 To listMainTerm.Items.Count - 1
                            ' Name is a string compared with the integer ID, so an item named "3"
                            ' matches reader 3. A non-numeric name throws inside the empty Catch,
                            ' which leaves scanUtenti False for that reader.
                            If listMainTerm.Items(n).Name = nTerm Then
                                If listMainTerm.Items(n).ImageIndex = BIO_ACTION_ENUM.SYNC_FAIL Then Exit For
                                ' se e' libero aggiorno gli utenti
                                scanUtenti = True
                                Exit For
                            End If
                        Next
                    Else
                        ' With no items in the list, every reader is treated as free.
                        scanUtenti = True
                    End If
                Catch ex As Exception

                End Try

                If Not scanUtenti Then
                    sync_Utenti = nTerm
                End If

            Next
            dt.Dispose()

            Return True

        Catch ex As Exception
            If DEBUG Then MessageBox.Show("aggiornaUtenti > " & ex.Message)
            Return False
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Gives each call its own connection, disposed as soon as the overload returns.
    ''' </summary>
    Private Function aggiornaAccessi() As Boolean
        Using cn = NewCN()
            Return aggiornaAccessi(cn)
        End Using
    End Function
    ''' <summary>
    ''' Turns raw punches in tmpAccessi into Accessi records. A row whose Workcode is below 0 is
    ''' just deleted. A valid row within ±Delay seconds of an existing access is marked as an
    ''' anomaly. Otherwise the row is linked to the first subscription valid today for the reader's
    ''' time-zone set. After the rows are processed it wakes the Oggi and Abb threads and may show
    ''' the screen and popup for the latest valid access.
    ''' </summary>
    Private Function aggiornaAccessi(ByRef cn As SQLite.SQLiteConnection) As Boolean
        Dim sw As New Stopwatch
        sw.Start()
        Try

            Dim q As String
            Dim dr As DataRow
            Dim acc As ia_accesso
            Dim dtTEMP As DataTable
            Dim dtAbb As DataTable

            Dim dLast As DateTime = DateTime.MinValue

            Dim AbbColl As List(Of ia_abbonamento_utente)

            Dim rwU As DataRow

            Dim isValid As Boolean
            Dim isToday As Boolean
            Dim isAnomalia As Boolean
            Dim needUpdAbb As Boolean = False

            Dim tz As Short

            Dim validTz As List(Of Integer)

            Dim newAccessos As Boolean = False
            Dim dUser As Integer
            Dim lTerm As Integer
            Dim lApro As Integer

            Dim sb As StringBuilder
            Console.WriteLine("DBG-aggiorna accessi-checking for new tmprecords...")

            q = New StringBuilder("SELECT tmpAccessi.*, Lettori.Delay FROM tmpAccessi" &
                        " LEFT OUTER JOIN Lettori" &
                        " ON tmpAccessi.idTerm = Lettori.ID").ToString
            dtTEMP = FillFromDA(q, cn)

            For Each dr In dtTEMP.Rows

                ' Set for every row read, including rows that are later rejected or deleted.
                newAccessos = True ' segnalo nuovo accesso per aggiornare abbonamenti se aperta la maschera

                acc = New ia_accesso

                Console.WriteLine("DBG-aggiorna accessi-tmprecords found! processing...")

                Try

                    ' carico tutti i valori presenti sul record
                    acc.idTerm = CType(dr.Item("idTerm"), Integer)
                    acc.idUser = CType(dr.Item("idUser"), Integer)
                    acc.DataOra = CType(dr.Item("DataOra"), Date)

                    ' identifico in quale timeZone ricade il timestamp
                    tz = TZ_identifica(cn, acc.DataOra)

                    ' geneo un elenco di possibili abbonamenti da associare
                    ' 2 9                       - sempre

                    validTz = New List(Of Integer)
                    ' Time zones 2 and 9 are always allowed, and zones 3, 4 and 5 each add their
                    ' own group. For example tz = 4 gives {2, 9, 4, 6, 8}; any tz other than 3, 4
                    ' or 5 leaves only {2, 9}.
                    validTz.AddRange({2, 9})
                    Select Case tz

                        Case 3                  ' 3 6 7 
                            validTz.AddRange({3, 6, 7})
                        Case 4                  ' 4 6 8
                            validTz.AddRange({4, 6, 8})
                        Case 5                  ' 5 7 8
                            validTz.AddRange({5, 7, 8})

                    End Select

                    ' identifico il delay
                    Dim Delay As Integer = 0
                    ' When the LEFT JOIN finds no reader, Delay is NULL and stays 0, so the
                    ' duplicate window shrinks to the exact same timestamp.
                    If IsNumeric(dr.Item("Delay")) Then
                        Delay = CType(dr.Item("Delay"), Integer)
                    End If

                    isValid = False
                    If dr.Item("Workcode") > -1 Then ' passaggio valido!

                        sb = New StringBuilder("SELECT Accessi.ID FROM Accessi,tmpAccessi")
                        sb.Append(" WHERE Accessi.Stato <> @stato_eliminato AND Accessi.idUser = tmpAccessi.idUser AND Accessi.idTerm = tmpAccessi.idTerm")
                        ' With Delay = 5 and an existing access at 10:00:00, a punch between
                        ' 09:59:55 and 10:00:05 inclusive falls inside the window.
                        sb.Append(String.Format(" AND tmpAccessi.DataOra >= datetime(Accessi.DataOra,'-{0} seconds') AND tmpAccessi.DataOra <= datetime(Accessi.DataOra, '+{1} seconds')", Delay.ToString, Delay.ToString))
                        sb.Append(" AND tmpAccessi.ID = " & dr.Item("ID").ToString)

                        ' Any returned ID means an access already exists for the same user and
                        ' terminal inside the window.
                        isAnomalia = (LeggiQueryScalar(sb.ToString, cn, 2) IsNot Nothing)
                        isToday = False
                        If Not isAnomalia Then ' se sono fuori finestra predefinita

                            AbbColl = New List(Of ia_abbonamento_utente)

                            Dim ConA As Boolean = False
                            sb = New StringBuilder("SELECT Link_UserAbb.ID")
                            sb.Append(" FROM Link_UserAbb, Link_DiscTerm, Link_UserDisc")
                            sb.Append(String.Format(" WHERE Link_DiscTerm.idTerm = {0}", acc.idTerm))
                            sb.Append(" AND Link_UserDisc.idDisc = Link_DiscTerm.idDisc")
                            sb.Append(" AND Link_UserDisc.idUserAbb = Link_UserAbb.ID")
                            sb.Append(String.Format(" AND Link_UserAbb.idUser = {0}", acc.idUser))
                            sb.Append(String.Format(" AND Link_UserAbb.TimeZone IN ({0})", String.Join(",", validTz)))
                            sb.Append(" AND Link_UserAbb.Stato = 1")
                            ' Subscriptions are ordered by MaxGiorni, then MaxIngressi, and the
                            ' first one valid today is the one charged.
                            sb.Append(" ORDER BY Link_UserAbb.MaxGiorni, Link_UserAbb.MaxIngressi")
                            dtAbb = FillFromDA(sb.ToString, cn)

                            For Each rwU In dtAbb.Rows
                                Dim idAb As Integer = CType(rwU(0), Integer)
                                Dim nA As New ia_abbonamento_utente(cn, idAb)
                                ' The joins through the discipline links can return the same
                                ' Link_UserAbb.ID more than once, so repeats are skipped.
                                If AbbColl.Any(Function(a) a.id = idAb) Then Continue For
                                If nA.valid_today Then AbbColl.Add(nA)
                            Next
                            ' ConA is True when more than one usable subscription exists; it is
                            ' passed to save.
                            ConA = AbbColl.Count > 1

                            dtAbb.Dispose()

                            If AbbColl.Count > 0 Then
                                Dim nA As ia_abbonamento_utente = AbbColl(0)
                                ' se esiste almeno un abbonmento utilizzabile, registro l'accesso
                                isValid = True
                                ' aggiorno id, user, stato del record da salvare
                                acc.idAbb = nA.id
                                acc.idUser = nA.idUser
                                acc.stato = access_state.valido
                                lApro = acc.idAbb
                                ' The Boolean result of save becomes isToday. If it is False, or
                                ' if no subscription matched, the raw punch is copied to
                                ' dbgAccessi below.
                                isToday = CType(acc.save(cn, ConA), Boolean)
                            End If
                            ' Set on every non-anomaly path, even when no subscription matched.
                            needUpdAbb = True
                        Else
                            ' se rientro nella finestra di controllo
                            ' lo segno come anomalia
                            acc.stato = access_state.anomalia
                            isValid = True
                            ' An anomaly carries -1 as its subscription, which is what the screen
                            ' and popup receive.
                            lApro = -1
                        End If

                        ' Anomalies also leave isToday False, so they too are copied to
                        ' dbgAccessi.
                        If Not isToday Then
                            ScriviQuery(New StringBuilder(String.Format("INSERT INTO dbgAccessi (idUser,idTerm,DataOra,WorkCode) VALUES ({0},{1},@DataOra,{2})", acc.idUser, acc.idTerm, dr.Item("WorkCode").ToString)).ToString, cn, acc.DataOra)
                        End If

                        If isValid Then
                            ' Only the most recent valid timestamp drives the user and terminal
                            ' shown on the screen and in the popup.
                            If acc.DataOra > dLast Then
                                dLast = acc.DataOra
                                dUser = acc.idUser
                                lTerm = acc.idTerm
                            End If
                        End If

                    End If
                    ' The temporary row is deleted only when processing got this far without an
                    ' exception. A row that fails stays in tmpAccessi and is retried on the next
                    ' call.
                    ScriviQuery(String.Format("DELETE FROM tmpAccessi WHERE ID = {0}", dr.Item("ID").ToString), cn)

                Catch ex As Exception
                    Console.WriteLine(String.Format("[GABMRVSC] [Ex]aggiornaAccessi(ID={0}): {1}", dr.Item("ID").ToString, ex.Message))
                End Try

            Next

            dtTEMP.Dispose()

            Console.WriteLine("DBG-aggiorna accessi-check done")

            If needUpdAbb Then
                ' Wakes checkOggi and checkAbb early instead of waiting out their 3-minute pauses.
                forzaRefresh_Oggi = True
                forzaRefresh_Abb = True
            End If

            If newAccessos AndAlso frmScreen1.Visible AndAlso frmScreen1.attivo Then
                ' lTerm starts at 0 and is set only from a valid access, so the screen opens only
                ' when this call recorded one.
                If lTerm > 0 Then
                    frmScreen1.nUser = dUser
                    frmScreen1.nTerm = lTerm
                    frmScreen1.nAbb = lApro
                    frmScreen1.avviaScreen()
                End If
            End If

            If newAccessos And showPopUp Then
                Dim Diff As Long = ToolKit.common.DateDiff(ToolKit.DateInterval.Second, Now, dLast, False)
                Console.WriteLine(String.Format("MostraPopUp: DateDiff: {0} secs (Now: ", Diff) & Now & " - dPopUp: " & dLast & ")")
                ' The popup appears only if the latest valid access is within ritardoMax seconds
                ' of now in either direction. For example, with ritardoMax = 30, an access 10 s
                ' old gives |Diff| = 10 and the popup is shown.
                If Diff > -frmPopUp1.ritardoMax AndAlso Diff < frmPopUp1.ritardoMax Then
                    frmPopUp1.avviaPopUp(dUser, lTerm, lApro)
                End If
            End If

            Return True
        Catch ex As Exception
            If DEBUG Then MessageBox.Show("aggiornaAccessi: " & ex.Message)
            Return False
        Finally
            sw.Stop()
        End Try

    End Function


    ''' <summary>
    ''' Opens a connection for this call and disposes it once the overload that takes the connection
    ''' returns.
    ''' </summary>
    Private Function scaricaAccessi(ByVal nTerm As Integer) As Boolean
        Using cn = NewCN()
            Return scaricaAccessi(cn, nTerm)
        End Using
    End Function


#End Region

End Class
