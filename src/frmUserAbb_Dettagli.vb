' Shows one member's subscription (abbo) for user and lets the operator edit its validity dates,
' day and entry limits, time slots, notes and linked disciplines. The caller must set user and
' abbo before the form is shown. Load copies abbo into the controls, lists its non-deleted
' accesses and the disciplines read from the database, then disables Salva. The change handlers
' re-enable Salva. Salva_Click validates, asks for confirmation and a password, writes the values
' back into abbo and persists them through abbo.save. Mouse handlers on the form, panel and labels
' let the window be dragged.
Imports System.Data.SQLite
Public Class frmUserAbb_Dettagli
    ''' <summary>
    ''' drag is true between mouse down and up; mousex and mousey keep the cursor's offset from the
    ''' form's top-left corner, so MouseMove keeps the same grab point (Left 100, cursor X 130 gives
    ''' mousex 30; cursor at 200 then puts Left at 170).
    ''' </summary>
    Dim drag As Boolean
    Dim mousex As Integer
    Dim mousey As Integer
    Friend user As mdlClass.ia_user
    Friend abbo As mdlClass.ia_abbonamento_utente = Nothing
    Dim stato As Integer

    Private Sub frmUserNote_MouseUp(sender As Object, e As MouseEventArgs) Handles Me.MouseUp, labUserAbb.MouseUp, pa_tutto.MouseUp, labScaduto.MouseUp
        drag = False
    End Sub
    Private Sub frmUserNote_MouseDown(sender As Object, e As MouseEventArgs) Handles Me.MouseDown, labUserAbb.MouseDown, pa_tutto.MouseDown, labScaduto.MouseDown
        drag = True 'Sets drag to true
        mousex = Cursor.Position.X - Me.Left 'Sets mousex
        mousey = Cursor.Position.Y - Me.Top 'Sets mousey
    End Sub
    Private Sub frmUserNote_MouseMove(sender As Object, e As MouseEventArgs) Handles Me.MouseMove, labUserAbb.MouseMove, pa_tutto.MouseMove, labScaduto.MouseMove
        If drag Then
            Me.Top = Cursor.Position.Y - mousey
            Me.Left = Cursor.Position.X - mousex
        End If
    End Sub

    Private Sub frmUserAbb_Dettagli_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Without both objects there is nothing to show, so the form closes before any control is
        ' filled.
        If abbo Is Nothing Or user Is Nothing Then
            Me.Close()
            Exit Sub
        End If
        ' A stato of 0 is shown as expired; any other value clears the label.
        If abbo.stato = 0 Then labScaduto.Text = "Scaduto" Else labScaduto.Text = ""
        labUserAbb.Text = $"{user.NameAndId}{NL}{abbo.abb_desc.ToString} dal {Format(abbo.DataInizio, "dd/MM/yyyy")} al {Format(abbo.DataFine, "dd/MM/yyyy")}"
        dInizio.Value = abbo.DataInizio
        dFine.Value = abbo.DataFine
        txNote.Text = abbo.Note
        ' A MaxGiorni of 0 means unlimited; any other value goes into nud_abb_giorni, and
        ' NumericUpDown throws if it lies outside its Minimum..Maximum.
        Select Case abbo.MaxGiorni
            Case 0
                rb_abb_giorni_illimitati.Checked = True
            Case Else
                rb_abb_giorni_val.Checked = True
                nud_abb_giorni.Value = abbo.MaxGiorni
        End Select
        Select Case abbo.MaxIngressi
            Case 0
                rb_abb_ingressi_illimitati.Checked = True
            Case Else
                rb_abb_ingressi_val.Checked = True
                nud_abb_ingressi.Value = abbo.MaxIngressi
        End Select
        ckAbbMat.Checked = abbo.TZ.mat
        ckAbbPom.Checked = abbo.TZ.pom
        ckAbbSera.Checked = abbo.TZ.sera
        'ACCESSI
        listAccessi.Items.Clear()
        listAccessi.SmallImageList = userAbbIco
        Dim lista As New List(Of ListViewItem)
        ' Accesses whose stato is eliminato are skipped. Each item's Name holds the access id, and
        ' idTerm 0 is labelled as a manual registration rather than a reader number.
        For Each Ing In abbo.Accessi.Where(Function(x) x.stato <> access_state.eliminato)
            Dim lvi As New ListViewItem
            lvi.ImageIndex = 8
            lvi.Name = Ing.id
            lvi.Text = Ing.DataOra.ToString("dd/MM/yyyy")
            Select Case Ing.idTerm
                Case 0
                    lvi.Text += " (reg. manuale)"
                Case Else
                    lvi.Text += $" (lettore n.{Ing.idTerm})"
            End Select
            lista.Add(lvi)
        Next Ing
        listAccessi.Items.AddRange(lista.ToArray)

        'DISCIPLINE
        popolaElencoDisc()
        ' Filling the controls above fires their change handlers, which enable Salva, so it is
        ' switched off last and turns back on only after a user edit.
        Salva.Enabled = False
    End Sub

    Private Sub popolaElencoDisc()
        Using cn As SQLiteConnection = NewCN()
            popolaElencoDisc(cn)
        End Using
    End Sub
    ''' <summary>
    ''' Lists disciplines whose Stato is not 2, ordered by description, and checks those whose id
    ''' appears in abbo.Disc. Each item's Name is the ID as text, which Salva_Click later matches
    ''' back to a row.
    ''' </summary>
    Private Sub popolaElencoDisc(ByRef cn As SQLiteConnection)
        listElencoDisc.Items.Clear()
        listElencoDisc.SmallImageList = listaIco
        Dim dt As DataTable = FillFromDA("SELECT * FROM Discipline WHERE Stato <> 2 ORDER BY Descrizione", cn)
        For Each currRow As DataRow In dt.Rows
            Dim lvi As New ListViewItem
            lvi.Name = currRow("ID").ToString
            lvi.Text = currRow("Descrizione").ToString
            ' The Ico column is used directly as an index into listaIco.
            lvi.ImageIndex = currRow("Ico")
            If abbo.Disc.Any(Function(x) x.id = currRow("ID")) Then lvi.Checked = True
            listElencoDisc.Items.Add(lvi)
        Next
        dt.Dispose()
        ' Checking items above raised ItemChecked, which enables Annulla, so it is reset here;
        ' Annulla_Click reloads the checks from abbo.Disc to discard unsaved ticks.
        Annulla.Enabled = False
    End Sub


    Private Sub rb_CheckedChanged(sender As Object, e As EventArgs) Handles rb_abb_giorni_illimitati.CheckedChanged, rb_abb_giorni_val.CheckedChanged, rb_abb_ingressi_illimitati.CheckedChanged, rb_abb_ingressi_val.CheckedChanged
        ' Each numeric box is editable only while its "value" option is selected.
        nud_abb_giorni.Enabled = rb_abb_giorni_val.Checked
        nud_abb_ingressi.Enabled = rb_abb_ingressi_val.Checked
        If Salva.Enabled = False Then Salva.Enabled = True
    End Sub

    Private Sub tx_TextChanged(sender As Object, e As EventArgs) Handles txNote.TextChanged
        If Salva.Enabled = False Then Salva.Enabled = True
    End Sub

    Private Sub listElencoDisc_ItemChecked(sender As Object, e As ItemCheckedEventArgs) Handles listElencoDisc.ItemChecked
        If Salva.Enabled = False Then Salva.Enabled = True
        Annulla.Enabled = True
    End Sub
    ''' <summary>
    ''' Each changed item raises ItemChecked, which enables Salva and Annulla.
    ''' </summary>
    Private Sub SelezionaAll_Click(sender As Object, e As EventArgs) Handles SelezionaAll.Click
        If listElencoDisc.Items.Count > 0 Then
            For IdU = 0 To listElencoDisc.Items.Count - 1
                If listElencoDisc.Items(IdU).Checked = False Then
                    listElencoDisc.Items(IdU).Checked = True
                End If
            Next
        End If
    End Sub
    Private Sub SelNulla_Click(sender As Object, e As EventArgs) Handles SelNulla.Click
        If listElencoDisc.Items.Count > 0 Then
            For IdU = 0 To listElencoDisc.Items.Count - 1
                If listElencoDisc.Items(IdU).Checked = True Then
                    listElencoDisc.Items(IdU).Checked = False
                End If
            Next
        End If
    End Sub

    Private Sub date_ValueChanged(sender As Object, e As EventArgs) Handles dInizio.ValueChanged, dFine.ValueChanged
        If Salva.Enabled = False Then Salva.Enabled = True
    End Sub

    Private Sub Annulla_Click(sender As Object, e As EventArgs) Handles Annulla.Click
        popolaElencoDisc()
    End Sub

    Private Sub Salva_Click(sender As Object, e As EventArgs) Handles Salva.Click
        txNote.Text = Trim(txNote.Text)
        ' Only the date parts are compared, so times chosen in the pickers are ignored.
        If dInizio.Value.Date > dFine.Value.Date Then
            MessageBox.Show("Date non valide!", "Attenzione!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            dInizio.Focus()
            Exit Sub
        End If
        If MessageBox.Show($"Modificare l'abbonamento esistente?", "Confermare le modifiche", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Exit Sub
        ' This runs only after the confirmation; a failed password check returns before abbo is
        ' touched.
        If Not APP.checkPwd(adm_pwd_iscr_editItems) Then Exit Sub

        ' abbo is changed in memory before save, so if save returns False the object still holds
        ' these new values.
        abbo.DataInizio = dInizio.Value.Date
        abbo.DataFine = dFine.Value.Date
        ' 0 stores the unlimited option, matching how Load reads it.
        abbo.MaxGiorni = If(rb_abb_giorni_val.Checked, nud_abb_giorni.Value, 0)
        abbo.MaxIngressi = If(rb_abb_ingressi_val.Checked, nud_abb_ingressi.Value, 0)
        ' Blank or whitespace-only notes are stored as Nothing.
        abbo.Note = If(String.IsNullOrWhiteSpace(txNote.Text), Nothing, txNote.Text)
        abbo.TZ = New mdlClass.ia_tz(ckAbbMat.Checked, ckAbbPom.Checked, ckAbbSera.Checked)

        Using cn As SQLiteConnection = NewCN()
            Dim dt As DataTable = FillFromDA("SELECT * FROM Discipline WHERE stato <> 2")
            Dim lD As New List(Of mdlClass.ia_disciplina)
            For Each item As ListViewItem In listElencoDisc.Items
                If item.Checked Then
                    ' Each checked item is mapped back to its database row by comparing the ID
                    ' column with the item's Name.
                    Dim dr As DataRow = dt.AsEnumerable.FirstOrDefault(Function(x) x.Item("ID") = item.Name)
                    lD.Add(New mdlClass.ia_disciplina(dr))
                End If
            Next

            ' On success, setting DialogResult to OK closes the form when it is shown modally, and
            ' the change is logged on the same connection.
            If abbo.save(cn, lD) Then
                Me.DialogResult = DialogResult.OK
                ScriviLog($"Aggiornato abb. {abbo.DescAndId}, validità aggiornata: {Format(abbo.DataInizio, "dd/MM/yyyy")} - {Format(abbo.DataFine, "dd/MM/yyyy")}", cn)
            Else
                MessageBox.Show("Salvataggio fallito!", "Oops!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Any time-slot change makes the form savable.
    ''' </summary>
    Private Sub ckValidita_CheckedChanged(sender As Object, e As EventArgs) Handles ckAbbMat.CheckedChanged, ckAbbPom.CheckedChanged, ckAbbSera.CheckedChanged
        If Salva.Enabled = False Then Salva.Enabled = True
    End Sub

    Private Sub bu_close_Click(sender As Object, e As EventArgs) Handles bu_close.Click
        Me.Close()
    End Sub
End Class
