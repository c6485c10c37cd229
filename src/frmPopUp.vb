' Shows a popup card at the bottom-right of the primary screen with a member's photo, name,
' subscription, enrollment, certificate and access-point details, then hides it after a set time.
' avviaPopUp stores the three IDs and starts bgPopUp. That worker marshals popolaPopUp onto the UI
' thread, which fills and colours the labels, sets delayClose from durataMax and makes frmPopUp1
' visible. bgChiudi, started at load, counts delayClose down every 250 ms and hides the form when
' it runs out. When all three IDs are zero, a fixed sample card is shown instead of database data.
Imports System.Data.SQLite
Imports System.Threading

Public Class frmPopUp

    ''' <summary>
    ''' These are written by avviaPopUp and read by popolaPopUp; all three at zero selects the
    ''' sample card.
    ''' </summary>
    Friend nUser As Integer
    Friend nTerm As Integer
    Friend nAbb As Integer
    ''' <summary>
    ''' Each show flag sets the visibility of its labels and also decides whether that section's
    ''' data is queried at all.
    ''' </summary>
    Friend showFoto As Boolean = True
    Friend showNome As Boolean = True
    Friend showAbb As Boolean = True
    Friend showIscr As Boolean = True
    Friend showCert As Boolean = True
    Friend showTerm As Boolean = True
    Friend ritardoMax As Integer = 10
    ''' <summary>
    ''' Seconds the popup stays up; popolaPopUp multiplies it by 1000, so 4 gives 4000 ms, about 16
    ''' ticks of bgChiudi.
    ''' </summary>
    Friend durataMax As Integer = 4

    ''' <summary>
    ''' Milliseconds left before auto-hide; set on the UI thread and decremented by bgChiudi, with
    ''' 250 or less triggering the hide while the form is visible.
    ''' </summary>
    Private delayClose As Integer = 0

    Private Sub frmPopUp_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' x starts at the working area's right edge, so the form begins just off-screen; y aligns
        ' its bottom with the working area.
        Dim x As Integer = Screen.PrimaryScreen.WorkingArea.Width
        Dim y As Integer = Screen.PrimaryScreen.WorkingArea.Height - Me.Height

        ' Slides left one pixel per pass until the form's right edge meets the working area's
        ' edge, e.g. a width of 1920 and a form 400 wide end at x = 1520.
        Do Until x = (Screen.PrimaryScreen.WorkingArea.Width - Me.Width)
            x -= 1
            Me.Location = New Point(x, y)
        Loop

        ' The closing loop is started only here, once per form load.
        bgChiudi.RunWorkerAsync()
    End Sub

    Friend Sub avviaPopUp(Optional intUser As Integer = 0, Optional intTerm As Integer = 0, Optional intAbb As Integer = 0)
        nUser = intUser
        nTerm = intTerm
        nAbb = intAbb
        ' RunWorkerAsync throws if the worker is still busy, so a request arriving while the
        ' previous one is being filled is dropped.
        Try
            bgPopUp.RunWorkerAsync()
        Catch ex As Exception
            If DEBUG Then MessageBox.Show("DEBUG: " & ex.Message, "bgPopUp in errore!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub popolaPopUp()
        ' The Using block owns the connection's lifetime; the overload below does all the work on
        ' it.
        Using cn As SQLiteConnection = NewCN()
            popolaPopUp(cn)
        End Using
    End Sub

    Private Sub popolaPopUp(ByRef cn As SQLiteConnection)
        Dim intUser As Integer = nUser
        Dim intTerm As Integer = nTerm
        Dim intAbb As Integer = nAbb

        ' Built before any branch; only the enrollment section below uses it.
        Dim oUser As New ia_user(cn, nUser)
        ' Cleared first so a previous member's photo never stays when the new file is missing.
        pFoto.Image = Nothing
        pFoto.Visible = showFoto

        lNome.Visible = showNome

        lAbb.Visible = showAbb
        lAbbData.Visible = showAbb

        lIscr.Visible = showIscr
        lIscrData.Visible = showIscr

        lCert.Visible = showCert
        lCertData.Visible = showCert

        lTerm.Visible = showTerm

        ' Blanking every label first means a failed or skipped section shows nothing rather than
        ' the previous member's data.
        lNome.Text = ""
        lAbb.Text = ""
        lAbbData.Text = ""
        lIscr.Text = ""
        lIscrData.Text = ""
        lCert.Text = ""
        lCertData.Text = ""
        lTerm.Text = ""

        If intUser = 0 And intAbb = 0 And intTerm = 0 Then
            lNome.Text = "COGNOME NOME"

            lAbb.Text = "Abbonamento 'Prova'"
            lAbbData.Text = "valido fino al 01/01/2099"

            lIscr.Text = "Iscrizione VALIDA"
            lIscr.ForeColor = Color.DarkGreen
            lIscrData.Text = "fino al 01/01/2099"
            lIscrData.ForeColor = Color.DarkGreen

            lCert.Text = "Certificazione VALIDA"
            lCert.ForeColor = Color.DarkGreen
            lCertData.Text = "fino al 01/01/2099"
            lCertData.ForeColor = Color.DarkGreen

            lTerm.Text = "Accesso su INGRESSO PRINCIPALE"
        Else

            If showFoto Then
                Try
                    ' Per-user path, e.g. ID 12 gives Folder.Iscritti & "12\Pic\foto.bmp"; a
                    ' missing file or load error leaves the picture empty.
                    Dim strFile As String = Folder.Iscritti & intUser.ToString & "\Pic\foto.bmp"
                    If IO.File.Exists(strFile) Then
                        pFoto.Image = New Bitmap(strFile)
                    End If
                Catch ex As Exception

                End Try
            End If

            If showNome Then
                'Nome Cognome
                Try
                    Dim sql As String = "SELECT Cognome || ' ' || Nome AS NomeUtente FROM Utenti WHERE ID = " & intUser.ToString
                    lNome.Text = LeggiQueryScalar(sql, cn).ToString.ToUpper
                Catch ex As Exception
                    lNome.Text = ""
                End Try
            End If

            ' A positive intAbb is a Link_UserAbb row ID, a negative one shows "RIENTRO" with no
            ' date, and zero skips the section.
            If showAbb And intAbb <> 0 Then
                Try
                    If intAbb > 0 Then
                        Dim sql As String = String.Format("SELECT Link_UserAbb.DataFine, Abbonamenti.Descrizione 
                                    FROM Link_UserAbb INNER JOIN Abbonamenti ON Link_UserAbb.idAbb = Abbonamenti.ID 
                                    WHERE Link_UserAbb.ID = {0} LIMIT 1", intAbb.ToString)
                        Dim dtAbb As DataTable = FillFromDA(sql, cn)
                        ' An empty result makes Rows(0) throw, which the Catch turns into blank
                        ' labels.
                        Dim drAbb As DataRow = dtAbb.Rows(0)

                        lAbb.Text = "Abbonamento '" & drAbb("Descrizione").ToString & "'"
                        lAbbData.Text = "valido fino al " & Format(CDate(drAbb("DataFine").ToString), "dd/MM/yyyy")

                        dtAbb.Dispose()
                    Else
                        lAbb.Text = "RIENTRO"
                    End If
                Catch ex As Exception
                    lAbb.Text = ""
                    lAbbData.Text = ""
                End Try
            End If

            If showIscr Then
                'Iscrizione
                Try
                    Dim strRetVal As String = ""
                    ' A True result means valid until the date in strRetVal; with False, an empty
                    ' strRetVal means no enrollment and a non-empty one is the expiry date.
                    If oUser.statoIscrizione(strRetVal) Then
                        lIscr.Text = "Iscrizione VALIDA"
                        lIscr.ForeColor = Color.DarkGreen
                        lIscrData.Text = "fino al " & Format(CDate(strRetVal), "dd/MM/yyyy")
                        lIscrData.ForeColor = Color.DarkGreen
                    Else
                        If strRetVal = "" Then
                            lIscr.Text = "Iscrizione ASSENTE"
                            lIscr.ForeColor = Color.Brown
                            lIscrData.Text = ""
                        Else
                            lIscr.Text = "Iscrizione NON VALIDA"
                            lIscr.ForeColor = Color.DarkRed
                            lIscrData.Text = "scaduta il " & Format(CDate(strRetVal), "dd/MM/yyyy")
                            lIscrData.ForeColor = Color.DarkRed
                        End If
                    End If

                Catch ex As Exception
                    lIscr.Text = ""
                    lIscrData.Text = ""
                End Try
            End If

            If showCert Then
                'Certificato
                Try
                    Dim sql As String

                    sql = String.Format("SELECT * FROM Certificati WHERE idUser = {0} ORDER BY DataScadenza",
                                        intUser.ToString)
                    Dim dtCert As DataTable = FillFromDA(sql, cn)

                    If dtCert.Rows.Count > 0 Then
                        Dim dScad As Date
                        Dim datMaxScad As Date
                        Dim datMaxPres As Date
                        ' Keeps the row with the latest DataScadenza. datMaxScad starts at
                        ' Date.MinValue, so the first row always replaces it; expiries of
                        ' 01/05/2023 and 10/03/2024 give 10/03/2024.
                        For Each r As DataRow In dtCert.Rows
                            dScad = CDate(r("DataScadenza"))
                            If dScad > datMaxScad Then
                                datMaxScad = dScad
                                datMaxPres = CDate(r("DataPresentazione"))
                            End If
                        Next

                        dtCert.Dispose()

                        ' A certificate expiring today still counts as valid.
                        If datMaxScad >= Today.Date Then
                            lCert.Text = "Certificazione VALIDA"
                            lCert.ForeColor = Color.DarkGreen
                            lCertData.Text = "fino al " & Format(datMaxScad, "dd/MM/yyyy")
                            lCertData.ForeColor = Color.DarkGreen
                        Else
                            lCert.Text = "Certificazione NON VALIDA"
                            lCert.ForeColor = Color.DarkRed
                            lCertData.Text = "scaduta il " & Format(datMaxScad, "dd/MM/yyyy")
                            lCertData.ForeColor = Color.DarkRed
                        End If

                    Else
                        lCert.Text = "Certificazione ASSENTE"
                        lCert.ForeColor = Color.Brown
                        lCertData.Text = ""
                    End If


                Catch ex As Exception
                    lCert.Text = ""
                    lCertData.Text = ""
                End Try
            End If

            If showTerm Then
                'Terminale
                Try
                    Dim sql As String = String.Format("SELECT Descrizione FROM Lettori WHERE ID = {0} LIMIT 1", intTerm.ToString)
                    lTerm.Text = "Accesso su " & LeggiQueryScalar(sql, cn).ToString.ToUpper
                Catch ex As Exception
                    lTerm.Text = ""
                End Try
            End If
        End If ' FINE utente, abb e term presenti e validi 

        ' Restarts the countdown, so a new popup extends the display even if the previous one was
        ' about to close.
        delayClose = durataMax * 1000

        frmPopUp1.Visible = True
        frmPopUp1.Refresh()
        frmPopUp1.Activate()
    End Sub

    Private Sub bgPopup_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgPopUp.DoWork
        ' Invoke runs the fill on the UI thread because it touches controls; this worker blocks
        ' until it finishes.
        Me.Invoke(Sub() popolaPopUp())
    End Sub

    Private Sub bgChiudi_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgChiudi.DoWork
        Dim intsleep As Integer = 250
        Do
            Try
                ' Checked once per 250 ms tick, so the hide happens within one tick of the
                ' countdown running out.
                If delayClose <= 250 AndAlso Me.Visible Then
                    Me.Invoke(Sub() pFoto.Image = Nothing)
                    AnimateWindow(Me.Handle, 250, &H90000)

                    Me.Invoke(Sub() Me.Visible = False)
                    ' Reset here, then dropped below zero by the decrement, so the form is not
                    ' hidden again until a new popup sets delayClose.
                    delayClose = 0
                End If
            Catch ex As Exception
                delayClose = 0
            End Try

            ' The loop has no exit and keeps decrementing even while the form is hidden.
            delayClose -= intsleep
            Thread.Sleep(intsleep)
        Loop
    End Sub
End Class
