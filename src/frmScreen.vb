' Shows a member's check-in summary on a second monitor: a greeting, subscription expiry,
' remaining days and re-entries, enrollment status, the latest certificate and a custom line. The
' caller sets the Friend fields and then calls avviaScreen, which starts a background thread only
' on the main terminal. That thread opens a connection, fills and lays out every label through
' Invoke, sleeps for delay seconds and then puts the pictCopri cover back. Closing only hides the
' form, so the same instance is reused, and updLogo chooses the image shown on the cover.
Imports System.IO
Imports System.Threading

Imports System.Data.SQLite

Imports System.Drawing.Printing

Imports Newtonsoft.Json

Imports OfficeOpenXml
Imports OfficeOpenXml.Style

Public Class frmScreen
    ''' <summary>
    ''' Set by the caller before avviaScreen. nAbb selects the subscription block: 0 skips it, a
    ''' positive value is a Link_UserAbb ID loaded in detail, and a negative value only shows
    ''' RIENTRO.
    ''' </summary>
    Friend nUser As Integer
    Friend nTerm As Integer
    Friend nAbb As Integer

    Friend attivo As Boolean = True
    ''' <summary>
    ''' Seconds the summary stays uncovered before the cover image returns.
    ''' </summary>
    Friend delay As Short = 4
    Friend showUser As Boolean = True
    ''' <summary>
    ''' Greeting template: &lt;cognome&gt; becomes the surname, &lt;nome&gt; the first name and
    ''' &lt;n&gt; the first initial followed by a dot.
    ''' </summary>
    Friend strMessaggio As String = "Ciao, <nome>!"
    Friend showAbb As Boolean = True
    Friend showIscr As Boolean = True
    Friend showCert As Boolean = True
    Friend showCustom As Boolean = False
    Friend strCustom As String = ""
    Friend showLogo As Boolean = True
    ''' <summary>
    ''' Hex RGB without the leading '#', which updLogo adds before converting.
    ''' </summary>
    Friend bgColor As String = "FFFFFF"

    ''' <summary>
    ''' avviaScreen does nothing unless nTerm equals this value.
    ''' </summary>
    Friend mainTerm As Short = 0

    ''' <summary>
    ''' Holds the most recently started worker thread. IsBackground means it will not keep the
    ''' process alive on exit.
    ''' </summary>
    Friend thScreen As Thread = Nothing

    Private Sub frmScreen_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The cover fills the whole form and sits on top of the labels, so nothing shows until
        ' popolaScreen hides it.
        pictCopri.Size = Me.Size
        pictCopri.BringToFront()

        Me.Bounds = GetSecondaryScreen.Bounds
    End Sub

    Private Sub frmScreen_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Cancelling the close keeps the instance and its controls alive for later check-ins, and
        ' the form is hidden instead.
        e.Cancel = True
        Me.Visible = False
    End Sub

    Private Sub frmScreen_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        pictCopri.Size = Me.Size
    End Sub

    ''' <summary>
    ''' Returns the first monitor that is not the primary one, and the primary one when only a
    ''' single monitor exists.
    ''' </summary>
    Private Function GetSecondaryScreen() As Screen
        For Each s As Screen In Screen.AllScreens
            If s IsNot Screen.PrimaryScreen Then Return s
        Next
        Return Screen.PrimaryScreen
    End Function

    Friend Sub avviaScreen()
        If nTerm = mainTerm Then
            thScreen = New Thread(AddressOf popolaScreen)
            ' The worker copies the UI culture so that Format and CDate handle dates the same way
            ' as on the UI thread.
            thScreen.CurrentCulture = Thread.CurrentThread.CurrentCulture
            thScreen.IsBackground = True
            thScreen.Start()
        End If
    End Sub

    ''' <summary>
    ''' Worker-thread entry point. The Using block disposes the connection after the overload
    ''' returns.
    ''' </summary>
    Friend Sub popolaScreen()
        Using cn As SQLiteConnection = NewCN()
            popolaScreen(cn)
            cn.Close()
        End Using
    End Sub

    Friend Sub popolaScreen(ByVal cn As SQLiteConnection)
        ' idUser keeps the member this call was started for, so that after the sleep the code can
        ' tell whether a newer check-in has replaced nUser.
        Dim idUser As Integer = nUser
        Dim uu As New ia_user(cn, nUser)
        Me.Invoke(Sub()

        ' march is a running vertical offset in pixels, and each visible block adds its height
        ' plus spacing so blocks stack downward. For example, it starts at 36, adds pNome.Height
        ' when the name shows, then adds 15.
        Dim march As Integer = 0

        march += 36
        pNome.Visible = showUser

        pAbb.Image = Nothing
        pAbb.Visible = showAbb
        lAbbScad.Visible = showAbb
        lAbbGiorni.Visible = showAbb
        lRientri.Visible = showAbb
        pRientri.Visible = showAbb
        lIscr.Visible = showIscr
        pIscr.Visible = showIscr
        lCert.Visible = showCert
        pCert.Visible = showCert
        pCustom.Visible = showCustom

        lNome.Text = ""
        lAbbScad.Text = ""
        lAbbGiorni.Text = ""
        lRientri.Text = ""
        lIscr.Text = ""
        lCert.Text = ""
        lCustom.Text = ""

        ' maxCorr scales sizes by the aspect ratio relative to 16:9. At 1920x1080 it is about 1.0.
        ' At 1280x1024 it is about 0.70, giving fNome of about 28. Sizes are then scaled by
        ' Height/532, treating 532 pixels as the base height.
        Dim maxCorr As Double = Me.Width / Me.Height / 1.777
        Dim hNome As Integer = 70 * maxCorr
        Dim fNome As Single = 40 * maxCorr
        Dim fAbb As Single = 28 * maxCorr
        Dim fRientri As Single = 24 * maxCorr
        Dim fIscr As Single = 24 * maxCorr
        Dim fCert As Single = 28 * maxCorr

        If showUser Then
            Try
                ' With Height 1080 and maxCorr 1, pNome becomes about 142 px tall. The name font
                ' is scaled by the label's actual height over hNome.
                pNome.Height = hNome * Me.Height / 532
                lNome.Font = New Font(lNome.Font.FontFamily, fNome * lNome.Height / hNome)
                Dim tabUser As DataTable = FillFromDA("SELECT Cognome,Nome FROM Utenti WHERE ID = " & nUser.ToString, cn)
                ' Rows(0) throws when no user matches, and an empty first name makes Substring
                ' throw. Both cases end in the Catch with a blank name.
                Dim rU As DataRow = tabUser.Rows(0)
                lNome.Text = strMessaggio.Replace("<cognome>", rU.Item(0).ToString) _
                            .Replace("<nome>", rU.Item(1).ToString) _
                            .Replace("<n>", rU.Item(1).ToString.Substring(0, 1) & ".")
                tabUser.Dispose()
            Catch ex As Exception
                lNome.Text = ""
            End Try
            march += pNome.Height
        End If
        march += 15

        If showAbb And nAbb <> 0 Then
            Try
                Try
                    ' The inner Try lets a missing or unreadable photo be skipped without losing
                    ' the rest of the subscription block.
                    Dim pathPic As String = Folder.Iscritti & nUser.ToString & "\Pic\foto.bmp"
                    If File.Exists(pathPic) Then
                        pAbb.Image = New Bitmap(pathPic)
                    End If
                Catch ex As Exception

                End Try
                lAbbScad.Font = New Font(lAbbScad.Font.FontFamily, fAbb * Me.Height / 532)
                lAbbGiorni.Font = New Font(lAbbGiorni.Font.FontFamily, fAbb * Me.Height / 532)

                If nAbb > 0 Then
                    Dim ua As New ia_abbonamento_utente(cn, nAbb)
                    ' Settings Cod 3, Val3, is the warning period in days. With 7 days, an end
                    ' date 10 days away shows VALIDO, while one 5 days away shows IN SCADENZA.
                    Dim giorni_preavviso As Short = LeggiQueryScalar("SELECT Val3 FROM Settings WHERE Cod = 3", cn)
                    Dim tab As DataTable = FillFromDA("SELECT DataFine, MaxGiorni, MaxIngressi FROM Link_UserAbb WHERE Link_UserAbb.ID = " & nAbb.ToString, cn)
                    ' Rows(0) throws when the ID has no row, and the outer Catch then blanks all
                    ' three subscription labels.
                    Dim r0 As DataRow = tab.Rows(0)
                    tab.Dispose()

                    If Today.AddDays(giorni_preavviso) > ua.DataFine.Date Then
                        lAbbScad.ForeColor = Color.Chocolate
                        lAbbScad.Text = "Abbonamento IN SCADENZA il " & Format(ua.DataFine, "dd/MM/yyyy")
                    Else
                        lAbbScad.ForeColor = Color.Green
                        lAbbScad.Text = "Abbonamento VALIDO fino al " & Format(ua.DataFine, "dd/MM/yyyy")
                    End If

                    If ua.MaxIngressi > 0 OrElse ua.MaxGiorni > 0 Then
                        If ua.MaxGiorni > 0 Then
                            Dim gr As Integer = 0
                            ' gr is read after the call for the days left. Colours are dark red at
                            ' 0, chocolate for 1 to 3 and green from 4.
                            ua.valida_giorni(gr)
                            If gr = 0 Then
                                lAbbGiorni.ForeColor = Color.DarkRed
                            Else
                                If gr < 4 Then
                                    lAbbGiorni.ForeColor = Color.Chocolate
                                Else
                                    lAbbGiorni.ForeColor = Color.Green
                                End If
                            End If
                            lAbbGiorni.Text = "Giorni residui: " & gr.ToString
                        End If

                        If ua.MaxIngressi > 0 Then
                            ' Counts today's accesses in the valido or rientro state. For example,
                            ' MaxIngressi 3 with 1 access today leaves 2 and shows in chocolate. A
                            ' count above the limit gives a negative value, which also falls in
                            ' the chocolate branch.
                            Dim ingressiOggi As Integer = ua.Accessi.Where(Function(x) (x.stato = access_state.valido Or x.stato = access_state.rientro) And x.DataOra.Date = Today).Count
                            Dim rientriValidi As Short = ua.MaxIngressi - ingressiOggi

                            If rientriValidi = 0 Then
                                lRientri.ForeColor = Color.DarkRed
                            Else
                                If rientriValidi < 4 Then
                                    lRientri.ForeColor = Color.Chocolate
                                Else
                                    lRientri.ForeColor = Color.Green
                                End If
                            End If
                            lRientri.Text = "Rientri residui oggi: " & rientriValidi.ToString
                        End If
                    End If
                Else
                    ' A negative nAbb skips every lookup and only shows the RIENTRO marker.
                    lAbbScad.ForeColor = Color.Purple
                    lAbbScad.Text = "RIENTRO"
                End If
            Catch ex As Exception
                lAbbScad.Text = ""
                lAbbGiorni.Text = ""
                lRientri.Text = ""
            End Try
            ' The photo is square, with a side equal to both label heights plus the 10 px gap, and
            ' it is placed at x 29 to the left of the text.
            pAbb.Size = New Size(lAbbScad.Height + 10 + lAbbGiorni.Height, lAbbScad.Height + 10 + lAbbGiorni.Height)
            pAbb.Location = New Point(29, 10 + march)
            lAbbScad.Location = New Point(29 + pAbb.Width + 5, 10 + march)
            march += 10 + lAbbScad.Height

            lAbbGiorni.Location = New Point(29 + pAbb.Width + 5, march)
            march += lAbbGiorni.Height

            If lAbbGiorni.Text = "" Then
                ' With no days line, the expiry label drops by half its height plus 5 so it sits
                ' centred beside the photo.
                lAbbScad.Location = New Point(lAbbScad.Location.X, lAbbScad.Location.Y + lAbbScad.Height / 2 + 5)
            End If

            ' The re-entry icon shows only when a re-entry count was written.
            pRientri.Visible = lRientri.Text.Length > 0
            march += 25
            lRientri.Font = New Font(lRientri.Font.FontFamily, fRientri * Me.Height / 532)
            pRientri.Size = New Size(lRientri.Height, lRientri.Height)
            pRientri.Location = New Point(29, 10 + march)
            lRientri.Location = New Point(29 + pRientri.Width + 5, pRientri.Location.Y + (pRientri.Height - lRientri.Height) / 2)
            march += 10 + pRientri.Height
        End If

        march += 40
        If showIscr Then
            Try
                ' Settings Cod 4 supplies the warning days for enrollment, and the certificate
                ' block reads the same value.
                Dim giorni_preavviso As Short = LeggiQueryScalar("SELECT Val3 FROM Settings WHERE Cod = 4", cn)
                lIscr.Font = New Font(lIscr.Font.FontFamily, fRientri * Me.Height / 532)

                Dim sg As String = ""
                ' The branches treat True as valid with the end date in sg, False with an empty sg
                ' as never enrolled, and False with a date as expired.
                If uu.statoIscrizione(sg) Then
                    If Today.AddDays(giorni_preavviso) > CDate(sg).Date Then
                        lIscr.Text = "Iscrizione IN SCADENZA il " & Format(CDate(sg), "dd/MM/yyyy")
                        lIscr.ForeColor = Color.Chocolate
                    Else
                        lIscr.Text = "Iscrizione VALIDA fino al " & Format(CDate(sg), "dd/MM/yyyy")
                        lIscr.ForeColor = Color.DarkGreen
                    End If
                Else
                    If sg = "" Then
                        lIscr.Text = "ATTENZIONE!" & NL & "Iscrizione non effettuata"
                        lIscr.ForeColor = Color.DarkRed
                    Else
                        lIscr.Text = "ATTENZIONE!" & NL & "Iscrizione scaduta il " & Format(CDate(sg), "dd/MM/yyyy")
                        lIscr.ForeColor = Color.DarkRed
                    End If
                End If
            Catch ex As Exception
                lIscr.Text = ""
            End Try
            pIscr.Size = New Size(lIscr.Height, lIscr.Height)
            pIscr.Location = New Point(29, 36 + march)
            lIscr.Location = New Point(29 + pIscr.Width + 5, 36 + march)
            march += 36 + lIscr.Height
        End If

        march += 40
        Dim maxCert As Date
        If showCert Then
            Try
                Dim giorni_preavviso As Short = LeggiQueryScalar("SELECT Val3 FROM Settings WHERE Cod = 4", cn)
                lCert.Font = New Font(lCert.Font.FontFamily, fIscr * Me.Height / 532)

                ' Keeps the latest DataScadenza across all rows. maxCert starts at the default
                ' Date, so the first row always replaces it.
                Dim tab As DataTable = FillFromDA("SELECT * FROM Certificati WHERE idUser = " & idUser.ToString & " ORDER BY DataScadenza", cn)
                If tab.Rows.Count > 0 Then
                    For Each r As DataRow In tab.Rows
                        Dim ds As Date = r.Item("DataScadenza")
                        If ds > maxCert Then
                            maxCert = ds
                            Dim dp As Date = r.Item("DataPresentazione")
                        End If
                    Next
                    If maxCert >= Today.Date Then
                        If Today.AddDays(giorni_preavviso) > maxCert.Date Then
                            lCert.Text = "Certificazione IN SCADENZA il " & Format(maxCert, "dd/MM/yyyy")
                            lCert.ForeColor = Color.Chocolate
                        Else
                            lCert.Text = "Certificazione VALIDA fino al " & Format(maxCert, "dd/MM/yyyy")
                            lCert.ForeColor = Color.DarkGreen
                        End If
                    Else
                        lCert.Text = "ATTENZIONE!" & vbCrLf & "Certificato scaduto il " & Format(maxCert, "dd/MM/yyyy")
                        lCert.ForeColor = Color.DarkRed
                    End If
                Else
                    lCert.Text = "ATTENZIONE!" & vbCrLf & "Presentare certificazione!"
                    lCert.ForeColor = Color.DarkRed
                End If

                ' Layout sits inside the Try, so on failure the certificate controls keep their
                ' old position while march still advances.
                pCert.Size = New Size(lCert.Height, lCert.Height)
                pCert.Location = New Point(29, 36 + march)
                lCert.Location = New Point(29 + pCert.Width + 5, 36 + march)
            Catch ex As Exception
                lCert.Text = ""
            End Try
            march += 36 + lCert.Height
        End If

        march += 40
        If showCustom Then
            Try
                pCustom.Height = 42 * Me.Height / 532
                lCustom.Font = New Font(lCustom.Font.FontFamily, fCert * Me.Height / 532)

                ' The custom line is anchored 4 px above the bottom edge, independent of march.
                pCustom.Location = New Point(pCustom.Location.X, Me.Height - 4 - pCustom.Height)

                lCustom.Text = strCustom
            Catch ex As Exception
                lCustom.Text = ""
            End Try
        End If

        ' Hiding the cover reveals the labels filled above. This and all control access run on the
        ' UI thread through Invoke.
        pictCopri.Visible = False
                  End Sub)
        ' The sleep blocks only the worker thread, so the form stays responsive while the summary
        ' is visible.
        Thread.Sleep(delay * 1000)

        ' If a newer check-in changed nUser during the sleep, that check-in's own thread restores
        ' the cover later, so this one leaves the newer summary visible.
        If nUser = idUser Then
            Me.Invoke(Sub() pictCopri.Visible = True)
        End If
    End Sub

    ''' <summary>
    ''' Loads the selected structure's logo from Folder.Img as ID.jpg onto the cover. A missing
    ''' file, a load or colour error, logos switched off or an ID of 0 or less all fall back to the
    ''' built-in background on white.
    ''' </summary>
    Friend Sub updLogo()
        If showLogo AndAlso frmMain.SEL_Strut_ID > 0 Then
            Try
                Dim pathFile As String = Folder.Img & frmMain.SEL_Strut_ID & ".jpg"
                If IO.File.Exists(pathFile) Then
                    Dim myImg As Image
                    Using fs As Stream = File.OpenRead(pathFile)
                        myImg = Image.FromStream(fs)
                    End Using
                    frmScreen1.pictCopri.BackgroundImage = myImg
                    ' An invalid hex value in bgColor throws here and lands in the fallback Catch.
                    frmScreen1.pictCopri.BackColor = System.Drawing.ColorTranslator.FromHtml("#" & bgColor)
                Else
                    frmScreen1.pictCopri.BackgroundImage = My.Resources.fondo_wellness
                    frmScreen1.pictCopri.BackColor = Color.White
                End If
            Catch ex As Exception
                frmScreen1.pictCopri.BackgroundImage = My.Resources.fondo_wellness
                frmScreen1.pictCopri.BackColor = Color.White
            End Try
        Else
            frmScreen1.pictCopri.BackgroundImage = My.Resources.fondo_wellness
            frmScreen1.pictCopri.BackColor = Color.White
        End If
    End Sub

    Private Sub frmScreen_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Escape hides the form, which keeps it available for the next summary.
        If e.KeyCode = Keys.Escape Then Me.Visible = False
    End Sub

    Private Sub frmScreen_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then
            ' Repositioning on every show places the form on the secondary monitor even after the
            ' monitor setup changes.
            Me.Bounds = GetSecondaryScreen.Bounds
        End If
    End Sub
End Class
