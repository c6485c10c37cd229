' Shows the members enrolled in one subscription, whose ID the caller puts in nAbb before the form
' loads, in a ListView whose columns follow the flags stored in the Settings row with Cod = 2.
' Load sets the title and the sorter, then calls popolaUtenti, which rebuilds columns and rows
' from scratch. The search box, the radio buttons and the column-settings dialog all call it again
' once frmReady is set. Clicking a row passes that user to frmMain and closes this form.
Imports System.Data.SQLite
Imports System.Linq
Imports System.Text

Public Class frmUserList
    Friend nAbb As Integer
    ''' <summary>
    ''' Stays False until Load has finished its first fill, so TextChanged and CheckedChanged events
    ''' raised earlier do not start a rebuild.
    ''' </summary>
    Private frmReady As Boolean = False

    Private Sub frmUserList_Load(sender As Object, e As EventArgs) Handles Me.Load
        Using cn As SQLiteConnection = NewCN()
            Dim sSQL As String = String.Format("SELECT Descrizione FROM Abbonamenti WHERE ID = {0}", nAbb)
            Dim sDesc As String = LeggiQueryScalar(sSQL, cn)
            Me.Text = String.Format("Utenti iscritti a {0}", sDesc).ToUpper
            listUtenti.SmallImageList = utentiIco
            ' Must run before popolaUtenti, which casts listUtenti.ListViewItemSorter to
            ' ListViewColumnSorter and fills its DateTimeColumns.
            InitSort(listUtenti, 2, SortOrder.Ascending)
            colIco.Width = 25
            colID.Width = 40
            colNome.Width = 234
            colNascita.Width = 70
            colStato.Width = 61
            popolaUtenti(cn)
            frmReady = True
        End Using
    End Sub

    ''' <summary>
    ''' Overload for event handlers that have no open connection: it opens one just for this rebuild
    ''' and disposes it afterwards.
    ''' </summary>
    Private Sub popolaUtenti()
        Using cn As SQLiteConnection = NewCN()
            popolaUtenti(cn)
        End Using
    End Sub


    Private Sub popolaUtenti(ByRef cn As SQLiteConnection)
        Me.Cursor = Cursors.WaitCursor
        ' Clear removes columns as well as items, so every call rebuilds the header from the
        ' current Settings flags.
        listUtenti.Clear()
        listUtenti.BeginUpdate()
        Dim nCard, nPsw, nEmail, nTel1, nTel2, nNascita, nStato, nUltimoAccesso, nScadenza As Integer
        ' Only row 0 of the result is read; each ValN field is a flag, and 1 shows the matching
        ' column.
        Dim st As DataTable = FillFromDA("SELECT * FROM Settings WHERE Cod = 2", cn)
        Dim r As DataRow = st.Rows(0)
        nCard = r("Val1").ToString
        nPsw = r("Val2").ToString
        nEmail = r("Val3").ToString
        nTel1 = r("Val4").ToString
        nTel2 = r("Val7").ToString
        nNascita = r("Val5").ToString
        nStato = r("Val6").ToString
        nUltimoAccesso = r("Val8").ToString
        ' Val9 falls back to 0 when it is not numeric, which hides the Scadenza column.
        nScadenza = If(IsNumeric(r("Val9").ToString), r("Val9").ToString, 0)
        Dim LVS As ListViewColumnSorter = listUtenti.ListViewItemSorter
        ' Replaced on every rebuild because column positions shift with the flags; each date
        ' column records its own index right after it is added.
        LVS.DateTimeColumns = New List(Of Integer)
        ' Colonne fisse - solo per le prime tre
        Dim col As ColumnHeader
        col = New ColumnHeader
        col.Text = ""
        col.Width = 25
        listUtenti.Columns.Add(col)
        col = New ColumnHeader
        col.Text = "ID"
        listUtenti.Columns.Add(col)
        col = New ColumnHeader
        col.Text = "Utente"
        listUtenti.Columns.Add(col)
        ' Colonne dinamiche, aggiunte in base alla selezione 
        If nCard = 1 Then
            col = New ColumnHeader
            col.Text = "Card"
            listUtenti.Columns.Add(col)
        End If
        If nPsw = 1 Then
            col = New ColumnHeader
            col.Text = "Password"
            listUtenti.Columns.Add(col)
        End If
        If nEmail = 1 Then
            col = New ColumnHeader
            col.Text = "Indirizzo eMail"
            listUtenti.Columns.Add(col)
        End If
        If nTel1 = 1 Then
            col = New ColumnHeader
            col.Text = "Telefono (Mobile)"
            listUtenti.Columns.Add(col)
        End If
        If nTel2 = 1 Then
            col = New ColumnHeader
            col.Text = "Telefono (Fisso)"
            listUtenti.Columns.Add(col)
        End If
        If nNascita = 1 Then
            col = New ColumnHeader
            col.Text = "Data di nascita"
            listUtenti.Columns.Add(col)
            ' col.Index is read after Add, so it is the real position: with only Card and Nascita
            ' on, Nascita gets index 4, after icon 0, ID 1, Utente 2 and Card 3.
            LVS.DateTimeColumns.Add(col.Index)
        End If
        If nStato = 1 Then
            col = New ColumnHeader
            col.Text = "Stato"
            listUtenti.Columns.Add(col)
        End If
        If nUltimoAccesso = 1 Then
            col = New ColumnHeader
            col.Text = "Ultimo accesso"
            listUtenti.Columns.Add(col)
            LVS.DateTimeColumns.Add(col.Index)
        End If
        If nScadenza = 1 Then
            col = New ColumnHeader
            col.Text = "Scadenza"
            listUtenti.Columns.Add(col)
            LVS.DateTimeColumns.Add(col.Index)
        End If
        Dim sF As String = Trim(txUtenti_Cerca.Text)
        ' Query sugli utenti collegati alle iscrizioni dell'abbonamento
        Dim sSQL As New StringBuilder
        sSQL.Append(String.Format(
            "SELECT a.*, u.Cognome || ' ' || u.Nome AS NomeUtente, u.Card, u.Psw, u.Email, u.Tel1, u.Tel2, u.Nascita, u.Sesso, u.Stato AS UserState
                    FROM Utenti u INNER JOIN Link_UserAbb a ON u.ID = a.idUser
                    WHERE a.Stato <> 2 AND a.DataInizio <= strftime('%Y-%m-%d %H-%M-%S','now') AND a.idAbb = {0}
                    ORDER BY u.Cognome, u.Nome, a.DataFine DESC;",
            nAbb))
        ' Enrollments with Stato 2 or a start date still in the future are left out. Within each
        ' user, rows come sorted by DataFine descending, so the first match below is the one
        ' ending last.
        st = FillFromDA(sSQL.ToString, cn)
        ' Raggruppo tutte le iscrizioni per utenti
        Dim LL As New Dictionary(Of Integer, List(Of DataRow))
        ' Groups enrollment rows by idUser, keeping the query order inside each list.
        For Each r In st.Rows
            Dim nUser As Integer = r("idUser")
            If Not LL.ContainsKey(nUser) Then LL.Add(nUser, New List(Of DataRow))
            LL(nUser).Add(r)
        Next
        st.Dispose()
        ' Ora ho tutti gli utenti già raggruppati
        Dim LL2 As New List(Of DataRow)
        Dim LL3 As New List(Of Integer)
        For Each Elm As KeyValuePair(Of Integer, List(Of DataRow)) In LL
            ' Cerco l'iscrizione valida: se l'utente in elenco è ATTIVO
            ' allora prendo la prima abbonamento attivo; se non c'è allora
            ' cerco l'abbonamento scaduto (scorro lista dal primo)
            Dim lScaduto As Boolean = False, lAttivo As Boolean = False
            ' Stato 1 or 3 counts as active and 0 as expired. A user with rows [0, 1] is shown
            ' with the Stato 1 row under Attivi or Tutti, and is not shown under Scaduti.
            If Elm.Value.Any(Function(x) {1, 3}.Contains(x("Stato"))) Then lAttivo = True
            If Elm.Value.Any(Function(x) CInt(x("Stato")) = 0) Then lScaduto = True
            If rAttivi.Checked Then
                ' Mostro solo gli attivi: prendo soltanto l'abbonamento ATTIVO
                If lAttivo Then LL2.Add(LL(Elm.Key).Where(Function(x) {1, 3}.Contains(x("Stato"))).FirstOrDefault)
            ElseIf rScaduti.Checked Then
                ' Mostro solo gli scaduti
                If lScaduto And Not lAttivo Then LL2.Add(LL(Elm.Key).Where(Function(x) x("Stato") = 0).FirstOrDefault)
            Else
                ' Mostro tutto alla fine
                If lAttivo Then
                    LL2.Add(LL(Elm.Key).Where(Function(x) {1, 3}.Contains(x("Stato"))).FirstOrDefault)
                ElseIf lScaduto Then
                    LL2.Add(LL(Elm.Key).Where(Function(x) x("Stato") = 0).FirstOrDefault)
                End If
            End If
        Next
        ' Ora ho le singole iscrizioni volute, quella ATTIVA altrimenti quella SCADUTA, 
        ' in base ai radiobutton CHECKED

        For Each row As DataRow In LL2
            ' The search text is matched after the row is chosen, as a case-insensitive substring
            ' of "Cognome Nome"; an empty or blank box keeps every row.
            If sF <> "" AndAlso row("NomeUtente").ToString.IndexOf(sF, StringComparison.OrdinalIgnoreCase) < 0 Then Continue For
            Dim itmX As New ListViewItem
            Dim nID, nUserAbbID As Integer
            Dim nDataFine As DateTime
            nID = row("idUser")
            nUserAbbID = row("id")
            nDataFine = row("DataFine")
            ' Name holds the user ID that MouseClick reads back; Tag holds the Link_UserAbb row
            ' id.
            itmX.Name = nID.ToString
            itmX.Tag = nUserAbbID.ToString
            itmX.Text = "" ' Icona prima colonna
            itmX.SubItems.Add(nID) ' Colonna 1 - ID dell'utente
            itmX.SubItems.Add(row("NomeUtente").ToString) ' Colonna 2 - Nome Utente
            If nCard = 1 Then ' Se il valore nCard = 1 allora in elenco è richiesta quella colonna
                itmX.SubItems.Add(row("Card").ToString)
            End If
            If nPsw = 1 Then
                itmX.SubItems.Add(row("Psw").ToString)
            End If
            If nEmail = 1 Then
                itmX.SubItems.Add(row("Email").ToString)
            End If
            If nTel1 = 1 Then
                itmX.SubItems.Add(row("tel1").ToString)
            End If
            If nTel2 = 1 Then
                itmX.SubItems.Add(row("tel2").ToString)
            End If
            If nNascita = 1 Then
                itmX.SubItems.Add(If(IsDBNull(row("Nascita")), "", Format(CDate(row("Nascita")), "dd/MM/yyyy")))
            End If
            If nStato = 1 Then
                ' "Stato" here is the enrollment's status from a.*, because the user's own status
                ' comes in under the alias UserState. An expired enrollment shows Scaduto;
                ' otherwise the user's status picks Attivo (1) or Bloccato.
                If row("Stato").ToString = "0" Then
                    itmX.SubItems.Add("Scaduto")
                Else ' Stato = 1 (o altro)
                    If row("UserState").ToString = "1" Then
                        itmX.SubItems.Add("Attivo")
                    Else
                        itmX.SubItems.Add("Bloccato")
                    End If
                End If

            End If
            If nUltimoAccesso = 1 Then
                Dim sV As String = ""
                Try
                    ' This runs one query per displayed row, matching Accessi.idAbb against the
                    ' enrollment row id, not the subscription id. It takes the latest access with
                    ' Stato 1.
                    Dim sQuery As String = $"SELECT MAX(DataOra) FROM Accessi WHERE idAbb = {nUserAbbID} AND Stato = 1"
                    Dim outObj As Object = LeggiQueryScalar(sQuery, cn)
                    ' MAX returns NULL when there are no accesses, and any error also leaves the
                    ' cell empty.
                    If Not IsDBNull(outObj) AndAlso Not IsNothing(outObj) Then
                        sV = Format(CDate(outObj), "dd/MM/yyyy HH:mm")
                    End If
                Catch ex As Exception

                End Try
                itmX.SubItems.Add(sV)
            End If

            If nScadenza = 1 Then
                itmX.SubItems.Add(nDataFine.ToString("dd/MM/yyyy"))
            End If
            ' Picks the icon from utentiIco by sex: m gives 1, f gives 2, and anything else, empty
            ' included, gives 0.
            Select Case row("Sesso").ToString.ToLower
                Case "m" : itmX.ImageIndex = 1
                Case "f" : itmX.ImageIndex = 2
                Case Else : itmX.ImageIndex = 0
            End Select
            listUtenti.Items.Add(itmX)
        Next

        ResizeColumns(listUtenti)
        ' Sorting is applied after all rows are added, inside BeginUpdate/EndUpdate, so the list
        ' redraws only once.
        SortByColumn(listUtenti)
        listUtenti.EndUpdate()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub UtentiCerca_pulisci_Click(sender As Object, e As EventArgs) Handles UtentiCerca_pulisci.Click
        txUtenti_Cerca.Text = ""
    End Sub

    Private Sub txUtenti_Cerca_TextChanged(sender As Object, e As EventArgs) Handles txUtenti_Cerca.TextChanged
        ' txUtenti_Cerca.Enabled works as a second switch; while it is off, typing triggers no
        ' rebuild.
        If frmReady AndAlso txUtenti_Cerca.Enabled Then popolaUtenti()
    End Sub

    Private Sub listUtenti_MouseMove(sender As Object, e As MouseEventArgs) Handles listUtenti.MouseMove
        If IsNothing(listUtenti.GetItemAt(e.X, e.Y)) Then
            listUtenti.Cursor = Cursors.Default
        Else
            listUtenti.Cursor = Cursors.Hand
            ' Hovering selects the row under the pointer, so a single click afterwards always
            ' finds exactly one selected item.
            listUtenti.GetItemAt(e.X, e.Y).Selected = True
        End If
    End Sub

    Private Sub listUtenti_MouseClick(sender As Object, e As MouseEventArgs) Handles listUtenti.MouseClick
        If listUtenti.SelectedItems.Count = 1 Then
            ' The user ID comes from the item Name set in popolaUtenti. The main form shows that
            ' user on its Utenti tab, and then this form closes.
            frmMain.SEL_Utente = New ia_user(CInt(listUtenti.SelectedItems(0).Name))
            frmMain.popolaUtenti(frmMain.SEL_Utente)
            frmMain.tabWellness.SelectedTab = frmMain.tabUtenti
            Me.Close()
        End If
    End Sub

    Private Sub radio_CheckedChanged(sender As Object, e As EventArgs) Handles rTutti.CheckedChanged, rAttivi.CheckedChanged, rScaduti.CheckedChanged
        ' A radio change raises CheckedChanged for both the button turning off and the one turning
        ' on; only the one turning on rebuilds, which avoids a double refresh.
        If frmReady AndAlso CType(sender, RadioButton).Checked AndAlso txUtenti_Cerca.Enabled Then popolaUtenti()
    End Sub

    Private Sub Export_Click(sender As Object, e As EventArgs) Handles Export.Click
        If listUtenti.Items.Count = 0 Then
            MessageBox.Show("Nessun utente in elenco!", "Impossibile", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        ElseIf LWtoArray(listUtenti, 1) Then
            frmMain.saveEXPORT = New SaveFileDialog
            With frmMain.saveEXPORT
                .DefaultExt = "xlsx"
                .Filter = "Foglio Excel (.xlsx)| *.xlsx"
                .Title = "Esportazione file utenti"
                .ShowDialog()
            End With
        End If
    End Sub

    Private Sub SetColonne_Click(sender As Object, e As EventArgs) Handles SetColonne.Click
        frmUserList_set1 = New frmUserList_set
        If frmUserList_set1.ShowDialog = DialogResult.OK Then
            ' Rebuilding after OK picks up the column flags the settings dialog may have changed.
            popolaUtenti()
        End If
    End Sub

    Private Sub listUtenti_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles listUtenti.ColumnClick
        ' Passes the clicked column index to SortByColumn, which also runs at the end of every
        ' rebuild.
        SortByColumn(listUtenti, e.Column)
    End Sub

End Class
