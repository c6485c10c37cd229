' A dialog for creating or editing one record of the Strutture table in SQLite, switched by
' nStrut, which must be set before the form is shown. Load either clears the inputs or fills them
' from the row with that ID. Any edit enables Salva. Salva validates the inputs, then runs an
' INSERT or an UPDATE through ScriviQuery, refreshes the list on frmMain and closes the form.
Imports System.Data.SQLite

Public Class frmStrutture

    ''' <summary>
    ''' Zero means a new record; a positive value is the ID of the row to edit. It also decides
    ''' whether clicking the logo does anything.
    ''' </summary>
    Friend nStrut As Integer = 0

    Private Sub frmStrutture_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        If nStrut = 0 Then
            '' NUOVA STRUTTURA
            Me.Text = "Registrazione Nuova Struttura"
            ' A new record has no ID yet, so the logo stays hidden; StrutLogo_Click only acts when
            ' nStrut is above zero.
            Me.StrutLogo.Visible = False
            Me.txNome.Text = ""
            Me.txIndirizzo.Text = ""
            Me.txCitta.Text = ""
            Me.txProv.Text = ""
            Me.txCap.Text = ""
            Me.txIva.Text = ""
            Me.txMail.Text = ""
            Me.txTel.Text = ""
            Me.txFax.Text = ""
            Me.nQuota.Value = 0
        Else
            Using iDB = mdlSQL.NewCN
                ' The ID is appended to the query as integer text, so the WHERE clause matches at
                ' most that one row.
                Dim dtS As DataTable = FillFromDA("SELECT * FROM Strutture WHERE ID = " & nStrut.ToString, iDB)
                If dtS.Rows.Count > 0 Then
                    With dtS.Rows(0)
                        Me.StrutLogo.Visible = True
                        Me.Text = .Item("Descrizione").ToString & " (" & .Item("ID").ToString & ")"
                        Me.txNome.Text = .Item("Descrizione").ToString
                        Me.txIndirizzo.Text = .Item("Indirizzo").ToString
                        Me.txCitta.Text = .Item("Citta").ToString
                        Me.txProv.Text = .Item("Prov").ToString
                        Me.txCap.Text = .Item("Cap").ToString
                        Me.txIva.Text = .Item("Piva").ToString
                        Me.txTel.Text = .Item("Tel").ToString
                        Me.txFax.Text = .Item("Fax").ToString
                        Me.txMail.Text = .Item("Email").ToString
                        ' The Quota column value is assigned straight to the numeric control.
                        Me.nQuota.Value = .Item("Quota")
                    End With
                Else
                    ' If no row has the requested ID, the form closes instead of showing an empty
                    ' edit form.
                    Me.Close()
                End If
            End Using
        End If
        ' Filling the text boxes above raises TextChanged, which enables Salva. Disabling it here,
        ' after they are filled, means Salva becomes active only after a real user edit.
        Me.Salva.Enabled = False
        Me.Annulla.Enabled = True

    End Sub

    Private Sub Annulla_Click(sender As Object, e As EventArgs) Handles Annulla.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' One handler serves every input, so a change in any field, the quota included, marks the form
    ''' as modified.
    ''' </summary>
    Private Sub oggetti_TextChanged(sender As Object, e As EventArgs) Handles nQuota.TextChanged, txFax.TextChanged, txIva.TextChanged, txCitta.TextChanged, txCap.TextChanged, txNome.TextChanged, txMail.TextChanged, txProv.TextChanged, txTel.TextChanged, txIndirizzo.TextChanged

        Salva.Enabled = True

    End Sub

    Private Sub Salva_Click(sender As Object, e As EventArgs) Handles Salva.Click

        '' Controllo che ci sia almeno la descrizione
        Dim stNome As String = Trim(txNome.Text)
        Dim stInd As String = Trim(txIndirizzo.Text)
        Dim stCit As String = Trim(txCitta.Text)
        Dim stProv As String = Trim(txProv.Text)
        Dim stCap As String = Trim(txCap.Text)
        Dim stIva As String = Trim(txIva.Text)
        Dim stMail As String = Trim(txMail.Text)
        Dim stTel As String = Trim(txTel.Text)
        Dim stFax As String = Trim(txFax.Text)

        ' The checks run in order: name, then email, then quota. The first failure shows a
        ' message, moves focus to that field and stops. A zero quota only asks for confirmation,
        ' and answering Yes lets the save go on.
        If stNome.Length = 0 Then
            MessageBox.Show("Compilare campo 'NOME STRUTTURA'", "Compilare tutti i campi!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txNome.Focus()
            Exit Sub
        ElseIf Not EmailAddressCheck(stMail) Then
            MessageBox.Show("Compilare correttamente campo 'EMAIL'", "Compilare tutti i campi!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txMail.Focus()
            Exit Sub
        ElseIf nQuota.Value = 0 Then
            If MessageBox.Show("Nessun valore impostato per la quota d'iscrizione!" & vbCrLf & vbCrLf & "Continuare comunque?", "Quota non inserita", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.No Then
                nQuota.Focus()
                Exit Sub
            End If
        End If

        Using IDB = mdlSQL.NewCN
            ' If ScriviQuery returns False, the sub exits before the refresh and the Close call,
            ' so the form stays open with its input intact.
            If nStrut = 0 Then

                ' This value is written into the Stato column. It is 1 when frmMain.SEL_Strut_ID
                ' is 0 and 0 otherwise. Quota goes into both queries with any comma replaced by a
                ' dot, so a value shown as 12,5 is written as 12.5.
                Dim nOld As Integer = 0
                If frmMain.SEL_Strut_ID = 0 Then
                    '' Se non è impostata una struttura genitore, presumo sia la prima, quindi principale
                    nOld = 1
                End If
                
                '' Se sono qui, ho un nome
                If mdlSQL.ScriviQuery("INSERT INTO Strutture (Descrizione,Indirizzo,Cap,Citta,Prov,Piva,Tel,Fax,Email,Quota,Stato) VALUES (" & "'" & Pulisci(stNome) & "'" & _
                                      ",'" & mdlComune.Pulisci(stInd) & "'," & _
                                      "'" & Pulisci(stCap) & "'," & _
                                      "'" & Pulisci(stCit) & "'," & _
                                      "'" & Pulisci(stProv) & "'," & _
                                      "'" & Pulisci(stIva) & "'," & _
                                      "'" & Pulisci(stTel) & "'," & _
                                      "'" & Pulisci(stFax) & "'," & _
                                      "'" & Pulisci(stMail) & "'," & _
                                      nQuota.Value.ToString.Replace(",", ".") & "," & _
                                      nOld & ")", iDB) = False Then Exit Sub

            Else

                If mdlSQL.ScriviQuery("UPDATE Strutture SET" & _
                                      " Descrizione = '" & Pulisci(stNome) & "'," & _
                                      " Indirizzo = '" & Pulisci(stInd) & "'," & _
                                      " Cap = '" & Pulisci(stCap) & "'," & _
                                      " Citta = '" & Pulisci(stCit) & "'," & _
                                      " Prov = '" & Pulisci(stProv) & "'," & _
                                      " Piva = '" & Pulisci(stIva) & "'," & _
                                      " Tel = '" & Pulisci(stTel) & "'," & _
                                      " Fax = '" & Pulisci(stFax) & "'," & _
                                      " Email = '" & Pulisci(stMail) & "'," & _
                                      " Quota = " & nQuota.Value.ToString.Replace(",", ".") & _
                                      " WHERE ID = " & nStrut.ToString, iDB) = False Then Exit Sub
            End If
            ' The main form's list is rebuilt on the same open connection before this form closes.
            frmMain.popolaStrutture(iDB)
        End Using

        Me.Close()

    End Sub

    Private Sub StrutLogo_Click(sender As Object, e As EventArgs) Handles StrutLogo.Click

        ' Logo changes apply only to a structure that has already been saved, identified by its
        ' ID.
        If nStrut > 0 Then UpdateLogoStruttura(nStrut)

    End Sub
End Class
