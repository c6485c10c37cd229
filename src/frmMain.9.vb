' Rebuilds the main form's expiry lists from SQLite and handles a few list and button clicks.
' aggiornaCert and aggiornaAbb each have a parameterless overload that opens its own connection
' and a variant that reuses a caller's connection. Both read an on/off flag, a sort mode and day
' thresholds from Settings rows, collect candidate rows into untyped DataTables, sort them through
' DefaultView and pass the resulting ListViewItems to AddListAndDispose. aggiornaAbb also writes
' Link_UserAbb states inside one transaction and raises forzaRefresh_Utenti when anything changed.
' The remaining handlers open dialogs or switch the selected reader through shared fields such as
' SEL_Term_ID and the forzaRefresh flags.
Imports velriDex.CModule
Imports velriDex.ToolKit
Imports velriDex.mdlClass
Imports System.Data.SQLite
Imports Newtonsoft.Json.Linq
Imports System.Text
Imports velriDex.mdlExtensions

Partial Public Class frmMain
    Inherits Form


    ''' <summary>
    ''' Only a single selected item opens the payment dialog; the item's Tag is passed as the
    ''' dialog's oggetto, and an OK result just sets forzaRefresh_Pag instead of reloading the list
    ''' here.
    ''' </summary>
    Private Sub listPagSosp_MouseClick(sender As Object, e As MouseEventArgs) Handles listPagSosp.MouseClick
        If listPagSosp.SelectedItems.Count = 1 Then
            Using f As New frmPagList With {.oggetto = listPagSosp.SelectedItems.Item(0).Tag}
                If f.ShowDialog() = Windows.Forms.DialogResult.OK Then forzaRefresh_Pag = True
            End Using
        End If
    End Sub

#Region "Funzioni"

    ''' <summary>
    ''' Opens a fresh connection with NewCN and delegates to the overload; the Using block disposes
    ''' the connection even though the return happens inside it.
    ''' </summary>
    Private Function aggiornaCert() As Boolean
        Using cn As SQLiteConnection = NewCN()
            Return aggiornaCert(cn)
        End Using
    End Function

    ''' <summary>
    ''' Rebuilds listCertScadenza with users holding an active link (Link_UserAbb.Stato = 1, user
    ''' Stato not 2) whose latest certificate has expired, expires within the configured days, or
    ''' who have no certificate at all. Returns False on any exception and True otherwise, including
    ''' when the feature is switched off.
    ''' </summary>
    Private Function aggiornaCert(ByRef cn As SQLiteConnection) As Boolean
        Try
            listCertScadenza.Clear()
            Dim listlv As New List(Of ListViewItem)
            Dim wgiorni As Short = 0

            Dim dt As Data.DataTable
            Dim dtnew As New Data.DataTable
            dtnew.Columns.Add("id")
            dtnew.Columns.Add("nome")
            dtnew.Columns.Add("dataora")
            dtnew.Columns.Add("stato")

            ' Settings row Cod 5 holds this list's options: Val1 "1" enables it, Val2 picks the
            ' sort (1 by date, anything else by name), Val3 is the warning window in days, Val4
            ' "1" shows abbreviated names with dates. If the row is missing, dt.Rows(0) throws,
            ' the Catch runs and the method returns False.
            dt = FillFromDA("SELECT * FROM [Settings] WHERE Cod = 5 LIMIT 1", cn)
            Dim row As Data.DataRow

            Dim Attivo As Boolean
            Dim ViewFormatted As Boolean
            row = dt.Rows(0)
            If row("Val1") = "1" Then Attivo = True Else Attivo = False
            wgiorni = row("Val2")
            Dim GiorniAssenza As Short = row("Val3")
            Select Case row("Val4").ToString
                Case "1" : ViewFormatted = True
                Case Else : ViewFormatted = False
            End Select
            dt.Dispose()

            ' When disabled the list stays empty, since it was cleared above, and greyed out;
            ' BeginUpdate has not been called yet, so returning here needs no EndUpdate.
            If Attivo = False Then
                listCertScadenza.Enabled = False
                Return True
            End If
            listCertScadenza.Enabled = True
            ' The refresh image is shown as background while the list fills; it is removed both on
            ' success and in the Catch.
            listCertScadenza.BackgroundImage = My.Resources.refresh_small
            listCertScadenza.BeginUpdate()

            ' Distinct keeps one row per user even when the user has several active links.
            dt = FillFromDA("SELECT Distinct u.ID, u.Cognome, u.Nome FROM Link_UserAbb l, Utenti u WHERE u.Stato <> 2 AND u.ID = l.idUSer AND l.Stato = 1 ORDER BY u.Cognome, u.Nome, u.ID", cn)

            For Each row In dt.Rows
                ' One query per user; the certificates come ordered, but the loop below still
                ' takes the maximum explicitly.
                Dim dtCert As Data.DataTable = FillFromDA($"SELECT DataScadenza FROM Certificati WHERE idUser = {row(0)} ORDER BY DataScadenza", cn)

                Dim nome As String
                If ViewFormatted Then
                    ' Formatted mode shortens the first name to its initial, e.g. "Rossi M.".
                    nome = row("Cognome").ToString & " " & row("Nome").ToString.Substring(0, 1) & "."
                Else
                    nome = row("Cognome").ToString & " " & row("Nome").ToString
                End If

                If dtCert.Rows.Count > 0 Then

                    ' Nothing for a Date is Date.MinValue, so the first real expiry date always
                    ' replaces it.
                    Dim dmaxDate As Date = Nothing
                    Dim dcurrDate As Date = Nothing

                    For Each rowCert As DataRow In dtCert.Rows
                        dcurrDate = rowCert("DataScadenza")
                        If dcurrDate > dmaxDate Then dmaxDate = dcurrDate
                    Next

                    ' yyyyMMdd strings sort in the same order as the dates, which matters because
                    ' the dataora column is untyped and is sorted as text.
                    Dim datestr_yyyyMMdd As String = Format(dmaxDate, "yyyyMMdd")
                    If ViewFormatted Then
                        nome += " (" & Format(dmaxDate, "dd/MM/yyyy") & ")"
                    End If

                    ' Worked example: with today 10 March and Val3 = 15, a latest expiry of 5
                    ' March is "Scaduto", 20 March is "InScadenza" (before 25 March), and 30 March
                    ' adds no row at all.
                    If dmaxDate < Today.Date Then 'scaduto
                        Dim rownew As Data.DataRow = dtnew.NewRow
                        rownew(0) = row(0)
                        rownew(1) = nome
                        rownew(2) = datestr_yyyyMMdd
                        rownew(3) = "Scaduto"
                        dtnew.Rows.Add(rownew)
                    ElseIf dmaxDate < Today.AddDays(GiorniAssenza).Date Then 'scade
                        Dim rownew As Data.DataRow = dtnew.NewRow
                        rownew(0) = row(0)
                        rownew(1) = nome
                        rownew(2) = datestr_yyyyMMdd
                        rownew(3) = "InScadenza"
                        dtnew.Rows.Add(rownew)
                    End If
                Else
                    ' Users without any certificate row are always listed as "Assente" with an
                    ' empty date, so under date sorting they come before dated entries.
                    Dim rownew As DataRow = dtnew.NewRow
                    rownew(0) = row(0)
                    If ViewFormatted Then nome += " [assente]"
                    rownew(1) = nome
                    rownew(2) = ""
                    rownew(3) = "Assente"
                    dtnew.Rows.Add(rownew)
                End If

                dtCert.Dispose()
            Next
            dt.Dispose()

            ' All four columns were added without a type, so DefaultView.Sort compares strings;
            ' ToTable copies the rows in sorted order.
            If dtnew.Rows.Count > 0 Then
                Dim dtsort As Data.DataTable
                Select Case wgiorni
                    Case 0
                        With dtnew.DefaultView
                            .Sort = "nome"
                            dtsort = .ToTable
                        End With
                    Case 1
                        With dtnew.DefaultView
                            .Sort = "dataora"
                            dtsort = .ToTable
                        End With
                    Case Else
                        With dtnew.DefaultView
                            .Sort = "nome"
                            dtsort = .ToTable
                        End With
                End Select

                ' The item Name carries the user id and Text the display name;
                ' UseItemStyleForSubItems is off so the item's own ForeColor applies.
                For i As Integer = 0 To dtsort.Rows.Count - 1
                    Dim lvi As New ListViewItem
                    lvi.UseItemStyleForSubItems = False
                    lvi.ImageIndex = 0
                    lvi.Name = dtsort.Rows(i)(0).ToString
                    lvi.Text = dtsort.Rows(i)(1).ToString
                    Select Case dtsort.Rows(i)(3).ToString.ToLower
                        ' Expired or missing certificates are shown in crimson, those still to
                        ' expire in brown.
                        Case "assente", "scaduto" : lvi.ForeColor = Color.Crimson
                        Case Else : lvi.ForeColor = Color.SaddleBrown
                    End Select
                    listlv.Add(lvi)
                Next
                dtsort.Dispose()
            End If
            dtnew.Dispose()

            AddListAndDispose(listCertScadenza, listlv)

            listCertScadenza.EndUpdate()
            listCertScadenza.BackgroundImage = Nothing
        Catch ex As Exception
            ' The Catch restores normal drawing and removes the refresh image; the error text
            ' appears only when DEBUG is set.
            listCertScadenza.EndUpdate()
            listCertScadenza.BackgroundImage = Nothing
            If DEBUG Then MsgBox("aggiornaCert: " & ex.Message)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Creates a new frmAccessi each time, keeps it in frmAccessi1 and shows the accesses of the
    ''' selected user (SEL_Utente.id) modally.
    ''' </summary>
    Private Sub UserAccessi_Click(sender As Object, e As EventArgs) Handles UserAccessi.Click
        frmAccessi1 = New frmAccessi
        frmAccessi1.nUser = SEL_Utente.id
        frmAccessi1.ShowDialog()
    End Sub

#End Region

#Region "Abbonamenti"

    ''' <summary>
    ''' No selection hides the "term" group and resets SEL_Term_ID to 0; a single selection reads
    ''' the reader id from the item Name and fills the reader group; multiple selections change
    ''' nothing.
    ''' </summary>
    Private Sub listLettori_SelectedIndexChanged(sender As Object, e As EventArgs) Handles listLettori.SelectedIndexChanged
        Select Case listLettori.SelectedItems.Count
            Case 0 'deselezionato tutto
                nascondi("term")
                SEL_Term_ID = 0
            Case 1 'click ad un lettore
                Dim id_click As Integer = listLettori.SelectedItems.Item(0).Name
                SEL_Term_ID = id_click
                popolaGroupLettore(SEL_Term_ID)
            Case Else
        End Select
    End Sub


    ''' <summary>
    ''' Same wrapper pattern as aggiornaCert; the explicit Close runs before the Using disposes the
    ''' connection.
    ''' </summary>
    Private Function aggiornaAbb() As Boolean
        Using cn As SQLiteConnection = NewCN()
            Dim ret As Boolean = aggiornaAbb(cn)
            cn.Close()
            Return ret
        End Using
    End Function

    ''' <summary>
    ''' Walks every current subscription link, updates its state in Link_UserAbb, and fills two
    ''' lists in one pass. listAbbScadenza gets subscriptions close to their end date or day limit.
    ''' listUserScad gets holders of still valid subscriptions whose registration is missing,
    ''' expired or expiring. Returns False on any exception.
    ''' </summary>
    Private Function aggiornaAbb(ByRef cn As SQLiteConnection) As Boolean
        Try
            listAbbScadenza.Clear()

            Dim dt As Data.DataTable
            Dim dtnew As New Data.DataTable
            dtnew.Columns.Add("id")
            dtnew.Columns.Add("nome")
            dtnew.Columns.Add("dataora")
            ' "ingressi" receives the remaining days count, and only for subscriptions near their
            ' MaxGiorni limit.
            dtnew.Columns.Add("ingressi")

            Dim dtScad As New Data.DataTable
            dtScad.Columns.Add("id")
            dtScad.Columns.Add("nome")
            dtScad.Columns.Add("dataora")
            dtScad.Columns.Add("stato")

            Dim Attivo As Boolean
            Dim MostraGiorniAssenza As Boolean
            Dim wgiorni As Short
            Dim wing As Short
            Dim GiorniAssenza As Short

            ' Settings Cod 3 configures the subscription list: Val1 enables it, Val2 sets the sort
            ' mode, Val3 (wing) gives the days before DataFine to warn, Val5 (GiorniAssenza) gives
            ' the day margin against MaxGiorni, and Val4 "1" selects short names with details.
            dt = FillFromDA("SELECT * FROM [Settings] WHERE Cod = 3 LIMIT 1", cn)
            Dim row As Data.DataRow = dt.Rows(0)
            If row("Val1") = "1" Then Attivo = True Else Attivo = False
            wgiorni = row("Val2")
            wing = row("Val3")
            GiorniAssenza = row("Val5")
            Select Case row("Val4").ToString
                Case "1" : MostraGiorniAssenza = True
                Case Else : MostraGiorniAssenza = False
            End Select

            ' Unlike aggiornaCert, a disabled list does not stop the method: links are still
            ' checked and updated, and only the list entries are skipped through the Enabled
            ' checks below.
            If Not Attivo Then
                listAbbScadenza.Enabled = False
            Else
                listAbbScadenza.Enabled = True
                listAbbScadenza.BackgroundImage = My.Resources.refresh_small
                listAbbScadenza.BeginUpdate()
            End If
            dt.Dispose()

            'setting scadenza utenti con abbonamento assente o scaduto
            Dim hasChgUser As Boolean = False
            listUserScad.Clear()
            ' Settings Cod 4 configures listUserScad the same way: Val1 enable, Val2 sort, Val3
            ' warning days for the registration expiry, Val4 short names.
            dt = FillFromDA("SELECT * FROM [Settings] WHERE Cod = 4", cn)
            row = dt.Rows(0)
            Dim Attivo2 As Boolean
            If row("Val1") = "1" Then Attivo2 = True Else Attivo2 = False
            Dim wgiorni2 As Short = row("Val2")
            Dim GiorniAssenza2 As Short = row("Val3")
            Dim MostraGiorniAssenza2 As Boolean

            Select Case row("Val4").ToString
                Case "1" : MostraGiorniAssenza2 = True
                Case Else : MostraGiorniAssenza2 = False
            End Select
            If Not Attivo2 Then
                listUserScad.Enabled = False
            Else
                listUserScad.Enabled = True
                listUserScad.BackgroundImage = My.Resources.refresh_small
                listUserScad.BeginUpdate()
            End If
            dt.Dispose()
            'setting scadenza utenti con abbonamento assente o scaduto

            Using t As SQLiteTransaction = cn.BeginTransaction, tcmd As New SQLiteCommand(cn)
                ' Only links in Stato 1 or 3 whose DataInizio is today or earlier are examined,
                ' ordered by surname and name. uID aliases the user id because l.* already brings
                ' a column named ID, the link id.
                Dim dt3 As Data.DataTable = FillFromDA("SELECT l.*, u.ID AS uID, u.Cognome, u.Nome, a.Stato as Abb_Stato" &
                                                       " FROM Link_UserAbb l, Utenti u, Abbonamenti a" &
                                                       " WHERE l.Stato IN (1,3) AND u.Stato <> 2 AND u.ID = l.idUser AND a.ID = l.idAbb AND DATE(l.DataInizio) <= DATE() ORDER BY u.Cognome, u.Nome", cn)

                For Each row3 As Data.DataRow In dt3.Rows
                    ' A link whose Abbonamenti row has Stato 2 is itself set to Stato 2 and
                    ' skipped, so no list entry or limit check applies to it.
                    Dim annullato As Boolean = row3("Abb_stato") = 2 ' previene errore in caso esista un annullato come attivo
                    Dim id As Integer = row3("ID")
                    If annullato Then
                        QueueTrans($"UPDATE Link_UserAbb SET Stato = 2 WHERE ID = {id.ToString}", tcmd)
                        hasChgUser = True
                        Continue For
                    End If
                    Dim stato3 As abb_state = row3("Stato")
                    Dim iduser As Integer = row3("uID")
                    Dim setscade As Integer = 0
                    Dim setscadeN As Integer = 0
                    Dim dataini As Date = row3("DataInizio")
                    Dim datafin As Date = row3("DataFine")
                    Dim resIng As Integer = 0
                    Dim check As Boolean
                    ' Worked example: with wing = 7 and today 10 March, DataFine 9 March sets the
                    ' link to Stato 0, logs it and gives setscade 2. DataFine 15 March gives
                    ' setscade 1, since 17 > 15, and DataFine 20 March leaves 0.
                    If Today.Date > datafin.Date Then 'scaduto
                        QueueTrans($"UPDATE Link_UserAbb SET Stato = 0 WHERE ID = {id.ToString}", tcmd)
                        'aggiunge log
                        QueueTrans($"INSERT INTO LogsScadenze (idAbb,DataOra) VALUES ({id.ToString}, @dataora )", tcmd, Now)
                        setscade = 2
                    ElseIf Today.AddDays(wing).Date > datafin.Date Then 'scade
                        setscade = 1
                    End If

                    ' Day and entry limits are checked only for links not already expired by date,
                    ' and only when MaxGiorni or MaxIngressi is positive.
                    If setscade <> 2 Then
                        If row3("MaxGiorni") > 0 Or row3("MaxIngressi") > 0 Then
                            ' Accesses for this user and link are loaded in time order; the
                            ' day-count loop below relies on that order to count each calendar day
                            ' once.
                            Dim sba3 As New Text.StringBuilder($"SELECT * FROM Accessi WHERE Stato <> 2 AND idUser = {row3("idUser").ToString} AND idAbb = {row3("ID").ToString} ORDER BY DataOra")
                            Dim dt2 As Data.DataTable = FillFromDA(sba3.ToString, cn)

                            Dim trovatoGiorno As Boolean
                            Dim trovatoIng As Boolean
                            check = False
                            trovatoGiorno = False
                            trovatoIng = False
                            'verifica accesi
                            If row3("MaxGiorni") > 0 Then
                                Dim wTot As Integer = 0
                                ' The sentinel date only has to differ from any real access date,
                                ' so the first access always starts a new day.
                                Dim d As Date = New Date(1990, 2, 3)
                                For Each row2 As Data.DataRow In dt2.Rows
                                    Dim acc As New ia_accesso(row2)

                                    If d <> acc.DataOra.Date Then
                                        d = acc.DataOra.Date
                                        wTot += 1
                                        If d = Today Then trovatoGiorno = True
                                    End If
                                Next

                                ' Worked example with MaxGiorni 10: after 10 used days and none
                                ' today, the link expires (setscadeN 2). If today is one of those
                                ' 10 days, check stays True and today's use is allowed. With 8
                                ' days and GiorniAssenza 3, 8+3 >= 10, so setscadeN is 1 and
                                ' resIng is 2.
                                If wTot >= row3("MaxGiorni") AndAlso trovatoGiorno = False Then
                                    check = False
                                    setscadeN = 2
                                Else
                                    check = True
                                    If wTot + GiorniAssenza >= row3("MaxGiorni") Then
                                        resIng = row3("MaxGiorni") - wTot
                                        setscadeN = 1
                                    End If
                                End If
                            Else
                                check = True
                            End If
                            'verifica max entrate
                            If check AndAlso row3("MaxIngressi") > 0 Then
                                If dt2.AsEnumerable.Count(Function(x) x.Field(Of Date)("DataOra").Date = Today) < row3("MaxIngressi") Then
                                    trovatoIng = True
                                End If
                            Else
                                trovatoIng = True
                            End If
                            sba3.Clear()
                            ' An exceeded day limit sets the link to Stato 0 and adds a log row,
                            ' the same as a date expiry, sent as one two-statement batch.
                            If check = False Then
                                hasChgUser = True
                                sba3.Append($"UPDATE Link_UserAbb SET Stato = 0 WHERE ID = {row3("ID").ToString};")
                                sba3.Append($"INSERT INTO LogsScadenze (idAbb,DataOra) VALUES ({row3("ID").ToString}, @dataora );")
                                QueueTrans(sba3.ToString, tcmd, Now)
                            Else
                                ' The entry limit toggles between esaurito and attivo, and the
                                ' state is written only when it actually changes, so repeated
                                ' refreshes in the same state issue no update.
                                If Not trovatoIng Then
                                    If Not stato3 = abb_state.esaurito Then
                                        hasChgUser = True
                                        sba3.Append($"UPDATE Link_UserAbb SET Stato = {CInt(abb_state.esaurito).ToString} WHERE ID = {row3("ID").ToString}")
                                        QueueTrans(sba3.ToString, tcmd)
                                    End If
                                Else
                                    If stato3 = abb_state.esaurito Then
                                        hasChgUser = True
                                        sba3.Append($"UPDATE Link_UserAbb SET Stato = {CInt(abb_state.attivo).ToString} WHERE ID = {row3("ID").ToString}")
                                        QueueTrans(sba3.ToString, tcmd)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Each flag is tested on its own because Not binds looser than =; links
                    ' expired by date or by days skip both lists and only set hasChgUser.
                    If Not setscade = 2 And Not setscadeN = 2 Then

                        'utenti con abbonamento assente o scaduto
                        Dim sgo As String = row3("Cognome").ToString
                        If MostraGiorniAssenza Then
                            sgo &= " " & row3("Nome").ToString.Substring(0, 1) & "."
                        Else
                            sgo &= " " & row3("Nome").ToString
                        End If

                        Dim sgo2 As String = row3("Cognome").ToString
                        If MostraGiorniAssenza2 Then
                            sgo2 &= " " & row3("Nome").ToString.Substring(0, 1) & "."
                        Else
                            sgo2 &= " " & row3("Nome").ToString
                        End If

                        If listUserScad.Enabled Then

                            ' A user with several links is checked once; the lookup uses idUser,
                            ' which equals the uID stored in column id through the join.
                            Dim findUsr As Boolean = Not dtScad.Select("id='" & row3("idUser").ToString & "'").Length = 0

                            If Not findUsr Then
                                Dim datestr_tessera As String = ""
                                ' Three outcomes follow. An empty date string lists the user as
                                ' "Assente". A non-empty date with lnd False lists it as
                                ' "Scaduto". With lnd True the user is listed as "InScadenza" only
                                ' if the date falls before today plus GiorniAssenza2.
                                Dim lnd As Boolean = statoIscrizione(cn, CInt(row3("idUser")), datestr_tessera)    'aggiorna la stringa ritornare con la data di scadenza solo se l'iscrizione e' scaduta

                                If datestr_tessera = "" Or Not lnd Then
                                    Dim rownew2 As Data.DataRow = dtScad.NewRow
                                    rownew2(0) = row3("uID").ToString
                                    If datestr_tessera = "" Then
                                        If MostraGiorniAssenza2 Then sgo2 &= " [assente]"
                                        rownew2(1) = sgo2
                                        rownew2(2) = ""
                                        rownew2(3) = "Assente"
                                    Else
                                        If MostraGiorniAssenza2 Then sgo2 &= $" ({datestr_tessera})"
                                        rownew2(1) = sgo2
                                        rownew2(2) = Format(CDate(datestr_tessera), "yyyyMMdd")
                                        rownew2(3) = "Scaduto"
                                    End If
                                    dtScad.Rows.Add(rownew2)
                                Else
                                    ' E.g. with GiorniAssenza2 = 30 and a registration date 20
                                    ' days ahead, today+30 is later, so the user is listed.
                                    If Today.AddDays(GiorniAssenza2) > CDate(datestr_tessera) Then
                                        Dim rownew2 As Data.DataRow = dtScad.NewRow
                                        rownew2(0) = row3("uID").ToString
                                        If MostraGiorniAssenza2 Then sgo2 &= $" ({datestr_tessera})"
                                        rownew2(1) = sgo2
                                        rownew2(2) = Format(CDate(datestr_tessera), "yyyyMMdd")
                                        rownew2(3) = "InScadenza"
                                        dtScad.Rows.Add(rownew2)
                                    End If
                                End If
                            End If
                        End If

                        'fine
                        'utenti con abbonamento assente o scaduto

                        If listAbbScadenza.Enabled AndAlso (setscade = 1 Or setscadeN = 1) Then
                            'aggiunge abbonamento

                            Dim rownew As Data.DataRow = dtnew.NewRow
                            ' Only subscriptions close to DataFine (setscade 1) or to MaxGiorni
                            ' (setscadeN 1) reach this row; the id column holds the user id, not
                            ' the link id.
                            rownew(0) = row3("uID").ToString

                            Dim s As String = ""
                            ' Short-name mode appends the end date, the remaining days, or both,
                            ' depending on which warning applies.
                            If MostraGiorniAssenza Then
                                If setscade = 1 And Not setscadeN = 1 Then s = $" ({Format(CDate(datafin), "dd/MM/yyyy")})"
                                If Not setscade = 1 And setscadeN = 1 Then s = $" [residui: {resIng.ToString}]"
                                If setscade = 1 And setscadeN = 1 Then s = $" ({Format(CDate(datafin), "dd/MM/yyyy")}) [residui: {resIng.ToString}]"
                                sgo &= s
                            End If
                            rownew(1) = sgo
                            ' DataFine is stored as yyyyMMdd, so sort mode 1 orders by end date
                            ' even though it compares text.
                            rownew(2) = Format(CDate(datafin), "yyyyMMdd")
                            If setscadeN = 1 Then rownew(3) = resIng.ToString
                            dtnew.Rows.Add(rownew)
                        End If
                    Else
                        hasChgUser = True
                    End If 'scaduto

                Next
                dt3.Dispose()
                t.Commit()
            End Using

            ' The flag is raised whenever this pass changed a link state or found a link expired.
            If hasChgUser Then forzaRefresh_Utenti = True

            Dim listlv2_scad As New List(Of ListViewItem)
            If dtnew.Rows.Count > 0 Then
                Dim dtsort As Data.DataTable
                ' Same sort choice as in aggiornaCert: 1 sorts by the yyyyMMdd text, and 0 or any
                ' other value sorts by name.
                Select Case wgiorni
                    Case 0
                        With dtnew.DefaultView
                            .Sort = "nome"
                            dtsort = .ToTable
                        End With
                    Case 1
                        With dtnew.DefaultView
                            .Sort = "dataora"
                            dtsort = .ToTable
                        End With
                    Case Else
                        With dtnew.DefaultView
                            .Sort = "nome"
                            dtsort = .ToTable
                        End With
                End Select

                For i As Integer = 0 To dtsort.Rows.Count - 1
                    Dim lvi As New ListViewItem
                    lvi.UseItemStyleForSubItems = False
                    lvi.ImageIndex = 1
                    lvi.Name = dtsort.Rows(i)(0).ToString
                    lvi.Text = dtsort.Rows(i)(1).ToString
                    listlv2_scad.Add(lvi)
                Next
                dtsort.Dispose()
            End If
            ' Reached even when the list is disabled; then no rows were added and an empty item
            ' list is passed.
            AddListAndDispose(listAbbScadenza, listlv2_scad)

            listAbbScadenza.EndUpdate()
            listAbbScadenza.BackgroundImage = Nothing
            dtnew.Dispose()

            'UTENTI CON ABBONAMENTO ASSENTE O SCADUTO

            Dim listlv2_ut As New List(Of ListViewItem)
            ' Built like the subscription list, but items are colored by status: crimson for
            ' "assente" and "scaduto", brown for "InScadenza".
            If dtScad.Rows.Count > 0 Then
                Dim dtsort As Data.DataTable
                Select Case wgiorni2
                    Case 0
                        With dtScad.DefaultView
                            .Sort = "nome"
                            dtsort = .ToTable
                        End With
                    Case 1
                        With dtScad.DefaultView
                            .Sort = "dataora"
                            dtsort = .ToTable
                        End With
                    Case Else
                        With dtScad.DefaultView
                            .Sort = "nome"
                            dtsort = .ToTable
                        End With
                End Select

                For i As Integer = 0 To dtsort.Rows.Count - 1
                    Dim lvi As New ListViewItem
                    lvi.UseItemStyleForSubItems = False
                    lvi.ForeColor = Color.Crimson
                    lvi.ImageIndex = 6
                    lvi.Name = dtsort.Rows(i)(0).ToString
                    lvi.Text = dtsort.Rows(i)(1).ToString
                    Select Case dtsort.Rows(i)(3).ToString.ToLower
                        Case "assente", "scaduto" : lvi.ForeColor = Color.Crimson
                        Case Else : lvi.ForeColor = Color.SaddleBrown
                    End Select
                    listlv2_ut.Add(lvi)
                Next
                dtsort.Dispose()
            End If
            AddListAndDispose(listUserScad, listlv2_ut)
            listUserScad.EndUpdate()
            listUserScad.BackgroundImage = Nothing
            dtScad.Dispose()

        Catch ex As Exception
            ' Cleanup touches only the lists that were enabled, matching where BeginUpdate was
            ' called.
            If listAbbScadenza.Enabled Then
                listAbbScadenza.EndUpdate()
                listAbbScadenza.BackgroundImage = Nothing
            End If
            If listUserScad.Enabled Then
                listUserScad.EndUpdate()
                listUserScad.BackgroundImage = Nothing
            End If
            If DEBUG Then MsgBox("aggiornaAbb: " & ex.Message)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' When the reader group is visible with Save or Cancel enabled, asks before discarding edits.
    ''' It then requires checkPwd with adm_pwd_let_new, calls popolaGroupLettore with id 0 and moves
    ''' focus to the name box.
    ''' </summary>
    Private Sub NewTerm_Click(sender As Object, e As EventArgs) Handles NewTerm.Click
        If groupLettore.Visible AndAlso (TermSalva.Enabled Or TermAnnulla.Enabled) Then
            If MessageBox.Show("Le modifiche non sono state salvate." & vbNewLine & vbNewLine & "Continuare comunque?", "Attenzione!", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.No Then Return
        End If

        If Not checkPwd(adm_pwd_let_new) Then Return
        popolaGroupLettore(0)
        txTermNome.Focus()
    End Sub

#End Region

End Class
