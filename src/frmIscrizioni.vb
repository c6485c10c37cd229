' Shows a list of enrollment records (Iscrizioni) from a SQLite database, either for every user or
' for the user chosen in a combo box, and lets the operator add one, delete one or record a
' payment, each behind a password check. Changing the combo rebuilds the user object and calls
' popolaIscrizioni, which queries the rows, turns each into a ListViewItem with a coloured
' paid/total column and re-sorts the list. A successful add or delete sets iscrizione_registrata,
' so closing the form returns DialogResult.OK, and it raises refresh flags on frmMain.
Imports System.Data.SQLite

Public Class frmIscrizioni
    ''' <summary>
    ''' If set before Load, the combo is locked to this user; afterwards it follows the combo
    ''' selection, with Nothing meaning all users.
    ''' </summary>
    Friend user As ia_user = Nothing
    ''' <summary>
    ''' Set only by a successful add or delete, not by a payment; FormClosing turns it into
    ''' DialogResult.OK.
    ''' </summary>
    Public iscrizione_registrata As Boolean = False

    Private Sub frmIscrizioni_Load(sender As Object, e As EventArgs) Handles Me.Load
        cUtenti.Items.Clear()
        cUtenti.Items.Add("Tutti")

        listIscrizioni.SmallImageList = mdlComune.userAbbIco
        ' Column 2 holds the user name; columns 3 and 4 are the dd/MM/yyyy start and end texts
        ' that popolaIscrizioni adds.
        listIscrizioni.InitSortWithDates(2, SortOrder.Ascending, {3, 4})

        Dim defValue As String = ""
        ' Index 0 stays "Tutti"; each user follows as "ID: Cognome Nome", for example "12: Rossi
        ' Mario", with the ID kept as the item value.
        Dim dt As DataTable = FillFromDA("SELECT ID,Cognome || ' ' || Nome AS NomeCompleto FROM Utenti WHERE Stato <> 2 ORDER BY Cognome,Nome,ID")
        For Each dr As DataRow In dt.Rows
            Dim str As String = dr("ID").ToString & ": " & dr("NomeCompleto").ToString
            AddComboItem(cUtenti, str, CInt(dr("ID")))
            If user IsNot Nothing AndAlso dr("ID") = user.id Then
                defValue = str
                Me.Text = dr("NomeCompleto").ToString & " - " & Me.Text
            End If
        Next
        ' Setting the combo here fires SelectedIndexChanged, which loads the list. A preset user
        ' who is not among the listed rows falls back to "Tutti", and user is then cleared.
        If Not defValue = "" Then
            cUtenti.Text = defValue
            cUtenti.Enabled = False
        Else
            cUtenti.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Opens its own connection for the overload below and disposes it afterwards.
    ''' </summary>
    Private Sub popolaIscrizioni(user As ia_user)
        '--- begin DB
        Using cn = NewCN()
            popolaIscrizioni(cn, user)
        End Using
        '--- end DB
    End Sub

    Private Sub popolaIscrizioni(ByRef cn As SQLiteConnection, user As ia_user)
        ' Clearing the list drops the selection, so the buttons that need one are disabled until a
        ' new row is picked.
        listIscrizioni.Items.Clear()
        IscrDel.Enabled = False
        IscrPag.Enabled = False
        '--- begin DB
        Dim cmd As String
        cmd = "SELECT Iscrizioni.*, Utenti.Cognome || ' ' || Utenti.Nome as NomeUtente"
        cmd += " FROM Iscrizioni,Utenti"
        cmd += " WHERE Iscrizioni.idUser = Utenti.ID"
        cmd += " AND Utenti.Stato <> 2 AND Iscrizioni.Stato <> 2"
        If user IsNot Nothing Then
            cmd += String.Format(" AND Iscrizioni.idUser = {0}", user.id)
        End If
        cmd += " ORDER BY DataFine DESC"
        Dim dt As DataTable = FillFromDA(cmd, cn)
        '--- end DB

        Dim timeGetIscr As New Stopwatch
        Dim timeGetPag As New Stopwatch
        timeGetIscr.Start()

        Dim lstVi As New List(Of ListViewItem)
        For Each dr As DataRow In dt.Rows
            Dim iscr As New ia_iscrizione
            iscr.id = dr("ID")
            iscr.idUser = dr("idUser")
            iscr.Importo = dr("Importo")
            ' With all users shown, payments are read per row over the shared connection. For one
            ' user they come from the preloaded user.iscr, where First throws if the id is not
            ' there.
            If user Is Nothing Then
                iscr.GetPagamenti(cn)
            Else
                iscr.Pag = user.iscr.Where(Function(x) x.id = iscr.id).First.Pag
            End If
            iscr.DataInizio = dr("DataInizio")
            iscr.Datafine = dr("DataFine")

            Dim lvi As New ListViewItem
            lvi.UseItemStyleForSubItems = False
            lvi.Tag = iscr
            lvi.ImageIndex = userAbb.anagr
            lvi.Text = ""
            lvi.Name = iscr.id.ToString
            lvi.SubItems.Add(iscr.id.ToString)
            lvi.SubItems.Add(dr("NomeUtente").ToString)
            lvi.SubItems.Add(Format(iscr.DataInizio, "dd/MM/yyyy"))
            lvi.SubItems.Add(Format(iscr.Datafine, "dd/MM/yyyy"))

            ' For example, with Importo 100 an outstanding amount of 0 gives green "100 / 100",
            ' 100 gives red "0 / 100", and 40 gives brown "60 / 100".
            Dim impSospeso As Double = iscr.Calcola_ImportoSospeso
            Dim colImp As Color
            If impSospeso <= 0 Then
                colImp = Color.DarkGreen
            ElseIf impSospeso >= iscr.Importo Then
                colImp = Color.DarkRed
            Else
                colImp = Color.SaddleBrown
            End If
            lvi.SubItems.Add(String.Format("{0} / {1}", scriviDecimali((iscr.Importo - impSospeso).ToString), scriviDecimali(iscr.Importo.ToString)), colImp, lvi.BackColor, lvi.Font)

            lstVi.Add(lvi)
        Next
        dt.Dispose()

        timeGetIscr.Stop()
        Dim iscrGetSecs As Double = timeGetIscr.ElapsedMilliseconds / 1000
        Dim pagGetSecs As Double = timeGetPag.ElapsedMilliseconds / 1000
        Console.WriteLine(String.Format("Iscrizioni disegnata con successo in {0} seconds ({1} sec per dr2)", iscrGetSecs, pagGetSecs))

        ' Items are added in one batch, and the current sort is applied again.
        listIscrizioni.AddListAndDispose(lstVi)
        listIscrizioni.SortByColumn()

    End Sub

    Private Sub cUtenti_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cUtenti.SelectedIndexChanged
        ' Index 0 is "Tutti"; a new enrollment needs a specific user, so New is disabled there.
        If cUtenti.SelectedIndex = 0 Then
            user = Nothing
            IscrNew.Enabled = False
        Else
            user = New ia_user(CInt(DirectCast(cUtenti.SelectedItem, Object).value))
            IscrNew.Enabled = True
        End If
        popolaIscrizioni(user)
    End Sub

    Private Sub IscrNew_Click(sender As Object, e As EventArgs) Handles IscrNew.Click
        ' After a confirmed dialog the users list on the main form is refreshed only when the
        ' BloccoIscr setting is on.
        If APP.checkPwd(adm_pwd_iscr_newItems) Then
            Dim frm As New frmNuovaIscrizione
            frm.user = user
            If frm.ShowDialog = DialogResult.OK Then
                iscrizione_registrata = True
                popolaIscrizioni(user)
                frmMain.forzaRefresh_Abb = True
                If APP.Settings.BloccoIscr Then frmMain.forzaRefresh_Utenti = True
            End If
        End If
    End Sub

    Private Sub frmIscrizioni_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If iscrizione_registrata Then
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub IscrDel_Click(sender As Object, e As EventArgs) Handles IscrDel.Click
        If APP.checkPwd(adm_pwd_iscr_editItems) Then
            ' Works only on a single selected row.
            If listIscrizioni.SelectedItems.Count <> 1 Then Exit Sub
            Dim iscr As ia_iscrizione
            ' When the list is filtered, the record is taken from user.iscr by matching the item
            ' Name, which holds the id text.
            If user Is Nothing Then
                iscr = DirectCast(listIscrizioni.SelectedItems(0).Tag, ia_iscrizione)
            Else
                iscr = user.iscr.FirstOrDefault(Function(x) x.id = listIscrizioni.SelectedItems(0).Name)
            End If
            Dim nomeCliente As String = listIscrizioni.SelectedItems(0).SubItems(2).Text
            ' Answering No in the confirmation showing name and dates aborts before any database
            ' work.
            If MessageBox.Show(String.Format("{0} dal {1} al {2}{3}{4}Eliminare l'iscrizione selezionata?", nomeCliente, Format(iscr.DataInizio, "dd/MM/yyyy"), Format(iscr.Datafine, "dd/MM/yyyy"), NL, NL), "Conferma eliminazione..", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then Exit Sub

            '--- begin DB
            Using cn = NewCN()
                ' The log entry shares this connection; reloading the list opens a new one.
                If iscr.delete(cn) Then
                    iscrizione_registrata = True
                    frmMain.forzaRefresh_Abb = True
                    ScriviLog(String.Format("Eliminata iscrizione n.{0} per iscritto {1}", iscr.id, nomeCliente), cn)
                    popolaIscrizioni(user)
                    If APP.Settings.BloccoIscr Then
                        frmMain.forzaRefresh_Utenti = True
                    End If
                End If
            End Using
            '--- end DB
        End If
    End Sub

    Private Sub listIscrizioni_SelectedIndexChanged(sender As Object, e As EventArgs) Handles listIscrizioni.SelectedIndexChanged
        If listIscrizioni.SelectedItems.Count = 0 Then
            IscrDel.Enabled = False
            IscrPag.Enabled = False
        Else
            IscrDel.Enabled = True
            IscrPag.Enabled = True
        End If
    End Sub

    Private Sub IscrPag_Click(sender As Object, e As EventArgs) Handles IscrPag.Click
        If APP.checkPwd(adm_pwd_pag) Then
            Dim frm As New frmPagAdd
            frm.user = user
            ' Without exactly one selected row the dialog opens with only user set. With one, the
            ' enrollment is taken from a user object, loaded fresh when showing all users, so the
            ' payment is prefilled with the current outstanding amount.
            If listIscrizioni.SelectedItems.Count = 1 Then
                Dim iscr As ia_iscrizione = listIscrizioni.SelectedItems(0).Tag
                Dim tmpUser As ia_user
                If user IsNot Nothing Then
                    tmpUser = user
                Else
                    tmpUser = New ia_user(iscr.idUser)
                End If
                Dim tmpIscr As ia_iscrizione = tmpUser.iscr.FirstOrDefault(Function(x) x.id = iscr.id)
                frm.user = tmpUser
                frm.pag = New ia_pagamento(tmpIscr)
                frm.pag.Importo = tmpIscr.Calcola_ImportoSospeso
            End If
            If frm.ShowDialog = DialogResult.OK Then
                ' The user's cached enrollments are reloaded first, because the filtered list
                ' reads payments from user.iscr.
                If user IsNot Nothing Then user.Popola_Iscrizioni()
                popolaIscrizioni(user)
            End If

        End If
    End Sub

    Private Sub listIscrizioni_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles listIscrizioni.ColumnClick
        ' Sorts by the clicked column.
        listIscrizioni.SortByColumn(e.Column)
    End Sub
End Class
