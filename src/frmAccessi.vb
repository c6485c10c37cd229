' Shows access records joined with their users from SQLite, filtered by a user chosen in cUtenti
' and by a date range taken either from a preset period or from two date pickers. SalvaDate turns
' the period controls into dateDal and dateAl, then reloads the list through popolaAccessi.
' popolaAccessi builds the query and fills listAccessi with items whose Tag holds the ia_accesso.
' Double-click or the context menu opens the record in frmNuovoAccesso and reloads on OK. Deletion
' asks for confirmation and a password, then removes and logs each selected record.
Imports System.Data.SQLite
Imports System.ComponentModel
Imports System.Diagnostics

Public Class frmAccessi
    Friend user As ia_user = Nothing
    ''' <summary>
    ''' User id used as the filter, where 0 means all users; if a caller sets it to an existing user
    ''' before Load, the combo is locked to that user.
    ''' </summary>
    Friend nUser As Integer = 0
    ''' <summary>
    ''' Start and end of the range, written only by SalvaDate; the end is pushed to 23:59:59 of its
    ''' day.
    ''' </summary>
    Dim dateDal As DateTime
    Dim dateAl As DateTime
    ''' <summary>
    ''' Re-entrancy flag shared by the two date picker handlers.
    ''' </summary>
    Dim tmpWorkData As Boolean = False

    Private Sub frmAccessi_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim sw As New Stopwatch
        sw.Start()
        cUtenti.Items.Clear()
        cUtenti.Items.Add(New comboElement("Tutti", 0))
        ' Index 4 is the 90-day preset in the list noted in SalvaDate; the pickers below start on
        ' a separate 30-day range that applies only when rData is chosen.
        cPeriodo.SelectedIndex = 4
        dDal.Value = Today.AddDays(-30)
        dAl.Value = Today
        ' Column 2 is the date/time subitem added in popolaAccessi.
        listAccessi.InitSortWithDates(2, SortOrder.Descending, {2})
        listAccessi.Enabled = True
        listAccessi.SmallImageList = userAbbIco
        Dim strTitle As String = ""
        ' Users with Stato 2 are left out here, matching the access query.
        Dim dt As DataTable = FillFromDA("SELECT ID,Cognome || ' ' || Nome AS NomeCompleto FROM Utenti WHERE Stato <> 2 ORDER BY Cognome,Nome,ID")
        Dim alCb As New List(Of comboElement)
        For Each dr As DataRow In dt.Rows
            Dim Nome As String = $"{dr("NomeCompleto").ToString} [{dr("ID").ToString}]"
            Dim comboItem As New comboElement(Nome, CInt(dr("ID")))
            alCb.Add(comboItem)
            ' A match on the preset nUser fixes the window title and the combo selection.
            If dr("ID") = nUser Then
                strTitle = comboItem.text
                Me.Text = dr("NomeCompleto").ToString & " - " & Me.Text
            End If
        Next
        cUtenti.Items.AddRange(alCb.ToArray)
        If strTitle <> "" Then
            ' Selecting the matching item this way raises SelectedIndexChanged, which loads that
            ' user's accesses; the combo is then disabled so the filter cannot change.
            cUtenti.Text = strTitle
            cUtenti.Enabled = False
        Else
            cUtenti.SelectedIndex = 0
        End If
        sw.Stop()
        If DEBUG Then Console.WriteLine($"frmAccessi loaded in {sw.ElapsedMilliseconds} millisec")
    End Sub

    Private Sub popolaAccessi(utente As Integer)
        Using cn As SQLiteConnection = NewCN()
            popolaAccessi(cn, utente)
        End Using
    End Sub

    ''' <summary>
    ''' Clears and rebuilds the whole list on every call, so any selection is lost after a reload.
    ''' </summary>
    Private Sub popolaAccessi(ByRef cn As SQLiteConnection, utente As Integer)
        listAccessi.Items.Clear()
        Cursor = Cursors.WaitCursor
        listAccessi.BeginUpdate()
        Dim allPar As New List(Of Object)
        Dim allItems As New List(Of ListViewItem)
        Dim strSql As String = "SELECT Accessi.*, Utenti.Cognome || ' ' || Utenti.Nome as NomeUtente FROM Accessi,Utenti"
        strSql &= " WHERE Accessi.idUser = Utenti.ID"
        ' The date filter is skipped only when the preset mode is active and "Tutto" (index 6) is
        ' chosen; with rData checked the range always applies.
        If Not rPeriodo.Checked OrElse cPeriodo.SelectedIndex <> 6 Then
            ' date() compares day parts only, so the 23:59:59 added to dateAl does not change the
            ' result; the two values are added in the order their parameters appear.
            strSql &= " AND date(Accessi.DataOra) BETWEEN date(@dateDal) AND date(@dateAl)"
            allPar.AddRange({dateDal, dateAl})
        End If
        strSql &= " AND Utenti.Stato <> 2 AND Accessi.Stato <> 2"
        If utente > 0 Then
            ' utente is an Integer, so its text is inlined directly; 0 or less means no user
            ' filter.
            strSql &= $" AND Accessi.idUser = {utente.ToString}"
        End If
        strSql &= " ORDER BY DataOra DESC"
        Dim dt As DataTable = FillFromDA(strSql, cn, allPar.ToArray)
        For Each dr As DataRow In dt.Rows
            Dim ac As New ia_accesso(dr)
            Dim lt As New ListViewItem
            lt.ImageIndex = 8
            lt.Text = ""
            lt.Name = ac.id.ToString
            lt.Tag = ac
            lt.SubItems.Add(dr("NomeUtente").ToString)
            lt.SubItems.Add(Format(ac.DataOra, "dd/MM/yyyy HH:mm"))
            Dim strTerm As String = ac.idTerm.ToString
            ' A terminal id of 0 is shown as "/".
            If strTerm = "0" Then
                lt.SubItems.Add("/")
            Else
                lt.SubItems.Add(strTerm)
            End If
            allItems.Add(lt)
        Next
        ' Items are added in one batch inside BeginUpdate/EndUpdate, then re-sorted by the current
        ' sort column.
        listAccessi.AddListAndDispose(allItems)
        listAccessi.SortByColumn()
        listAccessi.EndUpdate()
        Cursor = Cursors.Default
    End Sub

    Private Sub cUtenti_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cUtenti.SelectedIndexChanged
        ' Index 0 is the "Tutti" entry added in Load with value 0.
        If cUtenti.SelectedIndex = 0 Then
            nUser = 0
            popolaAccessi(0)
        Else
            nUser = cUtenti.SelectedItem.Value
            popolaAccessi(nUser)
        End If
    End Sub

    ''' <summary>
    ''' The list reloads only when the dialog returns OK, keeping the current user filter.
    ''' </summary>
    Private Sub ModificaAccesso(a As ia_accesso)
        Dim f As New frmNuovoAccesso With {
            .accesso = a
        }
        If f.ShowDialog = DialogResult.OK Then
            popolaAccessi(nUser)
        End If
    End Sub

    Private Sub listAccessi_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles listAccessi.MouseDoubleClick
        If listAccessi.SelectedItems.Count = 1 Then
            Dim ac As ia_accesso = listAccessi.SelectedItems(0).Tag
            ModificaAccesso(ac)
        End If
    End Sub

    Private Sub ModificaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ModificaToolStripMenuItem.Click
        If listAccessi.SelectedItems.Count = 1 Then
            Dim ac As ia_accesso = listAccessi.SelectedItems(0).Tag
            ModificaAccesso(ac)
        End If
    End Sub

    Private Sub r_CheckedChanged(sender As Object, e As EventArgs) Handles rPeriodo.CheckedChanged, rData.CheckedChanged
        ' Only the controls of the checked mode stay enabled; SalvaDate then recomputes the range
        ' and reloads.
        cPeriodo.Enabled = rPeriodo.Checked
        dDal.Enabled = rData.Checked
        lDal.Enabled = rData.Checked
        dAl.Enabled = rData.Checked
        lAl.Enabled = rData.Checked
        SalvaDate()
    End Sub

    Private Sub dDal_ValueChanged(sender As Object, e As EventArgs) Handles dDal.ValueChanged
        ' Moving dAl from inside this handler raises dAl_ValueChanged, and the flag stops that
        ' handler from running too. Example: with dAl on 10/05, setting dDal to 15/05 moves dAl to
        ' 15/05 and reloads once.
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
            ' [ Oggi ][ Ieri ][ Ultimi 7 giorni ][ Ultimi 30 giorni ][ Ultimi 90 giorni ][ Ultimo anno ][ Tutto ]
            Select Case cPeriodo.SelectedIndex
                ' The old dates are kept here, but popolaAccessi ignores them for this index.
                Case 6
                    ' Tutto
                Case 0
                    dateDal = Today
                    dateAl = Today
                Case 1
                    dateDal = Today.AddDays(-1)
                    dateAl = Today.AddDays(-1)
                Case 2
                    ' Offsets count today, so -6 gives 7 days, -29 gives 30 days, -89 gives 90
                    ' days and -364 gives 365 days.
                    dateDal = Today.AddDays(-6)
                    dateAl = Today
                Case 3
                    dateDal = Today.AddDays(-29)
                    dateAl = Today
                Case 4
                    dateDal = Today.AddDays(-89)
                    dateAl = Today
                Case 5
                    dateDal = Today.AddDays(-364)
                    dateAl = Today
            End Select
        Else
            dateDal = dDal.Value
            dateAl = dAl.Value
        End If
        ' Normalising the start to midnight and the end to 23:59:59 makes the range cover whole
        ' days whatever times the pickers hold.
        dateDal = dateDal.Date
        dateAl = dateAl.Date.AddHours(23).AddMinutes(59).AddSeconds(59)
        ' Reloads only once Load has enabled listAccessi, so setting defaults during Load does not
        ' query early.
        If listAccessi.Enabled Then
            If cUtenti.SelectedIndex = 0 Then
                popolaAccessi(0)
            Else
                Dim utente As Integer = cUtenti.SelectedItem.Value
                popolaAccessi(utente)
            End If
        End If
    End Sub

    Private Sub listAccessi_SelectedIndexChanged(sender As Object, e As EventArgs) Handles listAccessi.SelectedIndexChanged
        ' Menu item 1 needs exactly one selected row; menu item 2 works with one or more.
        Select Case listAccessi.SelectedItems.Count
            Case 0
                contextMenu_accessi.Items(1).Enabled = False
                contextMenu_accessi.Items(2).Enabled = False
            Case 1
                contextMenu_accessi.Items(1).Enabled = True
                contextMenu_accessi.Items(2).Enabled = True
            Case Else
                contextMenu_accessi.Items(1).Enabled = False
                contextMenu_accessi.Items(2).Enabled = True
        End Select
    End Sub

    Private Sub SelezionaTuttiToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SelezionaTuttiToolStripMenuItem.Click
        If listAccessi.Items.Count > 0 Then
            For index As Integer = 0 To listAccessi.Items.Count - 1
                listAccessi.Items(index).Selected = True
            Next
        End If
    End Sub

    Private Sub EliminaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EliminaToolStripMenuItem.Click
        If listAccessi.SelectedItems.Count >= 1 Then
            ' Answering No leaves everything unchanged; the password check below is a second gate
            ' before any deletion.
            If MessageBox.Show("Accessi selezionati: " & listAccessi.SelectedItems.Count & vbCrLf & vbCrLf & "Eliminare?", "Cancellazione accessi..", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.No Then Exit Sub
            If APP.checkPwd(adm_pwd_iscr_editItems) Then
                Using cn As SQLiteConnection = NewCN()
                    ' SelectedItems stays valid during the loop because the list is rebuilt only
                    ' afterwards; each delete and its log entry share one connection.
                    For a As Integer = 0 To listAccessi.SelectedItems.Count - 1
                        Dim selItem As ia_accesso = listAccessi.SelectedItems(a).Tag
                        selItem.delete(cn, True)
                        Dim strLog As String = "Eliminato accesso n." & selItem.id & " per iscritto n." & selItem.idUser
                        ScriviLog(strLog, cn)
                    Next
                    popolaAccessi(nUser)
                End Using
                ' Flags set on frmMain once deletion is done; no other code here reads them.
                frmMain.forzaRefresh_Oggi = True
                frmMain.forzaRefresh_Abb = True
            End If
        End If
    End Sub

    Private Sub listAccessi_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles listAccessi.ColumnClick
        listAccessi.SortByColumn(e.Column)
    End Sub

    Private Sub contextMenu_accessi_Opening(sender As Object, e As CancelEventArgs) Handles contextMenu_accessi.Opening
        Dim CurrentContextMenu As ContextMenuStrip = DirectCast(sender, ContextMenuStrip)
        If CurrentContextMenu IsNot Nothing Then
            ' The cursor position is mapped to the list so that a right-click on empty space, with
            ' no row under it, cancels the menu.
            Dim p As Point = CurrentContextMenu.SourceControl.PointToClient(System.Windows.Forms.Cursor.Position)
            Dim hti As ListViewHitTestInfo = listAccessi.HitTest(p.X, p.Y)
            If hti Is Nothing OrElse hti.Item Is Nothing Then
                ' No row associated
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If
    End Sub
End Class
