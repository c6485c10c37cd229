' Shows one day's operation log entries from the LogsOp table in a list view. Any change to the
' date picker, whether typed or made with the next/previous-day buttons, reloads the list for the
' new date.
Imports System.Data.SQLite

Public Class frmLogs
    Private Sub frmLogs_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lLogs.InitSortWithDates(1, SortOrder.Descending, 1)
        dataSel.Value = Today
    End Sub

    Private Sub popolaLogs()
        ' Opens a connection just for this reload and disposes it once the fill is done.
        Using cn As SQLiteConnection = NewCN()
            popolaLogs(cn)
        End Using
    End Sub

    Private Sub popolaLogs(ByRef cn As SQLiteConnection)
        lLogs.Items.Clear()

        ' The two values cover the selected day from 00:00:00 to 23:59:59, e.g. a date of 5 March
        ' gives 5 March 00:00:00 through 5 March 23:59:59.
        Dim dt As DataTable = FillFromDA("SELECT * FROM LogsOp 
                            WHERE (DataOra BETWEEN @DataStart AND @DataEnd) 
                            ORDER BY DataOra DESC", cn, New Object() {dataSel.Value.Date, dataSel.Value.Date.AddHours(23).AddMinutes(59).AddSeconds(59)})

        Me.Cursor = Cursors.WaitCursor
        lLogs.BeginUpdate()
        Dim lItems As New List(Of ListViewItem)
        For Each riga As DataRow In dt.Rows
            Dim li As New ListViewItem
            li.Text = riga("id").ToString
            li.SubItems.Add(Format(CDate(riga("dataora")), "dd/MM/yyyy HH:mm"))
            li.SubItems.Add(riga("log").ToString)
            lItems.Add(li)
        Next
        dt.Dispose()
        lLogs.AddListAndDispose(lItems)
        lLogs.SortByColumn()

        ' Each column ends up at the wider of header and content width. For example, with a header
        ' of 80px and content of 50px, the column reverts to 80.
        For i As Integer = 0 To lLogs.Columns.Count - 1
            lLogs.Columns(i).AutoResize(ColumnHeaderAutoResizeStyle.HeaderSize)
            Dim w As Integer = lLogs.Columns(i).Width

            lLogs.Columns(i).AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)

            If w > lLogs.Columns(i).Width Then
                lLogs.Columns(i).AutoResize(ColumnHeaderAutoResizeStyle.HeaderSize)
            End If
        Next

        lLogs.EndUpdate()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub dataSel_ValueChanged(sender As Object, e As EventArgs) Handles dataSel.ValueChanged
        popolaLogs()
    End Sub

    Private Sub giornoPiu_Click(sender As Object, e As EventArgs) Handles giornoPiu.Click
        dataSel.Value = dataSel.Value.AddDays(1)
    End Sub

    Private Sub giornoMeno_Click(sender As Object, e As EventArgs) Handles giornoMeno.Click
        dataSel.Value = dataSel.Value.AddDays(-1)
    End Sub

    Private Sub lLogs_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles lLogs.ColumnClick
        lLogs.SortByColumn(e.Column)
    End Sub
End Class
