' Lets the user edit, for the terminal whose ID is in nTerm, the registered-accesses flag and
' which disciplines are linked to it. Loading fills the list from Discipline, skipping rows with
' Stato 2; each item keeps the discipline ID in its Name and starts checked when a Link_DiscTerm
' row exists for this terminal. Any change to the checkboxes or the flag enables Salva, while
' Annulla reloads everything from the database and discards edits. Salva writes the flag, then
' reconciles Link_DiscTerm one item at a time, logs the change, asks frmMain to refresh and closes
' the form. nTerm must be set before the form loads, because every query filters on it.
Option Explicit On
Imports System.Data.SQLite

Public Class frmTerm_Discipline

    Friend nTerm As Integer


    Private Sub frmTerm_Discipline_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        listElencoDisc.SmallImageList = listaIco
        popolaElencoDisc()
    End Sub
    Private Sub popolaElencoDisc()
        Using cn As SQLiteConnection = NewCN()
            popolaElencoDisc(cn)
        End Using
    End Sub
    ''' <summary>
    ''' Takes the caller's open connection so that the flag read, the discipline list and one
    ''' existence check per discipline all share one connection.
    ''' </summary>
    Private Sub popolaElencoDisc(ByRef cn As SQLiteConnection)

        listElencoDisc.Items.Clear()

        'leggo l'opzione "Accessi registrati" del terminale
        Dim ri As Object = LeggiQueryScalar("SELECT RegAccessi FROM Lettori WHERE ID = " & nTerm.ToString, cn)
        ' A RegAccessi value other than 0 or 1 leaves the checkbox as it was.
        If ri = 0 Then
            ckAccessi.Checked = False
        ElseIf ri = 1 Then
            ckAccessi.Checked = True
        End If


        'elenco completo discipline
        Dim dt = FillFromDA("SELECT * FROM Discipline WHERE Stato <> 2 ORDER BY Descrizione", cn)
        For Each r As DataRow In dt.Rows

            Dim li As ListViewItem
            li = New ListViewItem
            li.Name = r("ID").ToString
            li.Text = r("Descrizione").ToString
            li.ImageIndex = CInt(r("Ico"))

            'elemento spuntato se autorizzato
            Dim auth = LeggiQueryScalar($"SELECT * FROM Link_DiscTerm WHERE idDisc = {r("ID")} AND idTerm = {nTerm}", cn)
            ' LeggiQueryScalar returns Nothing when no link row exists, so a missing row leaves
            ' the item unchecked.
            If Not auth Is Nothing Then li.Checked = True

            listElencoDisc.Items.Add(li)
        Next

        ' Comes last so that change events raised while the checkbox and list were filled do not
        ' leave Salva enabled for a list that matches the database.
        Salva.Enabled = False
        Annulla.Enabled = True

    End Sub

    ''' <summary>
    ''' Only unchecked items are touched, and each one raises ItemChecked, which enables Salva.
    ''' </summary>
    Private Sub SelezionaAll_Click(sender As Object, e As EventArgs) Handles SelezionaAll.Click
        If listElencoDisc.Items.Count > 0 Then
            For I As Integer = 0 To listElencoDisc.Items.Count - 1
                If Not listElencoDisc.Items(I).Checked Then listElencoDisc.Items(I).Checked = True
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
        Using cn As SQLiteConnection = NewCN()
            'AGGIORNO Lettori.RegAccessi con la scelta dell'opzione
            Dim tmpB As Integer = 1
            If Not ckAccessi.Checked Then tmpB = 0
            ' If the flag update fails, the form stays open and nothing else is saved. Inside the
            ' loop, a failed DELETE or INSERT only ends the loop, and logging, refresh and close
            ' still run. Rows are written only where the checkbox and the database differ.
            If Not ScriviQuery($"UPDATE Lettori SET RegAccessi = {tmpB.ToString} WHERE ID = {nTerm}", cn) Then Exit Sub

            'LINK_DISCTERM => discipline per terminali o meglio x chi è abilitata a quali terminali
            'inserisci un record per ogni disciplina attiva autorizzata
            'elimina (sarà quello del non autorizzato) un record per ogni disciplina non autorizzata
            For Each li As ListViewItem In listElencoDisc.Items
                'inserisci/cancella un record per ogni disciplina autorizzata/non autorizzata
                If Not LeggiQueryScalar($"SELECT * FROM Link_DiscTerm WHERE idDisc = {li.Name} AND idTerm = {nTerm.ToString}", cn) Is Nothing Then
                    'c'è già nel db
                    If Not li.Checked Then
                        'è stato deselezionato => cancella
                        If Not ScriviQuery($"DELETE FROM Link_DiscTerm WHERE idDisc = {li.Name} AND idTerm = {nTerm.ToString}", cn) Then Exit For
                    End If
                Else
                    'non c'è nel db
                    If li.Checked Then
                        'è stata selezionata => aggiungi
                        If Not ScriviQuery($"INSERT INTO Link_DiscTerm (idDisc,idTerm) VALUES ({li.Name}, {nTerm.ToString})", cn) Then Exit For
                    End If
                End If

            Next


            'Log
            ScriviLog($"Programmate discipline su lettore n.{nTerm.ToString}", cn)

            frmMain.forzaRefresh_Utenti = True

            ' Runs before End Using disposes the shared connection.
            frmMain.popolaTerm_Disc(cn, nTerm)
        End Using

        Me.Close()
    End Sub

    ''' <summary>
    ''' Mirror of SelezionaAll: only checked items are cleared.
    ''' </summary>
    Private Sub SelNulla_Click(sender As Object, e As EventArgs) Handles SelNulla.Click
        If listElencoDisc.Items.Count > 0 Then
            For I As Integer = 0 To listElencoDisc.Items.Count - 1
                If listElencoDisc.Items(I).Checked Then listElencoDisc.Items(I).Checked = False
            Next
        End If
    End Sub

    ''' <summary>
    ''' A change to the flag counts as an unsaved edit, just as a list check does.
    ''' </summary>
    Private Sub ckAccessi_CheckedChanged(sender As Object, e As EventArgs) Handles ckAccessi.CheckedChanged
        Salva.Enabled = True
        Annulla.Enabled = True
    End Sub


    '_______________________________________________________________
End Class
