' Lists log entries from LogsScadenze joined to their user and subscription, filtered by a date
' range and optionally by one user, newest first. Load fills the user combo and preset period, and
' every change to the user, period or date pickers goes through SalvaDate, which recomputes
' dateDal and dateAl and then reloads the list through popolaScaduti. Clicking a row opens that
' user on the main form and closes this one, and the list can be exported through the export
' dialogs.
Imports System.Data.SQLite
Imports System.ComponentModel
Imports System.IO

Public Class frmAbbScaduti
    ''' <summary>
    ''' User ID whose rows are shown; when it matches a listed user, the combo is locked to that
    ''' user.
    ''' </summary>
    Friend nUser As Integer = 0
    ''' <summary>
    ''' Range bounds kept by SalvaDate and bound as query parameters; dateAl always ends at 23:59:59
    ''' of its day.
    ''' </summary>
    Dim dateDal, dateAl As Date
    ''' <summary>
    ''' Re-entrancy guard so that when one date picker moves the other, the second ValueChanged
    ''' handler does nothing and the list reloads only once.
    ''' </summary>
    Dim tmpWorkData As Boolean = False

    Private Sub frmAbbScaduti_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cUtenti.Items.Clear()
        cUtenti.Items.Add("Tutti")

        ' Setting the period and dates here fires their change handlers, but SalvaDate reloads the
        ' list only while lScaduti is enabled, which is set two lines below.
        cPeriodo.SelectedIndex = 4
        dDal.Value = Date.Today.AddDays(-30)
        dAl.Value = Date.Today
        lScaduti.Enabled = True
        lScaduti.SmallImageList = userAbbIco

        Dim selUtente As String = ""
        Dim dtU As DataTable = FillFromDA("SELECT ID,Cognome || ' ' || Nome AS NomeCompleto FROM Utenti WHERE Stato <> 2 ORDER BY Cognome,Nome,ID")
        For Each row As DataRow In dtU.Rows
            Dim testo As String = String.Format("{0}: {1}", row("ID").ToString, row("NomeCompleto").ToString)
            cUtenti.Items.Add(testo)
            ' A match preselects this entry and prefixes the window title with the user's full
            ' name.
            If row("ID") = nUser Then
                selUtente = testo
                Me.Text = row("NomeCompleto").ToString & " - " & Me.Text
            End If
        Next
        dtU.Dispose()
        ' Setting the combo to a user, or to index 0 for "Tutti", fires
        ' cUtenti_SelectedIndexChanged, which does the first real load.
        If selUtente <> "" Then
            cUtenti.Text = selUtente
            cUtenti.Enabled = False
        Else
            cUtenti.SelectedIndex = 0
        End If
    End Sub

    Friend Sub popolaScaduti(ByVal utente As Integer)
        Using cn As SQLiteConnection = NewCN()
            popolaScaduti(cn, utente)
        End Using
    End Sub
    ''' <summary>
    ''' The connection is only passed on to FillFromDA, so one open connection can serve several
    ''' loads.
    ''' </summary>
    Friend Sub popolaScaduti(ByRef cn As SQLiteConnection, ByVal utente As Integer)
        lScaduti.Items.Clear()
        Cursor = Cursors.WaitCursor

        lScaduti.BeginUpdate()
        Dim filtri As New List(Of Object)

        Dim cmd As String = "SELECT Utenti.ID, Utenti.Cognome || ' ' || Utenti.Nome as NomeUtente, Abbonamenti.Descrizione, LogsScadenze.DataOra FROM Utenti, Abbonamenti, LogsScadenze, Link_UserAbb"
        cmd += " WHERE Link_UserAbb.ID = LogsScadenze.idAbb AND Abbonamenti.ID = Link_UserAbb.idAbb AND Utenti.ID = Link_UserAbb.idUser"
        cmd += " AND Utenti.Stato <> 2 AND Abbonamenti.Stato <> 2 AND Link_UserAbb.Stato <> 2"
        ' Period index 6 ("tutto") drops the date filter entirely, so the stale dateDal and dateAl
        ' values left by SalvaDate are never used.
        If Not (rPeriodo.Checked AndAlso cPeriodo.SelectedIndex = 6) Then
            cmd += " AND LogsScadenze.DataOra >= @dateDal AND LogsScadenze.DataOra <= @dateAl"
            ' The values are added in the same order as the @dateDal and @dateAl placeholders
            ' above.
            filtri.AddRange(New Object() {dateDal, dateAl})
        End If
        ' Zero means all users; any positive ID narrows the join to that single user.
        If utente > 0 Then cmd += $" AND Utenti.ID = {utente.ToString}"
        cmd += " ORDER BY LogsScadenze.DataOra DESC"

        Dim dt As DataTable = FillFromDA(cmd, cn, filtri.ToArray)
        For Each row As DataRow In dt.Rows
            Dim riga As New ListViewItem()
            riga.ImageIndex = 14
            riga.Text = ""
            ' The item's Name stores the user ID, which l_MouseClick reads back to open that user.
            riga.Name = row("ID").ToString
            riga.SubItems.Add(row("NomeUtente").ToString)
            riga.SubItems.Add(row("Descrizione").ToString)
            riga.SubItems.Add(Format(row("DataOra"), "dd/MM/yyyy"))

            lScaduti.Items.Add(riga)
        Next
        dt.Dispose()
        lScaduti.EndUpdate()
        Cursor = Cursors.Default
    End Sub

    Private Sub cUtenti_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cUtenti.SelectedIndexChanged
        If cUtenti.SelectedIndex = 0 Then
            popolaScaduti(0)
        Else
            ' Combo entries are built as "ID: Name", so the text before the first colon is the ID,
            ' for example "12: Rossi Mario" gives 12.
            Dim utente As Integer = CInt(cUtenti.Text.Substring(0, cUtenti.Text.IndexOf(":")))
            popolaScaduti(utente)
        End If
    End Sub
    Private Sub r_CheckedChanged(sender As Object, e As EventArgs) Handles rData.CheckedChanged, rPeriodo.CheckedChanged
        cPeriodo.Enabled = rPeriodo.Checked
        dDal.Enabled = rData.Checked
        lDal.Enabled = rData.Checked
        dAl.Enabled = rData.Checked
        lAl.Enabled = rData.Checked
        ' Switching between preset period and explicit dates recomputes the range and reloads.
        SalvaDate()
    End Sub
    Private Sub dDal_ValueChanged(sender As Object, e As EventArgs) Handles dDal.ValueChanged
        If Not tmpWorkData Then
            tmpWorkData = True
            If dDal.Value > dAl.Value Then
                dAl.Value = dDal.Value
            End If
            SalvaDate()
            tmpWorkData = False
        End If
    End Sub
    Private Sub dAl_ValueChanged(sender As Object, e As EventArgs) Handles dAl.ValueChanged
        If Not tmpWorkData Then
            tmpWorkData = True
            If dAl.Value < dDal.Value Then
                dDal.Value = dAl.Value
            End If
            SalvaDate()
            tmpWorkData = False
        End If
    End Sub
    Private Sub cPeriodo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cPeriodo.SelectedIndexChanged
        SalvaDate()
    End Sub
    Private Sub SalvaDate()
        If rPeriodo.Checked Then
            Select Case cPeriodo.SelectedIndex
                Case 6 ' tutto
                Case 0 ' oggi
                    dateDal = Date.Today
                    dateAl = Date.Today
                Case 1 ' ieri
                    dateDal = Date.Today.AddDays(-1)
                    dateAl = Date.Today.AddDays(-1)
                Case 2 ' ultimi 7 giorni
                    ' The ranges count today as the first day: -6 days through today is 7 calendar
                    ' days, and likewise -29 gives 30 and -89 gives 90.
                    dateDal = Date.Today.AddDays(-6)
                    dateAl = Date.Today
                Case 3 ' ultimi 30 giorni
                    dateDal = Date.Today.AddDays(-29)
                    dateAl = Date.Today
                Case 4 ' ultimi 90 giorni
                    dateDal = Date.Today.AddDays(-89)
                    dateAl = Date.Today
                Case 5 ' ultimo anno
                    dateDal = Date.Today.AddDays(-364)
                    dateAl = Date.Today
            End Select
        Else
            dateDal = dDal.Value
            dateAl = dAl.Value
        End If
        ' Times are stripped so the range runs from midnight of the first day to 23:59:59 of the
        ' last, which makes both ends inclusive; choosing today alone gives today 00:00:00 to
        ' 23:59:59.
        dateDal = dateDal.Date
        dateAl = dateAl.Date.AddHours(23).AddMinutes(59).AddSeconds(59)
        If lScaduti.Enabled Then
            If cUtenti.SelectedIndex = 0 Then
                popolaScaduti(0)
            Else
                ' Same "ID: Name" parsing as in cUtenti_SelectedIndexChanged.
                Dim utente As Integer = CInt(cUtenti.Text.Substring(0, cUtenti.Text.IndexOf(":")))
                popolaScaduti(utente)
            End If
        End If
    End Sub
    Private Sub lScaduti_MouseMove(sender As Object, e As MouseEventArgs) Handles lScaduti.MouseMove
        ' sender is late bound; hovering over a row selects it, so a later click acts on the row
        ' under the pointer.
        If IsNothing(sender.GetItemAt(e.X, e.Y)) Then
            sender.Cursor = Cursors.Default
        Else
            sender.Cursor = Cursors.Hand
            sender.GetItemAt(e.X, e.Y).Selected = True
            lScaduti.Focus()
        End If
    End Sub
    Private Sub l_MouseClick(sender As Object, e As EventArgs) Handles lScaduti.MouseClick
        ' Only a single selected row opens a user; the main search box is cleared and the users
        ' tab is shown before this form closes.
        If sender.SelectedItems.Count = 1 Then
            frmMain.SEL_Utente = New mdlClass.ia_user(CInt(sender.SelectedItems(0).Name))
            frmMain.txUtenti_Cerca.Text = ""
            frmMain.tabWellness.SelectedTab = frmMain.tabUtenti
            Me.Close()
        End If
    End Sub
    Private Sub lScaduti_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles lScaduti.ColumnClick
        OrdinaLista(lScaduti, e)
    End Sub

#Region "EXPORT"
    Private Sub Export_Click(sender As Object, e As EventArgs) Handles Export.Click
        If lScaduti.Items.Count = 0 Then
            MessageBox.Show("Nessun elemento in elenco!", "Impossibile", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            ' The save dialog opens only when LWtoArray returns True; the dialog belongs to
            ' frmMain, not to this form.
            If LWtoArray(lScaduti, 1) Then
                'dialog salva file
                frmMain.saveEXPORT.DefaultExt = "xlsx"
                frmMain.saveEXPORT.Filter = "Foglio Excel (.xlsx)| *.xlsx"
                frmMain.saveEXPORT.Title = "Esportazione su file"
                frmMain.saveEXPORT.ShowDialog()
            End If
        End If
    End Sub
    Private Sub saveCSV_FileOk(sender As Object, e As CancelEventArgs) Handles saveCSV.FileOk
        ' Only a "csv" default extension writes anything here; any other extension leaves the
        ' handler without output.
        Select Case saveCSV.DefaultExt.ToLower
            Case "csv"
                Try
                    ' An existing file is deleted first, and the writer opens without append, so
                    ' the export fully replaces it.
                    If File.Exists(saveCSV.FileName) Then File.Delete(saveCSV.FileName)
                    Dim fn As String = saveCSV.FileName
                    Dim fileWriter As System.IO.StreamWriter
                    fileWriter = My.Computer.FileSystem.OpenTextFileWriter(fn, False)
                    Dim s As String = ""

                    ' Column 0 is skipped because it holds only the icon and empty text, and every
                    ' line, header included, ends with a trailing semicolon.
                    For j As Integer = 1 To lScaduti.Columns.Count - 1
                        s += lScaduti.Columns(j).Text & ";"
                    Next
                    fileWriter.WriteLine(s)
                    For Each row As ListViewItem In lScaduti.Items
                        s = ""
                        For i As Integer = 1 To lScaduti.Columns.Count - 1
                            s += row.SubItems(i).Text & ";"
                        Next
                        fileWriter.WriteLine(s)
                    Next
                    fileWriter.Close()
                    MessageBox.Show(fn & vbCrLf & vbCrLf & "Esportazione completata!", "Fatto!", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Catch axc As Exception
                    ' Any I/O failure is shown to the user instead of being raised, and the
                    ' dialog's FileOk still completes.
                    MessageBox.Show(axc.Message, "Esportazione fallita!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
        End Select
    End Sub
#End Region
End Class
