''' <summary>
''' Shows a small password dialog that either checks an entered password or captures a new one,
''' depending on Operazione, which the caller sets before showing the form. Load copies the matching
''' stored password into curPW and sets the title. Ok_Click trims the input, picks a DialogResult
''' and closes the form. In mode 1, an accepted value is written back to frmAdmin1.adm_newPW. The
''' mouse handlers let the user move the window by dragging its body, icon, title or panels.
''' </summary>
Public Class frmPwd

    ''' <summary>
    ''' Must be set before Load runs, because Load uses it to choose the source password and title.
    ''' Any value other than 0 or 1 leaves the title empty, which Ok_Click treats as 99.
    ''' </summary>
    Friend Operazione As Integer = 0           ' 0 - password di accesso / 1 - immissione nuova password uffici
    ''' <summary>
    ''' Read only in Load. In mode 0, values above 2 show the recovery label, so the caller must
    ''' raise it between attempts.
    ''' </summary>
    Friend numTry As Integer = 1               ' numero di tentativi effettuati

    ''' <summary>
    ''' Stays empty when the source password is empty.
    ''' </summary>
    Private curPW As String = ""
    Private drag As Boolean
    Private mousex As Integer
    Private mousey As Integer

    Private Sub frmPwd_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp, pictKey.MouseUp, labTitolo.MouseUp, pPwd.MouseUp, labRecuperoPwd.MouseUp
        drag = False
    End Sub

    Private Sub frmPwd_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown, pictKey.MouseDown, labTitolo.MouseDown, pPwd.MouseDown, labRecuperoPwd.MouseDown
        drag = True
        ' Stores the cursor's screen offset from the form's top-left corner. For example, a cursor
        ' at X 500 with Left 450 gives mousex 50, and moving the cursor to 600 then sets Left to
        ' 550.
        mousex = Windows.Forms.Cursor.Position.X - Me.Left
        mousey = Windows.Forms.Cursor.Position.Y - Me.Top
    End Sub

    Private Sub frmPwd_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove, pictKey.MouseMove, labTitolo.MouseMove, pPwd.MouseMove, labRecuperoPwd.MouseMove
        If drag Then
            Me.Top = Windows.Forms.Cursor.Position.Y - mousey
            Me.Left = Windows.Forms.Cursor.Position.X - mousex
        End If
    End Sub

    Private Sub frmPwd_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        'setta icona del form..
        Me.Icon = My.Resources.icona_iaw_64x64

        ' From the third try in access mode, the recovery label appears. When APP.Demo is set, its
        ' text also hints the demo password.
        If numTry > 2 And Operazione = 0 Then

            labRecuperoPwd.Visible = True
            If APP.Demo Then
                labRecuperoPwd.Text = "Password dimenticata?" & Chr(13) & Chr(10) & "digita 'demo'"
            End If

        End If

        Select Case Operazione

            Case 0      'password di accesso
                If adm_pwd.Length > 0 Then
                    curPW = adm_pwd
                End If
                labTitolo.Text = "Digitare password.."

            Case 1      'password per uffici
                If frmAdmin1.adm_newPW.Length > 0 Then
                    curPW = frmAdmin1.adm_newPW
                End If
                labTitolo.Text = "Imposta password.."

            Case Else
                labTitolo.Text = ""

        End Select

        txPwd.Focus()

    End Sub

    Private Sub Ok_Click(sender As System.Object, e As System.EventArgs) Handles Ok.Click

        ' Writes the trimmed value back, so the comparisons and the length check below all see it
        ' without surrounding spaces.
        txPwd.Text = Trim(txPwd.Text)

        ' An empty title marks an unrecognised mode from Load, so the form simply closes with
        ' Cancel.
        If labTitolo.Text = "" Then
            Operazione = 99
        End If

        Select Case Operazione

            Case 0      'password di accesso

                ' Empty input gives Cancel rather than No, so giving up is distinguishable from a
                ' wrong password.
                If txPwd.Text = "" Then
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel

                ElseIf txPwd.Text = curPW Then
                    Me.DialogResult = Windows.Forms.DialogResult.OK

                ElseIf APP.Demo AndAlso txPwd.Text.Replace("'", "").ToLower = "demo" Then
                    ' Matches the Load hint: demo accepts any letter case, with or without
                    ' apostrophes.
                    Me.DialogResult = Windows.Forms.DialogResult.OK

                ElseIf Not APP.Demo AndAlso (Not APP.Demo And txPwd.Text.Replace(".", "").Replace("-", "").Replace(" ", "").Replace("'", "") = SERIAL) Then

                    ' Outside demo mode, the input also succeeds if it equals SERIAL after
                    ' removing dots, dashes, spaces and apostrophes; for example, AB-12 34 becomes
                    ' AB1234.
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                Else
                    Me.DialogResult = Windows.Forms.DialogResult.No

                End If

            Case 1      'password per uffici

                ' An unchanged password returns Cancel and leaves frmAdmin1.adm_newPW untouched.
                If curPW = txPwd.Text Then
                    'nessun cambiamento alla password..
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel

                Else
                    If txPwd.Text <> "" Then

                        'check alphanum
                        If Not IsAlphaNum(txPwd.Text) Then
                            MessageBox.Show("La password deve essere alfanumerica!" & vbCrLf & vbCrLf & _
                                            "Caratteri validi: " & vbCrLf & _
                                            " - numeri da 0 a 9" & vbCrLf & _
                                            " - lettere da A a Z (minuscole e maiuscole)", _
                                            "Caratteri non validi", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            txPwd.Focus()

                            ' Exiting before Close keeps the dialog open with the text available
                            ' for correction.
                            Exit Sub
                        End If

                    Else
                        If MessageBox.Show("Non è stata inserita alcuna password." & vbCrLf & vbCrLf & _
                                           "Continuare?", "Conferma password..", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                            txPwd.Focus()
                            Exit Sub
                        End If

                    End If

                    ' Up to 21 characters are accepted. The check also applies to a confirmed
                    ' empty password, which passes it.
                    If txPwd.TextLength > 21 Then

                        MessageBox.Show("La password inserita è troppo lunga", "Troppi caratteri", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        txPwd.Focus()
                        Exit Sub

                    Else
                        'tutto ok, salva nuova password nel form frmADmin1..
                        frmAdmin1.adm_newPW = txPwd.Text
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                    End If

                End If

            Case 99
                Me.DialogResult = Windows.Forms.DialogResult.Cancel

        End Select

        ' The validation failures above exit earlier, so only a decided result closes the form.
        Me.Close()

    End Sub

    Private Sub Annulla_Click(sender As System.Object, e As System.EventArgs) Handles Annulla.Click
    End Sub

End Class
