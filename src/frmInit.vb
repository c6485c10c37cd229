Imports System.Windows.Forms
Imports System.Security.Cryptography
Imports Newtonsoft.Json.Linq
Imports ToolKit
Imports System.Text

''' <summary>
''' Shows the startup licensing dialog. On load it reads a day counter and a last-use date from the
''' machine registry, and these decide whether the trial button is enabled. Starting the trial
''' spends one day per distinct calendar day. Activating sends the e-mail and twelve-character key
''' to the remote activator, may ask for an unlock PIN, and then stores a new token, the key and the
''' company name. The avviaSW field is read when the form closes: unless a trial start, a debug
''' start or a successful activation has set it, closing the form ends the whole application.
''' </summary>
Public Class frmInit
    Friend strLicenza As String = ""
    ''' <summary>
    ''' Set to True only by the trial, debug and successful-activation paths; every other way of
    ''' closing the form terminates the process in frmInit_FormClosed.
    ''' </summary>
    Friend avviaSW As Boolean = False
    ''' <summary>
    ''' DS, DSdata and DL are loaded in frmInit_Load and reused by DemoStart_Click, so the day spent
    ''' there is judged against the date read at load time.
    ''' </summary>
    Dim DS As String
    Dim DSdata As Date
    Dim DL As Short

    Private Sub frmInit_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        debugStart.Visible = DEBUG

        Dim demoIsEnable As Boolean = False
        RegPath = My.Computer.Registry.LocalMachine.OpenSubKey("Software\Microsoft\IAW\V1", True)
        Try
            ' First run seeds a counter of 30 and a start date of 20010101, both passed through
            ' cryptNum just as they are when read back.
            If RegPath.GetValue("dl") Is Nothing Then
                RegPath.SetValue("dl", cryptNum("30"))
            End If
            If RegPath.GetValue("ds") Is Nothing Then
                RegPath.SetValue("ds", cryptNum("20010101"))
            End If
            If RegPath.GetValue("dl") IsNot Nothing And RegPath.GetValue("ds") IsNot Nothing Then
                DS = cryptNum(RegPath.GetValue("ds").ToString())
                ' The stored yyyyMMdd text is rebuilt as dd/MM/yyyy for the Italian culture, so
                ' 20010101 becomes 01/01/2001, 1 January 2001. When ds holds "0", Substring throws
                ' here and the Catch leaves DL at 0 with the trial disabled.
                DSdata = Date.Parse(DS.Substring(6, 2) & "/" & DS.Substring(4, 2) & "/" & DS.Substring(0, 4), Globalization.CultureInfo.GetCultureInfo("it-IT"))
                DL = cryptNum(RegPath.GetValue("dl"))
                If DS.Length = 8 Then
                    ' With days left the trial is always allowed. With none left it stays usable
                    ' only on the day of the last recorded start; on any other day ds is
                    ' overwritten with "0", which makes every later load fail the parse above.
                    If DL = 0 Then
                        If DSdata.Date <> Today.Date Then
                            DS = "0"
                            RegPath.SetValue("ds", cryptNum(DS))
                        Else
                            demoIsEnable = True
                        End If
                    Else
                        demoIsEnable = True
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any registry or parse failure is treated as no days remaining, so the counter label
            ' shows 0 and the trial button stays disabled.
            DL = 0
        End Try
        RegPath.Close()

        lGiorni.Text = DL
        DemoStart.Enabled = demoIsEnable

        ' strLicenza is filled by the caller before the form is shown; a non-empty value is
        ' displayed with a leading asterisk.
        If strLicenza.Length > 0 Then
            lLicenza.Text = "*" & strLicenza
        Else
            lLicenza.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' End stops the whole application, not just this form, so no code after the dialog runs unless
    ''' avviaSW was set first.
    ''' </summary>
    Private Sub frmInit_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If avviaSW = False Then
            End
        End If
    End Sub

    Private Sub Chiudi_Click(sender As System.Object, e As System.EventArgs) Handles Chiudi.Click
        Me.Close()
    End Sub

    Private Sub DemoStart_Click(sender As System.Object, e As System.EventArgs) Handles DemoStart.Click
        RegPath = My.Computer.Registry.LocalMachine.OpenSubKey("Software\Microsoft\IAW\V1", True)
        ' One day is consumed per new calendar day, not per launch. For example, with DL 30 the
        ' first start today stores 29 and today's date, and further starts today leave both
        ' unchanged.
        If DSdata.Date <> Today.Date Then
            DL -= 1
            RegPath.SetValue("dl", cryptNum(DL))
            RegPath.SetValue("ds", cryptNum(Format(Today, "yyyyMMdd")))
        End If
        RegPath.Close()

        avviaSW = True
        APP.Demo = True
        Me.Close()
    End Sub

    Private Sub frmInit_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
    End Sub

    ''' <summary>
    ''' Bytes 252 to 255 are redrawn, which leaves 252 values, 28 for each remainder modulo 9. Each
    ''' returned digit is therefore 0 through 8 with equal chance, and 9 is never produced.
    ''' </summary>
    Private Function SecureDigit(rng As RandomNumberGenerator) As String
        Dim b(0) As Byte
        Do
            rng.GetBytes(b)
        Loop While b(0) >= 252
        Return (b(0) Mod 9).ToString
    End Function

    Private Sub Attiva_Click(sender As System.Object, e As System.EventArgs) Handles Attiva.Click
        Dim strMail As String
        Dim strLic As String
        tMail.Text = Trim(tMail.Text)
        tKey1.Text = Trim(tKey1.Text)
        tKey2.Text = Trim(tKey2.Text)
        tKey3.Text = Trim(tKey3.Text)
        ' Reset path: when all three picture tags are "1" and the e-mail box holds six digits
        ' equal to the current day, minute and hour (for example 050714 at 14:07 on the 5th), the
        ' dl and ds values are deleted and the form closes without setting avviaSW. The values are
        ' recreated with their defaults on the next load.
        If pSblocca1.Tag.ToString = "1" And pSblocca2.Tag.ToString = "1" And pSblocca3.Tag.ToString = "1" And tMail.TextLength = 6 Then
            If CInt(tMail.Text.Substring(0, 2)) = Today.Day Then
                If CInt(tMail.Text.Substring(2, 2)) = Now.Minute Then
                    If CInt(tMail.Text.Substring(4, 2)) = Now.Hour Then
                        Try
                            RegPath = My.Computer.Registry.LocalMachine.OpenSubKey("Software\Microsoft\IAW\V1", True)
                            If RegPath.GetValue("dl") <> Nothing Then RegPath.DeleteValue("dl")
                            If RegPath.GetValue("ds") <> Nothing Then RegPath.DeleteValue("ds")
                            RegPath.Close()
                            Me.Close()
                        Catch ex As Exception
                            If DEBUG Then MessageBox.Show("Errore in ripristino registro: " & ex.Message, "Oops!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Try
                        Return
                    End If
                End If
            End If
        End If
        strMail = tMail.Text
        strLic = tKey1.Text & tKey2.Text & tKey3.Text

        If Not EmailAddressCheck(strMail) Then
            MessageBox.Show("Digitare correttamente l'indirizzo e-mail!", "Attenzione!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            tMail.Focus()
            Exit Sub
        End If
        ' The three key boxes are concatenated, so the license is accepted only when their
        ' combined length is exactly twelve characters.
        If strLic.Length <> 12 Then
            MessageBox.Show("Digitare correttamente la licenza!", "Attenzione!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            tKey1.Focus()
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        Try
            RegPath = My.Computer.Registry.LocalMachine.OpenSubKey("Software\Microsoft\IAW\V1", True)
            Dim rq As New mdlCloud.sr_generic_request("validate_license", Nothing)
            rq.params("key_type") = key_type.PRINCIPALE.ToInt
            rq.params("key_code") = strLic
            rq.params("key_email") = strMail
            rq.params("unlock") = 1
            rq.params("app_cod") = APP.cod
            Dim response As String = rq.go(mdlCloud.ts_WebActivator, Nothing)
            Me.Cursor = Cursors.Default
#Region "licenza"
            Dim objResp As JObject = Nothing
            Dim pin As JObject = Nothing
            ' ValidateJson must find result, pin and key in the reply; otherwise the attempt stops
            ' with a connection error before any registry write.
            If Not response.ValidateJson(objResp, {"result", "pin", "key"}.ToList) Then
                MessageBox.Show("Problemi di comunicazione con il server lanneVex.", "Connessione fallita!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            Dim keyInitIsConfirmed = False
            Dim keyToken As String
            Dim ris_sociale_2 As String = ""
            ' For results 1 and 2 the key's cod must match APP.cod, and the company name is
            ' captured for later storage. Any other app code aborts here, before the result is
            ' interpreted below.
            Dim keyinfo As JObject = If(objResp("key").HasValues, objResp("key"), Nothing)
            Select Case objResp("result").ToInt
                Case 1, 2
                    If CStr(keyinfo("cod")) = APP.cod Then
                        ris_sociale_2 = objResp("company").ToString
                    Else
                        MessageBox.Show("La chiave inserita non è valida per l'attivazione di Wellness." & NL & NL &
                                        "Digitare correttamente la licenza in vostro possesso e l'indirizzo email al quale è abbinata.", "Dati errati!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
            End Select

            Select Case objResp("result").ToInt
                Case 0
                    MessageBox.Show("I dati inseriti non sono stati accettati." & NL & NL &
                                    "Digitare correttamente la licenza in vostro possesso e l'indirizzo email al quale è abbinata.", "Dati errati!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                Case 1
                    keyInitIsConfirmed = True
                ' Result 2 needs a PIN object from the server. Before prompting, the stored and
                ' global token are reset to "0", so this reset stays even if the PIN is never
                ' confirmed.
                Case 2
                    'chiedere se sbloccare
                    If Not objResp("pin").HasValues Then
                        MessageBox.Show("Questa licenza La licenza inserita ha raggiunto il limite di attivazioni consentite.", "Licenza scaduta!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    Else
                        RegPath.SetValue("Token", "0")
                        TOKEN = "0"
                        pin = objResp("pin")
                        Dim iAWunlockKey As String = pin("code").ToString.Trim
                        Dim iAWemailTo As String = keyinfo("email").ToString.Trim
                        Dim UnlockKey = Trim(InputBox("La licenza risulta già attiva su un'altra postazione" & NL &
                                                     "Un codice di sblocco è stato inviato al seguente indirizzo: " &
                                                     iAWemailTo &
                                                     NL & NL &
                                                     "Digitare di seguito il sblocco:", "Sblocco licenza..", "", -1, -1))
                        ' The prompt is repeated while the entry is non-empty and wrong, for up to
                        ' ten more tries. An empty entry, such as from Cancel, stops the loop at
                        ' once, and confirmation requires a non-empty server code that matches
                        ' exactly.
                        Dim tentativi As Short = 1
                        While UnlockKey <> "" And UnlockKey <> iAWunlockKey And tentativi <= 10
                            tentativi += 1
                            UnlockKey = InputBox("Il codice inserito non è stato riconosciuto!" & vbCrLf & vbCrLf &
                                         "Digitare di seguito il sblocco ricevuto tramite posta elettronica:", "Sblocco licenza..", "", -1, -1)
                        End While
                        If iAWunlockKey.Length > 0 And UnlockKey = iAWunlockKey Then keyInitIsConfirmed = True
                    End If
                Case Else
                    MessageBox.Show("Problemi di comunicazione con il server lanneVex.", "Connessione fallita!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
            End Select

            If keyInitIsConfirmed Then
                ' The new token is six digits from SecureDigit. siternoID remains 0 unless the PIN
                ' branch supplied an id, which tells the activation request whether an unlock took
                ' place.
                Dim rnd As RandomNumberGenerator = RandomNumberGenerator.Create()
                keyToken = SecureDigit(rnd) & SecureDigit(rnd) & SecureDigit(rnd) &
                           SecureDigit(rnd) & SecureDigit(rnd) & SecureDigit(rnd)
                Dim siternoID As Integer = 0
                If pin IsNot Nothing Then
                    siternoID = CInt(pin("id"))
                End If
                response = mdlCloud.sr_activate_license.create_req(strLic, keyToken, strMail, 0, siternoID, "").go(mdlCloud.ts_WebActivator, Nothing)
                objResp = Nothing
                If Not response.ValidateJson(objResp, {"result", "account", "appmod", "trials"}.ToList) Then
                    MessageBox.Show("Problemi di comunicazione con il server lanneVex.", "Connessione fallita!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

                ' The token, the key and the company name are written only after the activation
                ' reply validates, and the matching globals are updated so the running application
                ' uses them at once.
                RegPath = My.Computer.Registry.LocalMachine.OpenSubKey("Software\Microsoft\IAW\V1", True)
                RegPath.SetValue("Token", keyToken)
                RegPath.SetValue("Key", cryptNum(strLic))
                RegPath.SetValue("rs", cryptStr(ris_sociale_2, False))
                RegPath.Close()
                TOKEN = keyToken
                SERIAL = strLic
                AZIENDA = ris_sociale_2
                avviaSW = True

                MessageBox.Show("lanneVex Wellness attivato con successo." & vbCrLf & vbCrLf &
                          "Grazie per aver scelto i nostri prodotti!", "Attivazione completata!", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
#End Region
        Catch ex As Exception
            ' The cursor is restored here because an exception can skip the reset that follows the
            ' first request; the raw message is shown only in debug builds.
            Me.Cursor = Cursors.Default
            If DEBUG Then
                MessageBox.Show(ex.Message)
            End If
            MessageBox.Show("Problemi di comunicazione con il server. Contattare il servizio clienti.", "Attivazione fallita!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Keys rejected by TrapKey are swallowed. Otherwise, when a box already holds three
    ''' characters, focus moves to the next box or to the activation button.
    ''' </summary>
    Private Sub tKey_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles tKey1.KeyPress, tKey2.KeyPress, tKey3.KeyPress
        If Not TrapKey(Asc(e.KeyChar)) Then
            If sender.name = tKey1.Name Then
                If tKey1.Text.Length = 3 Then tKey2.Focus()
            End If
            If sender.name = tKey2.Name Then
                If tKey2.Text.Length = 3 Then tKey3.Focus()
            End If
            If sender.name = tKey3.Name Then
                If tKey3.Text.Length = 3 Then Attiva.Focus()
            End If
        Else
            e.Handled = True
            Return
        End If
    End Sub

    Private Sub debugStart_Click(sender As System.Object, e As System.EventArgs) Handles debugStart.Click
        avviaSW = True
        APP.Demo = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' The three handlers together mark all tags "1" only when the pictures are clicked in the
    ''' order 1, 2, 3. Clicking the first clears the other two, clicking the second clears the
    ''' third, and clicking the third clears the first two unless both are already "1".
    ''' </summary>
    Private Sub pSblocca1_Click(sender As System.Object, e As System.EventArgs) Handles pSblocca1.Click
        pSblocca1.Tag = "1"
        pSblocca2.Tag = "0"
        pSblocca3.Tag = "0"
    End Sub

    Private Sub pSblocca2_Click(sender As System.Object, e As System.EventArgs) Handles pSblocca2.Click
        pSblocca2.Tag = "1"
        pSblocca3.Tag = "0"
    End Sub

    Private Sub pSblocca3_Click(sender As System.Object, e As System.EventArgs) Handles pSblocca3.Click
        pSblocca3.Tag = "1"
        If pSblocca1.Tag.ToString <> "1" Or pSblocca2.Tag.ToString <> "1" Then
            pSblocca1.Tag = "0"
            pSblocca2.Tag = "0"
        End If
    End Sub
End Class
