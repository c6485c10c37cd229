' Lets the user choose which disciplines are linked to the subscription whose ID is held in nAbb,
' shown as a checkable list. Loading fills the list from Discipline (excluding Stato 2) and checks
' each discipline that already has a Link_DiscAbb row with nAbb. Any check change enables Salva.
' Saving inserts or deletes link rows to match the checks, logs the change, refreshes the main
' form's subscription data and closes.
Imports System.Data.SQLite

Public Class frmAbb_Discipline
    ''' <summary>
    ''' Must be set before the form loads, because every query here filters on it.
    ''' </summary>
    Friend nAbb As Integer

    Private Sub frmAbb_Discipline_Load(sender As Object, e As EventArgs) Handles Me.Load
        listElencoDisc.SmallImageList = mdlComune.listaIco

        popolaElencoDisc()
    End Sub

    Private Sub popolaElencoDisc()
        Using cn As SQLiteConnection = mdlSQL.NewCN
            popolaElencoDisc(cn)
        End Using
    End Sub

    ''' <summary>
    ''' Clears and rebuilds the list from the database, so Annulla discards unsaved checks. Each
    ''' item's Name holds the discipline ID, which Salva_Click later puts into its queries.
    ''' </summary>
    Private Sub popolaElencoDisc(ByRef cn As SQLiteConnection)
        Dim dt As DataTable

        listElencoDisc.Items.Clear()

        dt = mdlSQL.FillFromDA("SELECT * FROM Discipline WHERE Stato <> 2 ORDER BY Descrizione", cn)

        For Each riga As DataRow In dt.Rows
            Dim itm As New ListViewItem

            itm.Name = riga.Item("ID").ToString
            itm.Text = riga.Item("Descrizione").ToString
            itm.ImageIndex = CInt(riga.Item("Ico"))

            ' Any returned row counts as an existing link; Nothing means the discipline is not
            ' linked to this subscription.
            If LeggiQueryScalar(String.Format("SELECT * FROM Link_DiscAbb WHERE idDisc = {0} AND idAbb = {1}", riga.Item("ID"), Me.nAbb), cn) IsNot Nothing Then
                itm.Checked = True
            End If

            listElencoDisc.Items.Add(itm)
        Next

        dt.Dispose()

        ' Disabled after filling, so Salva starts off and only a later check change turns it back
        ' on.
        Salva.Enabled = False
        Annulla.Enabled = True
    End Sub

    Private Sub SelezionaAll_Click(sender As Object, e As EventArgs) Handles SelezionaAll.Click
        If listElencoDisc.Items.Count > 0 Then
            For i As Integer = 0 To listElencoDisc.Items.Count - 1
                If listElencoDisc.Items.Item(i).Checked = False Then
                    listElencoDisc.Items.Item(i).Checked = True
                End If
            Next
        End If
    End Sub

    Private Sub AbbAnnulla_Click(sender As Object, e As EventArgs) Handles Annulla.Click
        popolaElencoDisc()
    End Sub

    Private Sub listElencoDisc_ItemChecked(sender As Object, e As ItemCheckedEventArgs) Handles listElencoDisc.ItemChecked
        Salva.Enabled = True
        Annulla.Enabled = True
    End Sub

    Private Sub Salva_Click(sender As Object, e As EventArgs) Handles Salva.Click
        Using cn As SQLiteConnection = mdlSQL.NewCN
            For Each riga As ListViewItem In listElencoDisc.Items

                ' Writes only where the stored state differs from the check: insert when there is
                ' no link and the item is checked, delete when there is a link and it is
                ' unchecked. The first failed write stops the loop, leaving later items unwritten,
                ' but logging and refreshing still run.
                If LeggiQueryScalar(String.Format("SELECT * FROM Link_DiscAbb WHERE idDisc = {0} AND idAbb = {1}", riga.Name, Me.nAbb), cn) Is Nothing Then
                    If riga.Checked = True Then
                        If ScriviQuery(String.Format("INSERT INTO Link_DiscAbb (idDisc,idAbb) VALUES ({0}, {1})", riga.Name, Me.nAbb), cn) = False Then
                            Exit For
                        End If
                    End If
                Else
                    If riga.Checked = False Then
                        If ScriviQuery(String.Format("DELETE FROM Link_DiscAbb WHERE idDisc = {0} AND idAbb = {1}", riga.Name, Me.nAbb), cn) = False Then
                            Exit For
                        End If
                    End If
                End If
            Next

            ' Requires an item selected in frmMain.listAbbonamenti; its subitem 2 text goes into
            ' the log entry.
            ScriviLog(String.Format("Modificate discipline su abbonamento n.{0}: {1}", Me.nAbb, frmMain.listAbbonamenti.SelectedItems.Item(0).SubItems.Item(2).Text), cn)
            frmMain.popolaAbb_discipline(cn)

            ' Recounted after the writes, then shown both in the label and in subitem 3 of the
            ' selected subscription row.
            Dim ndisc As Integer = frmMain.contaDiscipline(Me.nAbb)

            frmMain.labAbb_nDisc.Text = ndisc.ToString
            frmMain.listAbbonamenti.SelectedItems.Item(0).SubItems.Item(3).Text = ndisc.ToString
            Me.Close()
        End Using
    End Sub

    Private Sub SelNulla_Click(sender As Object, e As EventArgs) Handles SelNulla.Click
        If listElencoDisc.Items.Count > 0 Then
            For i As Integer = 0 To listElencoDisc.Items.Count - 1
                If listElencoDisc.Items.Item(i).Checked = True Then
                    listElencoDisc.Items.Item(i).Checked = False
                End If
            Next
        End If
    End Sub
End Class
