Imports System.Data.SQLite
Public Class frmUserAbb
    ''' <summary>
    ''' The drag flag and the two cursor offsets are shared by the three mouse handlers below, so
    ''' the borderless form can be moved by dragging its panel or labels.
    ''' </summary>
    Dim drag As Boolean
    Dim mousex As Integer
    Dim mousey As Integer

    ''' <summary>
    ''' user must be set by the caller before saving, because Salva_Click reads user.id and appends
    ''' to user.abb; abbo is replaced with a new object on every save attempt.
    ''' </summary>
    Friend user As ia_user
    Friend abbo As ia_abbonamento_utente
    ''' <summary>
    ''' Holds a single icon, which is why every row in popolaAbb uses ImageIndex 0.
    ''' </summary>
    Dim abbIco As ImageList

    Private Sub frmUserNote_MouseUp(sender As Object, e As MouseEventArgs) Handles MyBase.MouseUp, pa_tutto.MouseUp, la_disc.MouseUp, la_abb_disp.MouseUp
        drag = False
    End Sub

    Private Sub frmUserNote_MouseDown(sender As Object, e As MouseEventArgs) Handles MyBase.MouseDown, pa_tutto.MouseDown, la_disc.MouseDown, la_abb_disp.MouseDown
        drag = True
        ' Stores the cursor's distance from the form's top-left corner, so the form keeps that
        ' distance while it moves.
        mousex = Cursor.Position.X - Me.Left
        mousey = Cursor.Position.Y - Me.Top
    End Sub

    Private Sub frmUserNote_MouseMove(sender As Object, e As MouseEventArgs) Handles MyBase.MouseMove, pa_tutto.MouseMove, la_disc.MouseMove, la_abb_disp.MouseMove
        If drag Then
            ' Example: Left 100 and cursor X 130 at press give mousex 30; moving the cursor to X
            ' 200 sets Left to 170.
            Me.Top = Cursor.Position.Y - mousey
            Me.Left = Cursor.Position.X - mousex
        End If
    End Sub

    Private Sub frmUserAbb_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        labValuta.Text = valuta.Selected
        ' The Tag keeps the header template, so the "€" is swapped for the selected currency
        ' symbol.
        colDiscImporto.Text = colDiscImporto.Tag.ToString.Replace("€", valuta.Selected)
        ' Column 1 is the description, because the item text in column 0 is left empty and holds
        ' only the icon.
        listAbb.InitSort(1, SortOrder.Ascending)
        abbIco = New ImageList
        abbIco.Images.Add(My.Resources.Resources.task_list_16x16)
        listAbb.SmallImageList = abbIco
        ' listDisc uses listaIco, so each discipline's Ico value from the database is an index
        ' into that list.
        listDisc.SmallImageList = listaIco
        colIco.Width = 25
        colDesc.Width = 175
        colDurata.Width = 70
        colIngressi.Width = 70
        colDiscIco.Width = 70
        colDiscDesc.Width = 180
        colDiscImporto.Width = 85
        popolaAbb()
    End Sub

    Private Sub popolaAbb()
        Using cn As SQLiteConnection = NewCN()
            popolaAbb(cn)
        End Using
    End Sub
    ''' <summary>
    ''' Rebuilds the subscription list and resets the discipline list and the info panel, since no
    ''' subscription is selected afterwards.
    ''' </summary>
    Private Sub popolaAbb(ByRef cn As SQLiteConnection)
        listAbb.Items.Clear()
        listAbb.SuspendDrawing
        Dim listViewItems As New List(Of ListViewItem)
        ' Only subscription types with Stato = 1 are offered.
        Dim dt As DataTable = FillFromDA("SELECT * FROM Abbonamenti WHERE Stato = 1", cn)
        For Each r As DataRow In dt.Rows
            Dim lvi As New ListViewItem
            lvi.ImageIndex = 0
            ' The Name holds the subscription ID as text, and the other handlers parse it back
            ' with CInt.
            lvi.Name = r.Item("ID").ToString
            lvi.Text = ""
            lvi.SubItems.Add(r.Item("Descrizione").ToString)
            ' Val_misura 0 means unlimited, 1 means days and 2 means months; any other value adds
            ' no duration subitem, so the entries value moves into the duration column.
            Select Case r.Item("Val_misura")
                Case 0
                    lvi.SubItems.Add("Illimitato")
                Case 1
                    ' Picks singular or plural, e.g. Val_qnt 3 with days gives "3 giorni".
                    If r.Item("Val_qnt") = 1 Then
                        lvi.SubItems.Add("1 giorno")
                    Else
                        lvi.SubItems.Add(r.Item("Val_qnt").ToString & " giorni")
                    End If
                Case 2
                    If r.Item("Val_qnt") = 1 Then
                        lvi.SubItems.Add("1 mese")
                    Else
                        lvi.SubItems.Add(r.Item("Val_qnt").ToString & " mesi")
                    End If
            End Select
            ' Ingressi 0 stands for unlimited entries, the same convention Salva_Click uses when
            ' it writes MaxIngressi.
            If r.Item("Ingressi") = 0 Then
                lvi.SubItems.Add("Illimitati")
            Else
                lvi.SubItems.Add(r.Item("Ingressi").ToString)
            End If
            listViewItems.Add(lvi)
        Next
        dt.Dispose()
        Call listAbb.AddListAndDispose(listViewItems)
        listAbb.ResumeDrawing
        ' Re-sorts on the column set in the Load handler, because the new items were appended
        ' unsorted.
        listAbb.SortByColumn()
        listDisc.Items.Clear()
        listDisc.Enabled = False
        pa_info.Visible = False
    End Sub

    Private Sub popolaDisc(nAbb As Integer)
        Using cn As SQLiteConnection = NewCN()
            popolaDisc(cn, nAbb)
        End Using
    End Sub
    ''' <summary>
    ''' Loads the disciplines linked to subscription nAbb, leaves out disciplines with Stato 2 and
    ''' sorts them by description.
    ''' </summary>
    Private Sub popolaDisc(ByRef cn As SQLiteConnection, nAbb As Integer)
        listDisc.Items.Clear()
        Dim dt As DataTable = FillFromDA($"SELECT * FROM Link_DiscAbb INNER JOIN Discipline ON Link_DiscAbb.idDisc = Discipline.ID WHERE Link_DiscAbb.idAbb = {nAbb} AND Discipline.Stato <> 2 ORDER BY Discipline.Descrizione", cn)
        For Each r As DataRow In dt.Rows
            Dim lvi As New ListViewItem
            ' With SELECT * on the join, "ID" is the Link_DiscAbb row, which
            ' calcolaCostoDiscipline looks up by this Name.
            lvi.Name = r.Item("ID")
            lvi.Text = ""
            lvi.SubItems.Add(r.Item("Descrizione"))
            ' Amounts of zero or less are shown as an empty cell.
            If r.Item("Importo") > 0 Then
                lvi.SubItems.Add(scriviDecimali(r.Item("Importo").ToString))
            Else
                lvi.SubItems.Add("")
            End If
            lvi.ImageIndex = r.Item("Ico")
            ' "ID1" is the Discipline.ID column from the join, which Salva_Click matches against
            ' the Discipline table.
            lvi.Tag = r.Item("ID1")
            ' Every linked discipline starts checked, so the first cost proposed covers all of
            ' them.
            lvi.Checked = True
            listDisc.Items.Add(lvi)
        Next
        dt.Dispose()
        ' listDisc_ItemChecked recalculates only while the list is enabled; a fresh selection gets
        ' its totals from popolaGroupInfo instead.
        listDisc.Enabled = True
    End Sub

    Private Sub popolaGroupInfo(nAbb As Integer)
        Using cn As SQLiteConnection = NewCN()
            popolaGroupInfo(cn, nAbb)
        End Using
    End Sub
    ''' <summary>
    ''' Setting the start date to today comes first, so that scriviScadenza counts the end date from
    ''' today. If no row comes back, Rows(0) throws, the error is shown and the panel stays hidden.
    ''' </summary>
    Private Sub popolaGroupInfo(ByRef cn As SQLiteConnection, nAbb As Integer)
        Try
            dateInizio.Value = Today
            Dim dt As DataTable = FillFromDA($"SELECT * FROM Abbonamenti WHERE ID = {nAbb.ToString} LIMIT 1", cn)
            Dim r As DataRow = dt.Rows(0)
            scriviScadenza(r.Item("Val_misura"), r.Item("Val_qnt"))
            ' Has to run before proponiTotale, which reads the amount from the label this call
            ' writes.
            calcolaCostoDiscipline()
            proponiTotale()
            If r.Item("Ingressi") = 0 Then
                ' For unlimited entries the numeric field gets a placeholder of 1; Salva_Click
                ' ignores it while the unlimited radio is checked.
                nud_abb_ingressi.Value = 1
                rb_abb_ingressi_illimitati.Checked = True
            Else
                rb_abb_ingressi_val.Checked = True
                nud_abb_ingressi.Value = r.Item("Ingressi")
            End If
            ' MaxGiorni 0 means no limit, and the numeric field gets a default of 10.
            If r.Item("MaxGiorni") = 0 Then
                nud_abb_giorni.Value = 10
                rb_abb_giorni_illimitati.Checked = True
            Else
                rb_abb_giorni_val.Checked = True
                nud_abb_giorni.Value = r.Item("MaxGiorni")
            End If
            ' The three flags read from TimeZone go into the check boxes, and Salva_Click builds a
            ' new ia_tz from those same boxes.
            Dim ztz As New ia_tz(r.Item("TimeZone"))
            ckAbbMat.Checked = ztz.mat
            ckAbbPom.Checked = ztz.pom
            ckAbbSera.Checked = ztz.sera
            dt.Dispose()
            pa_info.Visible = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Si è verificato il seguente errore:", MessageBoxButtons.OK, MessageBoxIcon.Error)
            pa_info.Visible = False
        End Try
    End Sub

    Private Sub scriviScadenza(valMisura As Integer, valQnt As Integer)
        Try
            Select Case valMisura
                Case 1
                    ' The day count includes both ends: start on the 10th with 3 days ends on the
                    ' 12th, and 1 day ends on the start date.
                    dateFine.Value = dateInizio.Value.AddDays(valQnt - 1)
                    If valQnt = 1 Then
                        'inizio e fine devono coincidere
                    End If
                Case 2
                    ' Jan 15 plus 1 month is Feb 15, and since the day matches, one day is taken
                    ' off to give Feb 14. Jan 31 plus 1 month gives Feb 28 or 29; that day
                    ' differs, so nothing is taken off.
                    dateFine.Value = dateInizio.Value.AddMonths(valQnt)
                    If dateFine.Value.Day = dateInizio.Value.Day Then dateFine.Value = dateFine.Value.AddDays(-1)
                ' An unlimited subscription leaves the end date as it is.
                Case 0 'Illimitato

            End Select
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Si è verificato il seguente errore:", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub listAbb_SelectedIndexChanged(sender As Object, e As EventArgs) Handles listAbb.SelectedIndexChanged
        ' Both fills share one connection. Any other count of selected items clears and hides the
        ' detail controls.
        If listAbb.SelectedItems.Count = 1 Then
            Using cn As SQLiteConnection = NewCN()
                popolaDisc(cn, CInt(listAbb.SelectedItems.Item(0).Name))
                popolaGroupInfo(cn, CInt(listAbb.SelectedItems.Item(0).Name))
            End Using
        Else
            listDisc.Items.Clear()
            listDisc.Enabled = False
            pa_info.Visible = False
        End If
    End Sub

    Private Sub listDisc_MouseMove(sender As Object, e As MouseEventArgs) Handles listDisc.MouseMove
    End Sub

    Private Sub listDisc_MouseClick(sender As Object, e As MouseEventArgs) Handles listDisc.MouseClick
    End Sub

    Private Sub dateInizio_ValueChanged(sender As Object, e As EventArgs) Handles dateInizio.ValueChanged
        ' Changing the start date recalculates the end date, but only while the panel is shown
        ' with one subscription selected. popolaGroupInfo sets the date while the panel may be
        ' hidden, so this handler does nothing then.
        If pa_info.Visible AndAlso listAbb.SelectedItems.Count = 1 Then
            Dim dt = FillFromDA($"SELECT Val_misura,Val_qnt FROM Abbonamenti WHERE ID = {CInt(listAbb.SelectedItems.Item(0).Name)}")
            Dim r = dt.Rows(0)
            scriviScadenza(r.Item("Val_misura"), r.Item("Val_qnt"))
            dt.Dispose()
        End If
    End Sub

    Private Sub calcolaCostoDiscipline()
        Using cn As SQLiteConnection = NewCN()
            calcolaCostoDiscipline(cn)
        End Using
    End Sub
    ''' <summary>
    ''' Adds up Link_DiscAbb.Importo for each checked item, using the link ID kept in the item's
    ''' Name. Values that are missing or not numeric are skipped.
    ''' </summary>
    Private Sub calcolaCostoDiscipline(ByRef cn As SQLiteConnection)
        Dim imp As Double = 0
        For Each eu As ListViewItem In listDisc.Items
            If eu.Checked Then
                Dim tmp = LeggiQueryScalar($"SELECT Importo FROM Link_DiscAbb WHERE ID = {CInt(eu.Name)}")
                If tmp IsNot Nothing AndAlso IsNumeric(tmp) Then
                    imp += tmp
                End If
            End If
        Next
        ' The label reads "<currency> <amount>", and proponiTotale parses it back.
        labCostoDiscipline.Text = $"{valuta.Selected} {scriviDecimali(imp.ToString)}"
    End Sub

    Private Sub listDisc_ItemChecked(sender As Object, e As ItemCheckedEventArgs) Handles listDisc.ItemChecked
        If listDisc.Enabled AndAlso listAbb.SelectedItems.Count = 1 Then
            calcolaCostoDiscipline()
            proponiTotale()
        End If
    End Sub

    Private Sub proponiTotale()
        Dim tot As Double = 0
        Try
            ' Drops the first character and trims the rest, e.g. "€ 25" becomes "25". If that
            ' conversion fails, the exception is swallowed and the total proposed is 0.
            tot += Trim(labCostoDiscipline.Text.Substring(1))
        Catch ex As Exception
        End Try
        nTotale.Value = tot
    End Sub

    Private Sub Salva_Click(sender As Object, e As EventArgs) Handles Salva.Click
        txNote.Text = Trim(txNote.Text)
        ' Only the date parts are compared, so a start and end on the same day pass.
        If dateInizio.Value.Date > dateFine.Value.Date Then
            MessageBox.Show($"La data di termine dell'abbonamento è antecedente a quella di inizio.{NL}{NL}Correggere le date!", "Attenzione!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            dateFine.Focus()
            Exit Sub
        End If
        Dim totale As Double = nTotale.Value
        Dim valIngressi As Integer = 0
        Dim valGiorni As Integer = 0
        ' A value is read only when its "value" radio is checked; otherwise 0 is stored, which
        ' means unlimited.
        If rb_abb_ingressi_val.Checked Then valIngressi = nud_abb_ingressi.Value
        If rb_abb_giorni_val.Checked Then valGiorni = nud_abb_giorni.Value
        ' A zero total needs a Yes from the user, otherwise nothing is saved.
        If totale = 0 Then
            If MessageBox.Show($"Nessun importo inserito per l'abbonamento selezionato.{NL}{NL}Continuare?", "Attenzione!", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then
                Exit Sub
            End If
        End If
        abbo = New ia_abbonamento_utente
        With abbo
            .idUser = user.id
            ' Assumes exactly one subscription is selected, as item 0 is read without a check.
            .abb_id = CInt(listAbb.SelectedItems.Item(0).Name)
            .abb_desc = listAbb.SelectedItems.Item(0).SubItems(1).Text
            .MaxIngressi = valIngressi
            .MaxGiorni = valGiorni
            .Importo = totale
            .DataInizio = dateInizio.Value.Date
            .DataFine = dateFine.Value.Date
            ' Notes that are blank after trimming are stored as Nothing.
            .Note = If(String.IsNullOrWhiteSpace(txNote.Text), Nothing, txNote.Text)
            .TZ = New ia_tz(ckAbbMat.Checked, ckAbbPom.Checked, ckAbbSera.Checked)
            Using cn As SQLiteConnection = NewCN()
                ' All disciplines not in Stato 2 are loaded once, and each checked item's Tag is
                ' matched against that table.
                Dim dtAll As DataTable = FillFromDA("SELECT * FROM Discipline WHERE stato <> 2")
                Dim DiscAbb As New List(Of ia_disciplina)
                For Each eu As ListViewItem In listDisc.Items
                    If eu.Checked Then
                        Dim r As DataRow = dtAll.AsEnumerable.FirstOrDefault(Function(x) x.Item("ID") = CInt(eu.Tag))
                        DiscAbb.Add(New ia_disciplina(r))
                    End If
                Next
                ' Only a successful save adds abbo to user.abb and writes the log on the same
                ' connection. DialogResult OK then closes the dialog; after a failure the form
                ' stays open.
                If abbo.save(cn, DiscAbb) Then
                    user.abb.Add(abbo)
                    ScriviLog($"Nuovo abbonamento {abbo.abb_desc} per iscritto {user.NameAndId} valido dal {Format(abbo.DataInizio, "dd/MM/yyyy")} al {Format(abbo.DataFine, "dd/MM/yyyy")}, importo {valuta.Selected} {nTotale.Text}", cn)
                    Me.DialogResult = DialogResult.OK
                    Exit Sub
                Else
                    MessageBox.Show("Salvataggio fallito!", "Oops!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End Using
        End With
    End Sub

    Private Sub radio_CheckedChanged(sender As Object, e As EventArgs) Handles rb_abb_giorni_val.CheckedChanged, rb_abb_ingressi_val.CheckedChanged, rb_abb_giorni_illimitati.CheckedChanged, rb_abb_giorni_illimitati.CheckedChanged
        ' Each numeric field is enabled only while its "value" radio is checked.
        nud_abb_ingressi.Enabled = rb_abb_ingressi_val.Checked
        nud_abb_giorni.Enabled = rb_abb_giorni_val.Checked
    End Sub

    Private Sub bu_close_Click(sender As Object, e As EventArgs) Handles bu_close.Click
        Me.Close()
    End Sub

    Private Sub listAbb_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles listAbb.ColumnClick
        ' Sorts the subscription list on the column that was clicked.
        listAbb.SortByColumn(e.Column)
    End Sub
End Class
