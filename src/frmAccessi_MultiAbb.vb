' Lists the day's access records that have a matching multi-subscription alert row, and lets the
' user mark them handled or edit one. The day buttons only move the date picker, so every reload
' goes through its ValueChanged handler. popolaAccessi rebuilds the list between BeginUpdate and
' EndUpdate and hides both buttons until the selection changes. Ok updates the selected rows and
' reloads on the same connection, while Edit reloads only when its dialog returns OK.
Imports System.Data.SQLite
Imports System.Text

Public Class frmAccessi_MultiAbb

    Private Sub frmAccessi_MultiAbb_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lwAccessi.InitSortWithDates(0, SortOrder.Descending, New Integer(0) {})
        ' Assigning Today raises ValueChanged when it differs from the picker's current value, and
        ' that event performs the first load.
        dataSel.Value = Today

    End Sub

    Private Sub giornoMeno_Click(sender As Object, e As EventArgs) Handles giornoMeno.Click
        dataSel.Value = dataSel.Value.AddDays(-1)
    End Sub

    Private Sub giornoPiu_Click(sender As Object, e As EventArgs) Handles giornoPiu.Click
        dataSel.Value = dataSel.Value.AddDays(1)
    End Sub

    Private Sub popolaAccessi()
        Using cn As SQLiteConnection = NewCN()
            popolaAccessi(cn)
            cn.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Takes an already open connection so Ok_Click can run its updates and the reload on one
    ''' connection.
    ''' </summary>
    Private Sub popolaAccessi(ByRef cn As SQLiteConnection)
        lwAccessi.Items.Clear()
        Ok.Visible = False
        Edit.Visible = False

        Cursor = Cursors.WaitCursor
        lwAccessi.BeginUpdate()

        Dim tmpL As New List(Of ListViewItem)

        Try
            Dim sql_sel As String
            Dim dtAccessi As DataTable
            Dim tmpAccesso As ia_accesso

            Dim tmpSB As New StringBuilder("SELECT Accessi.*, Utenti.Cognome || ' ' || Utenti.Nome AS NomeUtente," _
                         & " Abbonamenti.Descrizione, Accessi_multiAbb.Stato AS stato_ma" _
                         & " FROM (Accessi" _
                         & " INNER JOIN Accessi_multiAbb ON Accessi.ID = Accessi_multiAbb.idLog)" _
                         & ",Utenti,Abbonamenti,Link_UserAbb")
            tmpSB.Append(" WHERE (Accessi.DataOra BETWEEN @dataStart AND @dataEnd)")
            ' Rows with state 2 or higher are excluded, so a link with state 3 still passes its
            ' own test.
            tmpSB.Append(" AND Utenti.Stato < 2 AND Accessi.Stato < 2 AND Link_UserAbb.Stato <> 2")
            tmpSB.Append(" AND Accessi.idUser = Utenti.ID")
            tmpSB.Append(" AND Accessi.idAbb = Link_UserAbb.ID")
            tmpSB.Append(" AND Abbonamenti.ID = Link_UserAbb.idAbb")
            tmpSB.Append(" ORDER BY Accessi.DataOra")
            sql_sel = tmpSB.ToString

            ' The range runs from midnight to 23:59:59 of the picked day. A value of 15:30 gives
            ' 00:00:00 through 23:59:59 of that same date, whatever time the picker holds.
            dtAccessi = FillFromDA(sql_sel, cn, dataSel.Value.Date, dataSel.Value.Date.AddHours(23).AddMinutes(59).AddSeconds(59))

            Dim tmpLI As ListViewItem

            For Each dr As DataRow In dtAccessi.Rows
                tmpAccesso = New ia_accesso(dr)
                tmpLI = New ListViewItem
                ' Without this, the colours and bold font given to the status subitem would be
                ' ignored in favour of the item's style.
                tmpLI.UseItemStyleForSubItems = False
                ' The access ID stored here becomes the @idLog value in Ok_Click.
                tmpLI.Name = dr.Item("ID")
                tmpLI.Text = Format(CDate(dr.Item("DataOra").ToString), "HH:mm")
                tmpLI.SubItems.Add(dr.Item("NomeUtente").ToString)
                tmpLI.SubItems.Add(dr.Item("Descrizione").ToString)
                Dim tmpStato As String = dr.Item("Stato").ToString
                Dim tmpAlertStato As String = dr.Item("stato_ma").ToString
                ' Alert state 0 shows orange bold "Non Gestito" and 1 shows green bold "Gestito".
                ' Any other value falls back to the access record's own Stato text.
                Select Case tmpAlertStato
                    Case "0"
                        tmpLI.SubItems.Add("Non Gestito", Color.DarkOrange, tmpLI.BackColor, New Font(tmpLI.Font, FontStyle.Bold))
                    Case "1"
                        tmpLI.SubItems.Add("Gestito", Color.DarkGreen, tmpLI.BackColor, New Font(tmpLI.Font, FontStyle.Bold))
                    Case Else
                        tmpLI.SubItems.Add(dr.Item("Stato").ToString)
                End Select

                ' The parsed record travels with the item so Edit_Click can hand it to the editor
                ' form.
                tmpLI.Tag = tmpAccesso

                tmpL.Add(tmpLI)
            Next
            dtAccessi.Dispose()

        Catch ex As Exception
            Console.WriteLine(String.Format("[FHLU093V] {0}", ex.Message))
            MessageBox.Show(String.Format("[FHLU093V] {0}", ex.Message), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' Items built before an exception are still added, and EndUpdate and the cursor reset run
        ' either way.
        lwAccessi.AddListAndDispose(tmpL)
        lwAccessi.SortByColumn()

        lwAccessi.EndUpdate()

        Cursor = Cursors.Default

    End Sub

    Private Sub dataSel_ValueChanged(sender As Object, e As EventArgs) Handles dataSel.ValueChanged
        popolaAccessi()

    End Sub

    Private Sub lwAccessi_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lwAccessi.SelectedIndexChanged
        ' Marking as handled works on any number of rows, but the editor takes a single record, so
        ' Edit appears only for exactly one selection.
        Select Case lwAccessi.SelectedItems.Count
            Case 0
                Ok.Visible = False
                Edit.Visible = False
            Case 1
                Ok.Visible = True
                Edit.Visible = True
            Case Else
                Ok.Visible = True
                Edit.Visible = False
        End Select

    End Sub

    Private Sub Ok_Click(sender As Object, e As EventArgs) Handles Ok.Click
        Using cn As SQLiteConnection = NewCN()
            If lwAccessi.SelectedItems.Count > 0 Then
                For Each lvi As ListViewItem In lwAccessi.SelectedItems
                    ' Each selected row is set to handled, using its item Name as the idLog key.
                    Dim sql_upd As String = "UPDATE Accessi_multiAbb SET Stato = 1 WHERE idLog = @idLog"
                    ScriviQuery(sql_upd, cn, lvi.Name)
                Next
            End If

            popolaAccessi(cn)

            cn.Close()

        End Using
    End Sub

    Private Sub Edit_Click(sender As Object, e As EventArgs) Handles Edit.Click
        If lwAccessi.SelectedItems.Count = 1 Then
            Dim tmpF As New frmNuovoAccesso
            tmpF.accesso = lwAccessi.SelectedItems(0).Tag
            If tmpF.ShowDialog = DialogResult.OK Then
                popolaAccessi()
            End If
        End If
    End Sub

    Private Sub lwAccessi_DoubleClick(sender As Object, e As EventArgs) Handles lwAccessi.DoubleClick
        ' PerformClick does nothing while Edit is hidden, so double-clicking only edits when
        ' exactly one row is selected.
        Edit.PerformClick()
    End Sub

    Private Sub lwAccessi_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles lwAccessi.ColumnClick
        ' Clicking a header re-sorts by that column.
        lwAccessi.SortByColumn(e.Column)
    End Sub
End Class
