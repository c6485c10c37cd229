' Dialog that asks which sections (enrolment, certificate, subscriptions) to include in a PDF
' export of one member's record. The choices live in exports.ini in the report folder, under
' section "Utente". Load copies the ini values into the three properties and then into the
' checkboxes. Conferma copies the checkboxes back, saves them, and runs pdf_anagrafica on a worker
' thread with its own connection. iscritto must be set before Conferma is clicked.
Imports CModule
Imports System.Data.SQLite

Public Class dlgExportAnagrafiche
    Public iscritto As ia_user
    Private Inipath As String = String.Format("{0}\exports.ini", Folder.Report)

    ''' <summary>
    ''' Stays True until Conferma completes the export, so closing any other way gives Cancel.
    ''' </summary>
    Private annullato As Boolean = True

    Private Sub dlgExportAnagrafiche_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Me.Icon = APP.Icon
        LoadFromIni()
        ckb_iscrizione.Checked = StampaIscrizione
        ckb_certificato.Checked = StampaCertificato
        ckb_abbonamenti.Checked = StampaAbbonamenti
    End Sub

    Public Property StampaIscrizione As Boolean
    Public Property StampaCertificato As Boolean
    Public Property StampaAbbonamenti As Boolean

    Private Sub LoadFromIni()
        ' A missing key reads as True. SaveToIni writes CStr(Boolean), which CBool converts back.
        StampaIscrizione = CBool(Ini.Read("Utente", "Iscrizione", True, Inipath))
        StampaCertificato = CBool(Ini.Read("Utente", "Certificato", True, Inipath))
        StampaAbbonamenti = CBool(Ini.Read("Utente", "Abbonamenti", True, Inipath))
    End Sub

    Private Sub SaveToIni()
        Ini.Write("Utente", "Iscrizione", CStr(StampaIscrizione), Inipath)
        Ini.Write("Utente", "Certificato", CStr(StampaCertificato), Inipath)
        Ini.Write("Utente", "Abbonamenti", CStr(StampaAbbonamenti), Inipath)
    End Sub

    Private Async Sub Conferma_Click(sender As Object, e As System.EventArgs) Handles Conferma.Click
        StampaIscrizione = ckb_iscrizione.Checked
        StampaCertificato = ckb_certificato.Checked
        StampaAbbonamenti = ckb_abbonamenti.Checked
        ' Saved before the export runs, so the choices persist even if the export fails.
        SaveToIni()

        ' Blocks a second click from starting a concurrent export while this one runs.
        Conferma.Enabled = False
        Dim tAz As Task
        tAz = Task.Run(Sub()
                           ' The connection is opened and disposed on the worker thread, not
                           ' shared with the UI.
                           Using CN As SQLiteConnection = NewCN()
                               ' A null iscritto faults the task, and the exception is raised
                               ' again at Await and shown.
                               pdf_anagrafica(CN, iscritto.id, StampaIscrizione, StampaCertificato, StampaAbbonamenti)
                           End Using
                       End Sub)

        ' The UI stays responsive while the PDF is built. OK is returned only once it is done;
        ' a failure is reported and the dialog stays open.
        Try
            Await tAz
        Catch ex As Exception
            Conferma.Enabled = True
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try
        annullato = False
        ' Setting DialogResult closes the modal dialog. FormClosing then keeps it OK.
        DialogResult = DialogResult.OK
    End Sub

    Private Sub dlgExportAnagrafiche_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Runs on every close and overwrites any DialogResult, so the title-bar close or Esc gives
        ' Cancel.
        If Not annullato Then
            DialogResult = DialogResult.OK
        Else
            DialogResult = DialogResult.Cancel
        End If
    End Sub
End Class
