' Manages the readers section of the main form: validating and saving a reader row to the SQLite
' Lettori table, cancelling edits, deleting readers, linking disciplines and checking whether a
' reader's device is reachable. listLettori.Enabled is the mode switch, where a disabled list
' means a new reader is being inserted and an enabled one means the reader in SEL_Term_ID is being
' updated. After each change the save, delete and insert paths set forzaRefresh_Term and then call
' popolaLettori to reload the list. Queries use the connection each method opens and disposes, and
' a False result from ScriviQuery ends the save or delete early.
Imports System.Data.SQLite
Imports System.IO
Imports CModule.Devices
Imports TS = CModule.Devices.ts_connection_mode
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "LETTORI"
    Private Sub TermSalva_Click(sender As Object, e As EventArgs) Handles TermSalva.Click
        ' Creating a new reader needs no password, but editing an existing one must pass checkPwd
        ' first.
        If Not listLettori.Enabled OrElse checkPwd(adm_pwd_let_edit) Then
            Dim lbl As String = Trim(txTermNome.Text)
            Dim indirizzo As String = ""
            ' TCPIP is the default; if both radio buttons were checked, USB would win because its
            ' test runs last.
            Dim connection As TS = TS.TCPIP
            If rTerm_RS232.Checked Then connection = TS.RS232
            If rTerm_USB.Checked Then connection = TS.USB
            Dim porta As Integer
            ' For USB nothing is assigned, so indirizzo stays empty and porta keeps its default 0.
            If connection = TS.TCPIP Then
                indirizzo = Trim(txTermIp.Text)
                porta = nTermPorta.Value
            ElseIf connection = TS.RS232 Then
                indirizzo = Trim(cTerm_ComPort.Text)
                ' For RS232 the Port column holds the number shown in lTerm_BR; CInt throws if
                ' that label is not numeric.
                porta = CInt(lTerm_BR.Text)
            Else
                ' Se in futuro si vorranno optare modalità che non utilizzano indirizzi
            End If
            If lbl.Length = 0 Then
                MessageBox.Show("Compilare correttamente campo 'NOME UNITA'", "Attenzione!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txTermNome.Focus()
                Return
            End If
            ' USB skips the address check, RS232 only needs a non-empty COM name, and TCPIP also
            ' needs IsValidIP to pass.
            If connection <> TS.USB AndAlso (indirizzo.Length = 0 OrElse (connection = TS.TCPIP And Not IsValidIP(indirizzo))) Then
                MessageBox.Show("Compilare correttamente campo 'INDIRIZZO IP'", "Attenzione!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txTermIp.Focus()
                Return
            End If
            ' Index 0 of the type list counts as no selection.
            If cTermTipo.SelectedIndex = 0 Then
                MessageBox.Show("Selezionare un tipo di lettore!", "Attenzione!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                cTermTipo.Focus()
                Return
            End If
            ' Only non-deleted readers take part in the duplicate-address check, since Stato = 2
            ' is what TermDel writes. In edit mode the reader being edited is excluded so it does
            ' not clash with itself.
            Using cn As SQLiteConnection = NewCN()
                Dim sqlQuery As String
                sqlQuery = "SELECT * FROM Lettori WHERE Address = '" & Pulisci(indirizzo) & "' AND Stato <> 2"
                If listLettori.Enabled Then sqlQuery &= " AND ID <> " & SEL_Term_ID.ToString
                Dim dtTerm As DataTable = FillFromDA(sqlQuery, cn)
                If dtTerm.Rows.Count > 0 Then
                    Dim dr_ As DataRow = dtTerm.Rows(0)
                    Dim opt As String = ""
                    ' The message follows the stored Mode of the conflicting row, not the mode
                    ' chosen in the form.
                    If dr_("Mode") = TS.TCPIP Then opt &= "L'indirizzo IP inserito è gia assegnato" Else opt &= "La porta COM inserita è già assegnata"
                    MessageBox.Show(String.Format("{0}{1}{2}{3} al seguente lettore:{4}{5}{6} - {7}", indirizzo, NL, NL, opt, NL, NL, dr_("ID").ToString, dr_("Descrizione").ToString), "Attenzione!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txTermIp.Focus()
                    Return
                End If

                If Not listLettori.Enabled Then ' Insert
                    Dim mng_door As Int16 = 0
                    Dim q As String
                    ' On insert, Delay gets 1 when the type at index 1 is chosen and 0 for any
                    ' other type.
                    If cTermTipo.SelectedIndex = 1 Then mng_door = 1
                    q = "INSERT INTO Lettori (Tipo,Descrizione,Address,Port,Mode,Delay) " &
                        "VALUES (" & cTermTipo.SelectedItem.value.ToString & ",'" & Pulisci(lbl) & "','" & Pulisci(indirizzo) & "'," & porta.ToString & "," & CInt(connection).ToString & "," &
                        mng_door.ToString & ")"
                    If Not ScriviQuery(q, cn) Then Exit Sub
                    ScriviLog("Nuovo lettore: " & Trim(lbl))
                    Try
                        Dim lastId As Integer = 0
                        ' The new reader's ID is read back as the highest ID. If that read is
                        ' empty or not numeric, lastId stays 0.
                        q = "SELECT [ID] FROM Lettori ORDER BY [ID] DESC LIMIT 1"
                        Dim tmpId As Object = LeggiQueryScalar(q, cn)
                        If tmpId IsNot Nothing AndAlso IsNumeric(tmpId) Then lastId = CInt(tmpId)
                        ' Ricarica visuale lettore (in questo caso intera)
                        forzaRefresh_Term = True
                        popolaLettori(cn, lastId)

                        Try
                            ' When exactly one active reader exists after the insert, it becomes
                            ' the main terminal for the secondary screen, both in Settings (Cod 7,
                            ' Val3) and in frmScreen1.mainTerm.
                            q = "SELECT COUNT(ID) as cID FROM LETTORI Where STATO <> 2"
                            If LeggiQueryScalar(q, cn) = 1 Then
                                q = "SELECT ID FROM Lettori WHERE Stato <> 2"
                                tmpId = LeggiQueryScalar(q, cn)
                                If tmpId IsNot Nothing AndAlso IsNumeric(tmpId) Then
                                    q = String.Format("UPDATE Settings SET Val3 = '{0}' WHERE Cod = 7", tmpId.ToString)
                                    ScriviQuery(q, cn)
                                    frmScreen1.mainTerm = CShort(tmpId.ToString)
                                Else
                                    frmScreen1.mainTerm = 0
                                End If
                            End If
                        Catch ex As Exception
                            ' A failure here is shown only in DEBUG and does not stop the
                            ' discipline prompt below.
                            If DEBUG Then MessageBox.Show(String.Format("Set terminale come princiaple per schermo secondario:{0}{1}", NL, ex.Message), "[Debug] Errore!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Try

                        ' Answering Yes runs Term_LinkDisc_Click, which asks for the password
                        ' again before opening the discipline form.
                        If MessageBox.Show(String.Format("Lettore registrato con successo!{0}{1}Per rendere operativo il lettore è necessario stabilire quali discipline dovrà gestire.", NL, NL) + vbNewLine + "Selezionarle ora? (consigliato)", "Abbinamento discpline", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = vbYes Then
                            Term_LinkDisc.PerformClick()
                        End If
                    Catch ex As Exception
                        MessageBox.Show(ex.Message, "Si è verificato il seguente errore:", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                Else ' Update
                    Dim q As String
                    ' Aggiorna dati principali
                    q = "UPDATE Lettori SET "
                    q &= "Tipo = " & cTermTipo.SelectedItem.value.ToString & ","
                    q &= "Descrizione = '" & Pulisci(lbl) & "',"
                    q &= "Address = '" & Pulisci(indirizzo) & "',"
                    q &= "Port = " & porta.ToString & ","
                    q &= "Mode = " & CInt(connection).ToString
                    ' Delay is written only for the M3 (type 10), the one type that shows it, so
                    ' other types keep their stored Delay.
                    If cTermTipo.SelectedItem.value = 10 Then
                        ' Example: a Delay of 1.0 in nMinSec is written as 1, because
                        ' Convert.ToInt32 rounds the decimal to an integer.
                        q &= ", Delay = " & Convert.ToInt32(nMinSec.Value).ToString
                    End If
                    ' The update targets SEL_Term_ID, the same ID the duplicate check excluded.
                    q &= " WHERE ID = " & SEL_Term_ID.ToString
                    If Not ScriviQuery(q, cn) Then Exit Sub
                    ScriviLog("Modifica lettore n." & SEL_Term_ID.ToString & ": " & Trim(lbl))
                    forzaRefresh_Term = True
                    popolaLettori(cn, SEL_Term_ID)
                End If
            End Using
        End If
    End Sub
    ''' <summary>
    ''' Leaves insert mode by re-enabling the list, hides the edit group, and reloads the selected
    ''' reader's fields when one exists.
    ''' </summary>
    Private Sub TermAnnulla_Click(sender As Object, e As EventArgs) Handles TermAnnulla.Click
        listLettori.Enabled = True
        nascondi("term")
        If SEL_Term_ID > 0 And listLettori.Items.Count > 0 Then popolaGroupLettore(SEL_Term_ID)
    End Sub
    ''' <summary>
    ''' Any edit made while the reader group is visible unlocks Save and Cancel.
    ''' </summary>
    Private Sub term_TextChanged(sender As Object, e As EventArgs) Handles nTermPorta.TextChanged, txTermNome.TextChanged, txTermIp.TextChanged, nMinSec.TextChanged, cTerm_ComPort.SelectedIndexChanged, rTerm_RS232.CheckedChanged
        If groupLettore.Visible Then
            TermSalva.Enabled = True
            TermAnnulla.Enabled = True
        End If
    End Sub
    Private Sub Term_LinkDisc_Click(sender As Object, e As EventArgs) Handles Term_LinkDisc.Click
        If checkPwd(adm_pwd_let_edit) Then
            ' The discipline form works on SEL_Term_ID and opens modally.
            frmTerm_Discipline1 = New frmTerm_Discipline With {.nTerm = SEL_Term_ID}
            frmTerm_Discipline1.ShowDialog()
        End If
    End Sub
    Private Sub TermDel_Click(sender As Object, e As EventArgs) Handles TermDel.Click
        ' Any answer other than No goes on to the password check.
        If MessageBox.Show("Eliminare il lettore selezionato?", "Conferma eliminazione..", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) <> vbNo Then
            If checkPwd(adm_pwd_let_del) Then
                Using cn As New SQLiteConnection(APP.Database.GetConnectionString(App_Database.dbmode.file))
                    cn.Open()

                    Dim query As String
                    ' The delete is logical: Stato = 2 hides the row from the queries above, and
                    ' Sync = 0 marks it for synchronisation.
                    query = "UPDATE Lettori SET Stato = 2, Sync = 0 WHERE ID = " & SEL_Term_ID

                    If Not ScriviQuery(query, cn) Then Exit Sub
                    forzaRefresh_Term = True
                    ' Rimuove tabelle associate col dispositivo
                    Dim tTerm As String = "Rdr" & SEL_Term_ID.ToString & "_term"
                    query = "DROP TABLE " & tTerm
                    ScriviQuery(query, cn)
                    cn.Close()
                End Using

                ' Reloads the list through the one-argument overload after the connection has been
                ' disposed.
                popolaLettori(0)
            End If
        End If
    End Sub

    Private Function pingTerm(wdev As w_device) As Boolean
        ' A device whose state is undefined is treated as unreachable.
        If wdev.stato = device_states.undefined Then Return False
        Select Case wdev.Mode
            Case TS.TCPIP
                Dim tcpTimeOut As Integer = 2000
                ' Nebula_4, Nebula_4_Mini and JOY_4 get 4000 ms instead of 2000 ms. Ping runs only
                ' after ValidateIP succeeds.
                If wdev.Type = ts_devices.Nebula_4 Or wdev.Type = ts_devices.Nebula_4_Mini Or wdev.Type = ts_devices.JOY_4 Then tcpTimeOut = 4000
                If wdev.ValidateIP AndAlso wdev.Ping(tcpTimeOut) Then
                    Return True
                Else
                    Return False
                End If
            Case TS.RS232
                ' This rewrites wdev.addr in place, e.g. " com 3" becomes "COM3", so it matches
                ' the system port names.
                wdev.addr = Trim(wdev.addr.Replace(" ", "").ToUpper)
                Dim comFound As Boolean = False
                For Each sp As String In IO.Ports.SerialPort.GetPortNames
                    If sp = wdev.addr Then
                        comFound = True
                        Exit For
                    End If
                Next
                ' For RS232, reachable only means the COM port exists on this machine; the device
                ' itself is not contacted.
                Return comFound
        End Select
        ' USB and any other mode always report False.
        Return False
    End Function

    ''' <summary>
    ''' Opens a connection for the overload taking one and disposes it when that call returns.
    ''' </summary>
    Friend Function InitTerm() As Boolean
        Using cn As SQLiteConnection = NewCN()
            Return InitTerm(cn)
        End Using
    End Function
#End Region

End Class
