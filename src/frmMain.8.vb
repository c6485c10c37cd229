' Downloads access records from the configured readers into the SQLite database and fills the
' form's lists of readers, today's accesses and amounts still due. scaricaAccessi connects to one
' reader and branches on its device family. It may sync the time zone or back up fingerprints,
' then writes each record to a temporary table. It clears the reader's log only after the records
' were written, and sets forzaRefresh_Accessi. disegnaTerm builds the reader list with a w_device
' in each item's Tag, which aggiornaTerm later reloads and pings to set the icon. aggiornaOggi and
' aggiornaPag rebuild their lists from queries that leave out rows with Stato 2, and a click on
' any of five user lists opens the chosen user.
Imports System.Data.SQLite
Imports velriDex.mdlClass
Imports velriDex.mdlComune
Imports velriDex.mdlSQL
Imports System.ComponentModel
Imports CModule.Devices
Imports CModule.Devices.CKT_AV

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "variabili"

#End Region

#Region "Trattamenti"

#Region "dati terminali"

    ''' <summary>
    ''' Returns True when the reader was connected and its records were handled, including when
    ''' there were none. Returns False when the reader is off, in local mode, unreachable, of no
    ''' known family, or when any step throws. lTerm shows the progress text with OK or FAIL
    ''' appended. The local-mode exit is the one case that leaves the label untouched, because it
    ''' returns before the label is set.
    ''' </summary>
    Private Function scaricaAccessi(ByRef cn As SQLiteConnection, ByVal nTerm As Integer) As Boolean
        Dim benchmark As New Stopwatch
        benchmark.Start()
        Try
            Dim term As New w_device(nTerm)
            ' A reader whose stato is 0 skips every branch and reaches the FAIL result at the end.
            If term.stato <> 0 Then
                If term.Mode = CModule.Devices.ts_connection_mode.local Then
                    Return False
                End If
                lTerm.Text = String.Format("Scarico da {0} in corso..", term.DevFullName)
                Dim r As Integer
                ' If Connect fails, control falls through to the FAIL result below.
                If term.Connect(False, False, 750) Then
                    If CModule.Devices.devices_shared.devList_CV.Contains(term.Type) Then
                        Dim TCVIOACCESS_COM As CVIOACCESS_COM.TCVIOACCESS_COM = DirectCast(term.d, CModule.Devices.CV_Device).CV
                        ' For a reader marked initialized, the time-zone table is pushed before
                        ' the download. On success the reader's Lettori.Sync is set to 2. The
                        ' label text is saved and restored around this step.
                        If term.sync = device_sync.initalized Then
                            Dim tmp_tx As String = lTerm.Text
                            lTerm.Text = String.Format("Sync TimeZone su {0} in corso..", term.DevFullName)
                            If term_setTZ(cn, term.d, 0) Then
                                Dim sqlTrm As String = String.Format("UPDATE Lettori SET Sync = 2 WHERE id = {0}", nTerm)
                                ScriviQuery(sqlTrm, cn)
                            End If
                            lTerm.Text = tmp_tx
                        End If
                        Dim recordNumber As Integer
                        Dim totAccessi As Integer = 0
                        ' Asks the reader how many records it holds, with r 0 on success. A failed
                        ' call or a count of 0 takes the Else branch, which still reports OK
                        ' without reading or clearing anything.
                        TCVIOACCESS_COM.CVReadRecordIndexFor_V4XX(0, totAccessi, r)
                        If r = 0 AndAlso totAccessi > 0 Then
                            Console.WriteLine("DBG-scaricaAccessi-new records found!")
                            Dim st1_LOG As New CVIOACCESS_COM.stEvent
                            Dim st2_KEY As CVIOACCESS_COM.stFunctionKey
                            ' Records are read in batches of five starting at index d, and
                            ' recordNumber 0 marks a good read. For each extra slot used, the
                            ' inner loop advances d by one, so the For's own step lands on the
                            ' next batch. With totAccessi = 7: d = 1 reads slots 1-5 and ends at
                            ' 5, and d = 6 reads slots 6 and 7. Slot 8 exceeds the total and
                            ' exits, and d = 8 ends the loop.
                            For d As Integer = 1 To totAccessi
                                TCVIOACCESS_COM.CVReadRecordFor_V4XX(0, d, 5, st1_LOG, st2_KEY, recordNumber)
                                If recordNumber = 0 Then
                                    Dim old = d
                                    For k As Integer = 0 To 4
                                        Dim strUtente As String = ""
                                        Dim strData As String = ""
                                        Dim tmp = old + k
                                        If tmp > totAccessi Then Exit For
                                        If d < tmp Then
                                            d += 1
                                        End If
                                        Select Case k
                                            Case 0 : strUtente = st1_LOG.pCardID1 : strData = st1_LOG.RecordTime1
                                            Case 1 : strUtente = st1_LOG.pCardID2 : strData = st1_LOG.RecordTime2
                                            Case 2 : strUtente = st1_LOG.pCardID3 : strData = st1_LOG.RecordTime3
                                            Case 3 : strUtente = st1_LOG.pCardID4 : strData = st1_LOG.RecordTime4
                                            Case 4 : strUtente = st1_LOG.pCardID5 : strData = st1_LOG.RecordTime5
                                        End Select
                                        Dim sel_tipo As Int16 = 0 '0=undefined, 1=card, 2=psw
                                        ' A code that is not numeric, or numeric with a leading 0,
                                        ' is taken as a card; any other numeric code is taken as a
                                        ' password.
                                        If Not IsNumeric(strUtente) Then
                                            sel_tipo = 1
                                        ElseIf strUtente.Substring(0, 1) = "0" Then
                                            sel_tipo = 1
                                        Else
                                            sel_tipo = 2
                                        End If
                                        Dim sql_1 As String = "SELECT ID FROM Utenti WHERE Utenti.Stato <> 2 AND "
                                        If sel_tipo = 1 Then
                                            'ricerca scheda
                                            Dim hexCard As String = Convert.ToInt64(strUtente, 16).ToString
                                            sql_1 &= String.Format("Card = '{0}'", hexCard)
                                        Else
                                            'ricerca psw
                                            Dim ricerca As String = strUtente
                                            ' Trailing zeros are stripped before matching, e.g.
                                            ' "123400" becomes "1234". In this branch the first
                                            ' character is not 0, so the loop stops before the
                                            ' string is empty.
                                            Do While ricerca.Substring(ricerca.Length - 1, 1) = "0"
                                                ricerca = ricerca.Substring(0, ricerca.Length - 1)
                                            Loop
                                            sql_1 &= String.Format("Psw = '{0}'", ricerca)
                                        End If

                                        Dim code As Integer = 0
                                        ' When access recording is off for this reader, records
                                        ' are still stored, but with Workcode -1 instead of 0.
                                        If term.RegAccessi = mod_reg_accessi.record_off Then code = -1

                                        ' A matched user gets a row in tmpAccessi with the record
                                        ' time bound as a parameter. An unmatched code goes to
                                        ' dbgAccessi with idUser 0 and the raw card or password
                                        ' string, so the record is kept in either table.
                                        Dim ret = LeggiQueryScalar(sql_1, cn)
                                        If Not ret Is Nothing AndAlso IsNumeric(ret) Then
                                            Dim sql_2 As String = "INSERT INTO tmpAccessi(idUser,DataOra,idTerm,Workcode) VALUES ({0}, @dataOra, {1}, {2})"
                                            sql_1 = String.Format(sql_2, CInt(ret).ToString, nTerm.ToString, code.ToString)
                                            ScriviQuery(sql_1, cn, CDate(strData))
                                            Console.WriteLine("DBG-scaricaAccessi-record save OK")
                                        Else
                                            'save to debug
                                            sql_1 = String.Format("INSERT INTO dbgAccessi(idUser,sCardPsw,DataOra,idTerm,Workcode) VALUES (0, @strUtente, @dataOra, {0}, {1})", nTerm.ToString, code.ToString)
                                            ScriviQuery(sql_1, cn, strUtente, CDate(strData))
                                            Console.WriteLine("DBG-scaricaAccessi-record save FAIL")
                                        End If
                                    Next
                                Else
                                    Exit For
                                End If
                            Next
                            ' Set whenever the count was read, even if a failed batch stopped the
                            ' loop early.
                            forzaRefresh_Accessi = True
                            ' The reader's log is cleared only after the whole loop has run and
                            ' every batch was read. A failed read, or an exception before this
                            ' point, skips the clear, so the records stay on the reader for the
                            ' next download.
                            If recordNumber = 0 Then TCVIOACCESS_COM.CVClearEventInfo(0, recordNumber)
                            lTerm.Text &= "OK"
                            Return True
                        Else
                            lTerm.Text &= "OK"
                            Return True
                        End If
                    ElseIf CModule.Devices.devices_shared.devList_AV.Contains(term.Type) Then
                        Dim AV_device As AVOld_Device = DirectCast(term.d, AVOld_Device)
                        Dim vCK As CModule.Devices.IAVInterop = AV_device.AV
                        ' The fingerprint backup is honoured only for biometric readers. The flag
                        ' is reset before the backup runs, so a backup that fails is not repeated
                        ' on the next download. For a reader that is not biometric the flag stays
                        ' set.
                        If forzaBackupFP_Term > 0 Then
                            If term.d.isBiometric = True Then
                                Dim tmp_tx As String = lTerm.Text
                                lTerm.Text = String.Format("Backup FP da {0} in corso..", term.DevFullName)
                                forzaBackupFP_Term = 0
                                Dim cumulo As Integer = 0
                                ' The outer join keeps users with no fingerprint row; for them
                                ' FPslot stays 0. The rows are read in full first: an open reader
                                ' would lock the database against the saves below.
                                Dim SQRfp As DataTableReader = FillFromDA("SELECT Utenti.ID AS UID, UtentiFP.ID AS FPID FROM Utenti LEFT OUTER JOIN UtentiFP ON Utenti.ID = UtentiFP.idUser WHERE Stato <> 2 ORDER BY Utenti.ID", cn).CreateDataReader
                                While SQRfp.Read()
                                    Dim FPuser As Integer = SQRfp.GetValue(0)
                                    Dim FPslot As Integer = 0
                                    If IsNumeric(SQRfp.GetValue(1)) Then FPslot = SQRfp.GetValue(1)
                                    ' The value returned for each user is added to cumulo, and
                                    ' cumulo is not read later in this method.
                                    cumulo = cumulo + AVOld_GetBiometricData(FPuser, FPslot, 3, term.d)
                                End While
                                SQRfp.Close()
                                lTerm.Text = tmp_tx
                            End If
                        End If
                        ' Same time-zone step as the CV branch, with the Lettori update run as a
                        ' direct SQLiteCommand.
                        If term.sync = device_sync.initalized Then
                            Dim tmp_tx As String = lTerm.Text
                            lTerm.Text = String.Format("Sync TimeZone su {0} in corso..", term.DevFullName)
                            If term_setTZ(cn, term.d, 0) Then
                                Dim sqlTrm As String = "UPDATE Lettori SET Sync = 2 WHERE id = " & nTerm
                                Dim SQRtrm As New SQLiteCommand(sqlTrm, cn)
                                SQRtrm.ExecuteNonQuery()
                            End If
                            lTerm.Text = tmp_tx
                        End If
                        Dim r1 As Integer = 0
                        Dim recs As New List(Of CModule.Devices.CKT_AV.CLOCKINGRECORD)
                        ' DownloadRecords fills recs through a controller around the bgScarico
                        ' worker. A False result reports FAIL, and this method then does not clear
                        ' the reader.
                        Dim bwc As New BGW_controller(bgScarico)
                        If AV_CommonMethods.DownloadRecords(bwc, nTerm, vCK, recs, r1, term.d.Serial, False) Then
                            If recs.Count > 0 Then
                                Dim elg As Integer = 0
                                For Each rec As CModule.Devices.CKT_AV.CLOCKINGRECORD In recs
                                    Dim rStat As Boolean
                                    If term.Type = CModule.Devices.ts_devices.KTC_650A Then
                                        rStat = rec.Stat = 0
                                    Else
                                        rStat = False
                                    End If
                                    ' The record time arrives as bytes. It is decoded with the
                                    ' system default encoding, passed through Pulisci and parsed
                                    ' by CDate under the current culture. A time that cannot be
                                    ' parsed throws before the reader is cleared.
                                    Dim rData As Date = CDate(Pulisci(System.Text.Encoding.Default.GetString(rec.Time)))
                                    Dim workcode As Integer = rec.WorkType
                                    If term.RegAccessi = mod_reg_accessi.record_off Then workcode = -1
                                    ' PersonID is stored directly as idUser, without the Utenti
                                    ' lookup done in the CV branch.
                                    ScriviQuery(String.Format("INSERT INTO tmpAccessi(idUser,DataOra,idTerm,Workcode) VALUES ({0}, @dataOra, {1}, {2})", CStr(rec.PersonID), nTerm.ToString, workcode.ToString), cn, rData)
                                    elg += 1
                                Next
                                ' The clocking log is cleared only after every record in recs was
                                ' inserted; an exception inside the loop skips the clear.
                                If elg > 0 Then
                                    vCK.CKT_ClearClockingRecord(0, 0, 0)
                                    forzaRefresh_Accessi = True
                                End If
                            End If
                            lTerm.Text &= "OK"
                            Return True
                        Else
                            lTerm.Text &= "FAIL"
                            Return False
                        End If
                    ElseIf CModule.Devices.devices_shared.devList_AVCom.Contains(term.Type) Then
                        Dim avcomDev As AVCom_Device = term.d
                        If term.sync = device_sync.initalized Then
                            Dim tmp_tx As String = lTerm.Text
                            lTerm.Text = String.Format("Sync TimeZone su {0} in corso..", term.DevFullName)
                            If term_setTZ(cn, term.d, 0) Then
                                Dim sqlTrm As String = "UPDATE Lettori SET Sync = 2 WHERE id = " & nTerm
                                Dim SQRtrm As New SQLiteCommand(sqlTrm, cn)
                                SQRtrm.ExecuteNonQuery()
                            End If
                            lTerm.Text = tmp_tx
                        End If
                        Dim tot As Integer = 0
                        ' Each record from GetRecords becomes a w_record tagged with this reader's
                        ' id, and save_tmp reports whether it was stored.
                        Dim recs As List(Of tscore.TS_Record) = avcomDev.GetRecords("", False)
                        For Each rec As tscore.TS_Record In recs
                            Dim ts_rec As w_record = w_record.from_ts_record(rec)
                            If term.RegAccessi = mod_reg_accessi.record_off Then ts_rec.Workcode = -1
                            ts_rec.idTerm = term.id
                            If ts_rec.save_tmp(cn) Then
                                tot += 1
                            End If
                        Next
                        ' DelRecords runs once at least one record was saved; when none was saved,
                        ' the reader keeps its log.
                        If tot > 0 Then
                            avcomDev.DelRecords()
                            forzaRefresh_Accessi = True
                        End If
                        lTerm.Text &= "OK"
                        Return True
                    End If
                End If
            End If
            ' Reached when stato is 0, when Connect fails, or when the type is in none of the
            ' three device lists.
            lTerm.Text &= "FAIL"
            Return False
        Catch ex As Exception
            lTerm.Text &= "FAIL"
            If DEBUG Then MessageBox.Show("scaricaAccessi: " & ex.Message)
            Return False
        Finally
            benchmark.Stop()
        End Try
    End Function

    ''' <summary>
    ''' Opens its own connection, which the Using block disposes once the list is built.
    ''' </summary>
    Private Function disegnaTerm() As Boolean
        Using cn As SQLiteConnection = NewCN()
            Return disegnaTerm(cn)
        End Using
    End Function

    ''' <summary>
    ''' Rebuilds listMainTerm from the readers with Stato 1. Each item keeps the reader id in Name
    ''' and its w_device in Tag, which aggiornaTerm reads back. Icon 3 marks a reader with sync
    ''' enabled that has not been pinged yet, and icon 4 marks one with sync 0. Returns False only
    ''' when an exception is caught.
    ''' </summary>
    Private Function disegnaTerm(ByRef cn As SQLiteConnection) As Boolean
        Try
            tmp_aproID = 0
            listMainTerm.Items.Clear()
            Dim dt = FillFromDA("SELECT * FROM Lettori WHERE Stato = 1", cn)
            For Each dr As DataRow In dt.Rows
                Dim term As New w_device(dr)
                Dim n As New ListViewItem
                n.ImageIndex = If(term.sync <> 0, 3, 4)
                n.Text = term.DevFullName
                n.Name = term.id
                n.Tag = term
                listMainTerm.Items.Add(n)
                Dim nullterm As New w_device(0)
            Next
            dt.Dispose()
            Return True
        Catch ex As Exception
            If DEBUG Then MsgBox("disegnaTerm: " & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reloads the reader held in the item's Tag and sets its icon. A sync-enabled reader gets 2
    ''' when it answers the ping and 0 when it does not; a reader with sync 0 gets 4. An item
    ''' already showing icon 1 keeps it after a good ping. Changes go through Invoke, so the UI is
    ''' updated on its own thread, and only when the icon differs. Returns False only when an
    ''' exception is caught.
    ''' </summary>
    Private Function aggiornaTerm(ByVal lwi_device As ListViewItem) As Boolean
        Try
            Dim t As w_device = lwi_device.Tag
            t.reload()

            If t.sync <> 0 Then
                If pingTerm(t) Then
                    If lwi_device.ImageIndex <> 1 Then
                        Invoke(Sub() lwi_device.ImageIndex = 2)
                    End If
                Else
                    If lwi_device.ImageIndex <> 0 Then
                        Invoke(Sub() lwi_device.ImageIndex = 0)
                    End If
                End If
            Else
                If lwi_device.ImageIndex <> 4 Then
                    Invoke(Sub() lwi_device.ImageIndex = 4)
                End If
            End If
        Catch ex As Exception
            If DEBUG Then MsgBox("aggiornaTerm: " & ex.Message)
            Return False
        End Try
        Return True
    End Function

#End Region

#Region "tab Accesso persone"

    ''' <summary>
    ''' Fills listOggi with today's accesses, newest first, each showing the user's name and the
    ''' time. In SQLite, date('now') is the current UTC date, so "today" follows the UTC calendar
    ''' day.
    ''' </summary>
    Private Function aggiornaOggi() As Boolean
        Dim firstID As Integer = 0
        Try
            listOggi.Items.Clear()
            Dim objs As New List(Of ListViewItem)
            listOggi.BeginUpdate()
            ' Uses its own file-mode connection, which the Using block closes.
            Using cn As New SQLiteConnection(APP.Database.GetConnectionString(App_Database.dbmode.file))
                cn.Open()
                Dim sql As String

                sql = "SELECT u.ID, u.Cognome || ' ' || u.Nome AS NomeUtente, u.Sesso, a.DataOra, a.Stato" &
                      " FROM Utenti u" &
                      " INNER JOIN Accessi a ON u.ID = a.idUser" &
                      " WHERE date(DataOra) = date('now')" &
                      " AND a.Stato <> 2 AND u.Stato <> 2" &
                      " ORDER BY a.DataOra DESC"

                Dim SQRUtenti As New SQLiteCommand(sql, cn)
                Dim SQRutentiRDR = SQRUtenti.ExecuteReader
                Dim objsTS As DateTime
                Dim objss As ListViewItem
                Do While SQRutentiRDR.Read()
                    If firstID = 0 Then
                        firstID = CInt(SQRutentiRDR("ID"))
                    End If
                    objsTS = CDate(SQRutentiRDR("DataOra"))
                    objss = New ListViewItem
                    ' Name holds the user ID, which Utenti_MouseClick uses to open that user.
                    objss.Name = (SQRutentiRDR("ID")).ToString
                    Dim tmp_s As String = SQRutentiRDR("Sesso").ToString.ToLower
                    ' Icon by the Sesso column, case-insensitive: 1 for "m", 2 for "f", 0 for
                    ' anything else, including an empty value.
                    Select Case tmp_s
                        Case "m" : objss.ImageIndex = 1
                        Case "f" : objss.ImageIndex = 2
                        Case Else : objss.ImageIndex = 0
                    End Select
                    objss.Text = SQRutentiRDR("NomeUtente").ToString & " (" & Format(objsTS, "HH:mm") & ")"
                    ' Accesses in the anomalia state are drawn in bold dark red.
                    If SQRutentiRDR("Stato") = access_state.anomalia Then
                        objss.ForeColor = Color.DarkRed
                        objss.Font = New Font(objss.Font, FontStyle.Bold)
                    End If
                    objs.Add(objss)
                Loop
                ' Items are collected first and added in one call between BeginUpdate and
                ' EndUpdate, so the list repaints once.
                listOggi.AddListAndDispose(objs)
                listOggi.BackgroundImage = Nothing
                listOggi.EndUpdate()
                SQRutentiRDR.Close()
            End Using
        Catch ex As Exception
            ' Balances the BeginUpdate above when the query or a row throws. The list then stays
            ' empty, because items are only added after the loop.
            listOggi.EndUpdate()
            If DEBUG Then MsgBox("aggiornaOggi: " & ex.Message)
            Return False
        End Try
        Return True
    End Function

#Region "Iscrizioni"

    Private Function aggiornaPag() As Boolean
        Using cn As SQLiteConnection = NewCN()
            Dim f = aggiornaPag(cn)
            cn.Close()
            Return f
        End Using
    End Function

    ''' <summary>
    ''' Lists Iscrizioni rows and Link_UserAbb rows whose unpaid amount is above 0. Each shows the
    ''' name with the user ID, the period, Importo and the amount due in dark red. It runs only when
    ''' the mod_paga setting has Val1 "1". Otherwise the list is left cleared and disabled, and True
    ''' is returned.
    ''' </summary>
    Private Function aggiornaPag(ByRef cn As SQLiteConnection) As Boolean
        Try
            listPagSosp.Items.Clear()
            Dim objs As New List(Of ListViewItem)

            Dim mod_paga As Boolean
            Dim p = From x In APP.Settings.dt_settings.AsEnumerable Where x.Item("Cod") = ce_setting.mod_paga

            ' If no setting row matches, FirstOrDefault returns Nothing, .Item throws and the
            ' method returns False through the Catch.
            Dim tmp_mp = p.FirstOrDefault.Item("Val1").ToString
            If tmp_mp = "1" Then
                mod_paga = True
            Else
                mod_paga = False
            End If

            If mod_paga = False Then
                listPagSosp.Enabled = False
                Return True
            End If

            listPagSosp.Enabled = True
            ' The refresh image marks the list as loading; it is removed at the end or in the
            ' Catch.
            listPagSosp.BackgroundImage = My.Resources.refresh_small
            listPagSosp.BeginUpdate()

            Dim sqlIscr As New Text.StringBuilder
            sqlIscr.Append("SELECT i.*, u.Cognome || ' ' || u.Nome as NomeUtente FROM Iscrizioni i,Utenti u")
            sqlIscr.Append(" WHERE i.idUser = u.ID")
            sqlIscr.Append(" AND u.Stato <> 2 AND i.Stato <> 2")
            sqlIscr.Append(" ORDER BY DataFine DESC")
            Dim dt = FillFromDA(sqlIscr.ToString, cn)
            For Each dr As DataRow In dt.Rows
                Dim t As New ia_iscrizione(cn, dr)
                Dim incl_Insoluta As Boolean = False
                Dim Insoluto As Double = 0
                ' A row with Importo 0 or less is never listed; any other row is listed only when
                ' Calcola_ImportoSospeso returns more than 0.
                If t.Importo > 0 Then
                    'verifica se ha saldato tutto il dovuto:
                    Insoluto = t.Calcola_ImportoSospeso()
                    incl_Insoluta = (Insoluto > 0)
                End If
                If incl_Insoluta Then
                    Dim item As New ListViewItem
                    ' Lets the dark red color given to the last sub-item show instead of the
                    ' item's own style.
                    item.UseItemStyleForSubItems = False
                    item.Tag = t
                    item.Text = ""
                    item.ImageIndex = 2
                    item.SubItems.Add(String.Format("{0} ({1})", dr.Item("NomeUtente").ToString, t.idUser.ToString))
                    item.SubItems.Add(String.Format("Iscrizione dal {0} al {1}", Format(t.DataInizio, "dd/MM/yyyy"), Format(t.Datafine, "dd/MM/yyyy")))
                    item.SubItems.Add(scriviDecimali(t.Importo))
                    item.SubItems.Add(scriviDecimali(Insoluto.ToString), Color.DarkRed, item.BackColor, item.Font)
                    ' Iscrizioni items go straight into the list, while Link_UserAbb items are
                    ' collected in objs and appended at the end. So all Iscrizioni rows come
                    ' first, latest DataFine on top.
                    listPagSosp.Items.Add(item)
                End If
            Next
            dt.Dispose()
            sqlIscr.Clear()
            ' DISTINCT removes duplicate joined rows; Link_UserAbb rows are ordered by DataInizio.
            sqlIscr.Append("SELECT Distinct l.ID, u.Cognome || ' ' || u.Nome as NomeUtente, l.idUser, a.Descrizione, l.DataInizio, l.DataFine, l.Importo")
            sqlIscr.Append(" FROM Link_UserAbb l, Utenti u, Abbonamenti a")
            sqlIscr.Append(" WHERE l.Stato <> 2")
            sqlIscr.Append(" AND u.Stato <> 2")
            sqlIscr.Append(" AND a.Stato <> 2")
            sqlIscr.Append(" AND l.idUser = u.ID")
            sqlIscr.Append(" AND l.idAbb = a.ID")
            sqlIscr.Append(" ORDER BY l.DataInizio")
            dt = FillFromDA(sqlIscr.ToString, cn)
            For Each dr As DataRow In dt.Rows
                Dim u As New ia_abbonamento_utente
                u.id = dr("ID")
                u.Importo = dr("Importo")
                u.idUser = dr("idUser")
                u.abb_desc = dr("Descrizione")
                u.DataInizio = dr("DataInizio")
                u.DataFine = dr("DataFine")
                ' The object is filled by hand from the row, then its payments are loaded on the
                ' same connection before Calcola_ImportoSospeso is called.
                u.GetPagamenti(cn)
                Dim incl_Insoluta As Boolean = False
                Dim Insoluto As Double = 0
                If u.Importo > 0 Then
                    'verifica se ha saldato tutto il dovuto:
                    Insoluto = u.Calcola_ImportoSospeso()
                    incl_Insoluta = (Insoluto > 0)
                End If
                If incl_Insoluta Then
                    Dim item As New ListViewItem
                    item.UseItemStyleForSubItems = False
                    item.Tag = u
                    item.Text = ""
                    item.ImageIndex = 2
                    item.SubItems.Add(String.Format("{0} ({1})", dr.Item("NomeUtente").ToString, u.idUser.ToString))
                    item.SubItems.Add(String.Format("Abbonam. '{0}' del {1}", u.abb_desc, Format(u.DataFine, "dd/MM/yyyy")))
                    item.SubItems.Add(scriviDecimali(u.Importo))
                    item.SubItems.Add(scriviDecimali(Insoluto.ToString), Color.DarkRed, item.BackColor, item.Font)
                    objs.Add(item)
                End If
            Next
            dt.Dispose()
            listPagSosp.AddListAndDispose(objs)
            listPagSosp.EndUpdate()
            ' Columns are resized after EndUpdate, once every item is in the list.
            listPagSosp.ResizeColumns()
            listPagSosp.BackgroundImage = Nothing
        Catch ex As Exception
            ' Balances BeginUpdate and removes the loading image when a query or row throws, then
            ' returns False.
            listPagSosp.EndUpdate()
            listPagSosp.BackgroundImage = Nothing
            If DEBUG Then MsgBox("aggiornaPag: " & ex.Message)
            Return False
        End Try
        Return True
    End Function

#End Region

    ''' <summary>
    ''' Shared by five lists. sender is used late-bound, so each list must expose SelectedItems.
    ''' With exactly one selected item, its Name becomes the user ID of a new ia_user in SEL_Utente.
    ''' The search box is then cleared and the users tab shown. In listOggi that Name is the user ID
    ''' set by aggiornaOggi.
    ''' </summary>
    Private Sub Utenti_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles listDiscUtenti.MouseClick, listAbbScadenza.MouseClick, listCertScadenza.MouseClick, listOggi.MouseClick, listUserScad.MouseClick
        'cerca utente from wellness
        If sender.SelectedItems.Count = 1 Then
            SEL_Utente = New ia_user(sender.SelectedItems(0).Name)

            txUtenti_Cerca.Text = ""
            tabWellness.SelectedTab = tabUtenti
        End If
    End Sub

#End Region

#End Region

End Class
