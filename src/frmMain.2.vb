' Starts the main form and fills its list views from the SQLite database. Load_Main_Sub runs a
' fixed sequence: initialisation, a server version check, a licence check against registry values,
' then one shared connection that upgrades the schema and loads settings, devices, structures and
' the settings of the hidden dual-screen and pop-up forms, and finally the device-monitoring
' thread and USB notification. Each popola routine has one overload that opens its own connection
' and one that takes an open connection. The connection-taking overloads clear their list, reset
' the matching SEL_..._ID field to 0, rebuild the items and reselect an item when given an ID.
Imports System
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports System.Threading
Imports System.Data.SQLite
Imports System.Text
Imports System.Linq
Imports ToolKit

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' These fields hold the ID of the item selected in each list, and 0 means no selection. The
    ''' subscription, discipline and reader loaders set their field back to 0 before rebuilding.
    ''' </summary>
    Friend SEL_Abb_ID As Integer = 0
    Friend SEL_Disc_ID As Integer = 0
    Friend SEL_Term_ID As Integer = 0
    Friend SEL_Strut_ID As Integer = 0

    Friend forzaRefresh_Pag As Boolean = False
    Friend forzaRefresh_Cert As Boolean = False
    Friend forzaRefresh_Abb As Boolean = False
    Friend forzaRefresh_Term As Boolean = False
    Friend forzaRefresh_Oggi As Boolean = False
    Friend forzaRefresh_Accessi As Boolean = False
    Friend forzaRefresh_Utenti As Boolean = False
    Friend forzaBackupFP_Term As Integer = 0
    Friend showPopUp As Boolean = True
    Friend tmp_aproID As Integer = 0
    Friend tmp_stoSyncUtenti As Boolean = False
    Dim StartFindUbio As Boolean = False

    Private mut As New Mutex

    ''' <summary>
    ''' Any exception thrown anywhere in Load_Main_Sub, including the pop-up settings read, lands in
    ''' this Catch. The log path is passed as new_tmp.
    ''' </summary>
    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim log_file = String.Format("{0}\logs.txt", My.Application.Info.DirectoryPath)
        Try

            Load_Main_Sub(log_file)

        Catch ex As Exception
            ' End stops the process at once, so no FormClosing or Closed events run.
            MessageBox.Show(String.Format("Avvio di lanneVex Wellness fallito{0}{1}Scaricare un installer aggiornato e ritentare l'installazione", NL, NL), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End
        End Try
    End Sub


    Public Sub Load_Main_Sub(Optional new_tmp As String = "")
        Dim tmp As String = ""

        ' The title is built up in order: version here, then the AZIENDA name, the demo suffix and
        ' the debug suffix further down.
        Me.Text &= " v" & APP.GetVersion
        Control.CheckForIllegalCrossThreadCalls = False

        ' When initialisation fails, the form closes and none of the later steps run.
        If Not Inizializza() Then
            Me.Close()
            Return
        End If

        ' GetVersion(True) returns an integer so it can be compared with the number the server
        ' replies with.
        Dim tmp_versione As Integer = APP.GetVersion(True)
        Dim tmp_versionDB = 0

        'controllo aggiornamenti
        Try
            ' The request carries the app code and the machine name. A failed call or a
            ' non-numeric reply leaves tmp_versionDB at 0, so the comparison below is false and
            ' startup carries on. For example, a reply of "105" against a local 104 triggers the
            ' prompt.
            Dim upd As New sr_generic_request("version_check")
            With upd
                .params("app_cod") = APP.cod
                .params("pc_name") = System.Environment.MachineName
            End With
            tmp = upd.go(ts_WebActivator)

            If IsNumeric(tmp) Then tmp_versionDB = CInt(tmp)

        Catch ex As Exception

        End Try

        If tmp_versionDB > tmp_versione Then
            If MessageBox.Show(String.Format("Una nuova versione del software è disponibile.{0}{1}Si desidera effettuare il download dell'aggiornamento?", NL, NL), "lanneVex Wellness", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                ' After opening the update page in the default browser, the program ends, whatever
                ' the page does.
                System.Diagnostics.Process.Start("https://service.example/update/")
                End
            End If
        End If

        Dim chiaveTrovata = False
        Dim msg = ""

        Try
            ' CreateSubKey makes sure the key exists, and it is then reopened writable because the
            ' "2" case below writes Token. Any registry exception is caught and leaves
            ' chiaveTrovata False.
            RegPath = My.Computer.Registry.LocalMachine.CreateSubKey("SOFTWARE\Microsoft\IAW\V1", RegistryKeyPermissionCheck.Default)
            RegPath = My.Computer.Registry.LocalMachine.OpenSubKey("Software\Microsoft\IAW\V1", True)

            ' All three values must be present. Otherwise TOKEN, SERIAL and AZIENDA keep the
            ' values they already had.
            If Not RegPath.GetValue("Token") Is Nothing And Not RegPath.GetValue("Key") Is Nothing And Not RegPath.GetValue("rs") Is Nothing Then
                TOKEN = RegPath.GetValue("Token")
                SERIAL = cryptNum(RegPath.GetValue("Key"))
                AZIENDA = cryptStr(RegPath.GetValue("rs"), True)
            End If

            ' The server recheck runs only when all three strings are non-empty. Replies of ""
            ' (server unreachable) and "1" are accepted. "2" stores "0" as the token. Any other
            ' reply longer than one character is accepted, and other single-character codes leave
            ' chiaveTrovata False.
            If TOKEN.Length > 0 And SERIAL.Length > 0 And AZIENDA.Length > 0 Then
                'ricontrolla chiave
                tmp = APP.CheckKeyAndToken()
                Select Case tmp.ToString
                    Case "" 'server non disponibile, token sconosciuto
                        chiaveTrovata = True
                    Case "1" ' OK
                        chiaveTrovata = True
                    Case "2" ' token non valido
                        RegPath.SetValue("Token", "0")
                        TOKEN = "0"
                    Case Else  'altri errori rilevati dal server
                        If tmp.ToString.Length > 1 Then chiaveTrovata = True
                End Select
            End If
            RegPath.Close()

        Catch ex As Exception
            chiaveTrovata = False
        End Try

        ' A token of "0" may come from the "2" reply or from a value already stored in the
        ' registry. Either way it forces the licence dialog with an explanatory message.
        If TOKEN = "0" Then
            msg = "La licenza registrata non è abilitata all'uso su questa macchina."
            chiaveTrovata = False
        End If


        ' frmInit is modal. Startup continues after it closes, and its outcome is not checked
        ' here.
        If Not chiaveTrovata Then
            'frmInit vale sia per fase di primo avvio sia per rinnovo licenza
            frmInit1 = New frmInit
            frmInit1.strLicenza = msg
            frmInit1.ShowDialog()
        End If

        ' The Italian culture is set here, before the monitor thread is created, because that
        ' thread copies the current culture.
        Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.GetCultureInfo("it-IT")

        If AZIENDA.Length > 0 Then
            Me.Text &= " - " & AZIENDA
        End If

        If APP.Demo Then Me.Text &= " (VERSIONE DIMOSTRATVA)"

        If DEBUG Then Me.Text &= " [DEBUG ON]"

        ' A single connection serves every database step of startup. A failed schema update ends
        ' the process before any settings are read.
        Using cn As SQLiteConnection = NewCN()
            Dim strQ As String


            If APP.Database.dbUpdate(cn) = False Then End

            APP.Settings.Load(cn)

            leggiSet_AdmPanel()

            'controllo pwd avvio
            If Not checkPwd(adm_pwd_avvio) Then End

            GetGlobalDevices(cn)

            popolaStrutture(cn)

            valuta.Load()


            'dual screen
            frmScreen1 = New frmScreen
            ' Show followed by Visible = False creates the form and its handle but keeps it
            ' hidden. The pop-up form below uses the same pattern.
            frmScreen1.Show()
            frmScreen1.Visible = False

            ' In the Cod 7 row, Val1 is read character by character: positions 0 to 6 feed attivo,
            ' showUser, showAbb, showIscr, showCert, showCustom and showLogo. If Val1 has fewer
            ' than seven characters, Substring throws and the Catch rewrites the row. If no row
            ' exists, frmScreen1 keeps its own defaults and nothing is written.
            strQ = "SELECT * FROM Settings WHERE Cod = 7 LIMIT 1"

            With New SQLiteDataAdapter(strQ, cn)
                Dim dt = .FillAndDispose

                If dt.Rows.Count = 1 Then
                    Try
                        With dt.Rows(0)
                            frmScreen1.attivo = .Item("Val1").ToString.Substring(0, 1).ToBool
                            frmScreen1.showUser = .Item("Val1").ToString.Substring(1, 1).ToBool
                            frmScreen1.showAbb = .Item("Val1").ToString.Substring(2, 1).ToBool
                            frmScreen1.showIscr = .Item("Val1").ToString.Substring(3, 1).ToBool
                            frmScreen1.showCert = .Item("Val1").ToString.Substring(4, 1).ToBool
                            frmScreen1.showCustom = .Item("Val1").ToString.Substring(5, 1).ToBool
                            frmScreen1.showLogo = .Item("Val1").ToString.Substring(6, 1).ToBool
                            frmScreen1.delay = CInt(.Item("Val2"))
                            frmScreen1.mainTerm = .Item("Val3")
                            frmScreen1.strMessaggio = .Item("Val4").ToString
                            frmScreen1.strCustom = .Item("Val5").ToString
                            frmScreen1.bgColor = .Item("Val6").ToString
                            frmScreen1.updLogo()
                        End With
                    Catch ex As Exception
                        ' The unreadable row is replaced by the defaults, 4 for delay and 0 for
                        ' mainTerm. A failed write ends the program.
                        Dim abb_str3 As String = "DELETE FROM Settings WHERE Cod = 7; INSERT INTO Settings VALUES (7, 'DualScreen', '1111100000000000', '4', '0', 'Ciao, <nome>!', '', '', '', '', '')"

                        If Not ScriviQuery(abb_str3, cn) Then
                            End
                        End If
                    End Try
                End If
            End With

            'pop-up
            frmPopUp1 = New frmPopUp
            frmPopUp1.Show()
            frmPopUp1.Visible = False

            ' The Cod 1 row maps Val2 to Val6 to display flags, and Val7 and Val8 to ritardoMax
            ' and durataMax. No local handler guards these reads, so a bad value reaches
            ' frmMain_Load's Catch and ends the program. When the row is missing, the default is
            ' inserted but not read back, so frmPopUp1 keeps its own defaults for this session.
            strQ = "SELECT * FROM Settings WHERE Cod = 1 LIMIT 1"

            With New SQLiteDataAdapter(strQ, cn)
                Dim dt = .FillAndDispose

                If dt.Rows.Count = 1 Then
                    With dt.Rows(0)
                        frmPopUp1.showNome = .Item("Val2").ToString.ToBool
                        frmPopUp1.showAbb = .Item("Val3").ToString.ToBool
                        frmPopUp1.showIscr = .Item("Val4").ToString.ToBool
                        frmPopUp1.showCert = .Item("Val5").ToString.ToBool
                        frmPopUp1.showTerm = .Item("Val6").ToString.ToBool
                        frmPopUp1.ritardoMax = .Item("Val7")
                        frmPopUp1.durataMax = .Item("Val8")
                    End With
                Else
                    Dim abb_str2 As String = "INSERT INTO Settings VALUES (1, 'PopUp', '1', '1', '1', '1', '1', '1','10','4','')"

                    If Not ScriviQuery(abb_str2, cn) Then
                        End
                    End If
                End If
            End With

            ' The extra group is shown only in debug mode.
            groupStrExtra.Visible = DEBUG

        End Using

        ' When BLOCCA_TH is set, no monitor thread starts. IsBackground lets the process exit
        ' without waiting for it.
        If Not BLOCCA_TH Then
            'hilo monitoraggio periferiche
            thCheckAll = New Thread(AddressOf checkAll)
            thCheckAll.CurrentCulture = Thread.CurrentThread.CurrentCulture

            thCheckAll.IsBackground = True
            thCheckAll.Start()
        End If

        ' Registering the window handle lets the form receive device-change messages.
        ' Ubio_CheckPlugged then handles a device that was already connected at startup.
        CModule.UsbNotification.RegisterUsbDeviceNotification(Me.Handle)
        Ubio_CheckPlugged()

        If Me.Cursor <> Cursors.Default Then Me.Cursor = Cursors.Default


    End Sub


    ''' <summary>
    ''' Each header's Tag holds its base caption, and the currency is appended to the Tag rather
    ''' than to the current Text. A Tag of "Importo " with currency "€" gives "Importo €" on every
    ''' call, never "Importo €€".
    ''' </summary>
    Public Sub popolaValuta()
        Dim tmp_valuta As String = valuta.Selected

        col_gMainPag_importo.Text = String.Format("{0}{1}", col_gMainPag_importo.Tag.ToString, tmp_valuta)
        col_gMainPag_alsaldo.Text = String.Format("{0}{1}", col_gMainPag_alsaldo.Tag.ToString, tmp_valuta)
        colUserAbb_pagato.Text = String.Format("{0}{1}", colUserAbb_pagato.Tag.ToString, tmp_valuta)
        labAbbDiscValuta.Text = String.Format("{0}{1}", labAbbDiscValuta.Tag.ToString, tmp_valuta)
    End Sub



    ''' <summary>
    ''' This overload opens a connection and disposes it after the rebuild.
    ''' </summary>
    Private Sub popolaAbbonamenti(Optional ByVal nAbb As Integer = 0)
        Using cn As SQLiteConnection = NewCN()
            popolaAbbonamenti(cn, nAbb)
        End Using
    End Sub

    ''' <summary>
    ''' Rows with Stato 2 are always excluded, and an unchecked archive box also limits the list to
    ''' Stato 1. Ordering by Stato DESC puts Stato 1 rows first. Rows with Stato 0 are drawn dim
    ''' gray with image 15. Each row runs two extra queries, one for its discipline count and one
    ''' for its user count.
    ''' </summary>
    Private Sub popolaAbbonamenti(ByRef cn As SQLiteConnection, Optional ByVal nAbb As Integer = 0)
        Dim tmp_cont As String
        Dim tmp_sta As String = ""
        Dim items As New List(Of ListViewItem)

        nascondi("abb")

        listAbbonamenti.Items.Clear()
        listAbbonamenti.Enabled = True
        Cb_mostra_archiviati.Enabled = True

        ' The ID to reselect arrives in nAbb, so clearing the field here does not lose it.
        SEL_Abb_ID = 0

        Dim sb As New StringBuilder("SELECT * FROM Abbonamenti WHERE Stato <> 2")

        If Not Cb_mostra_archiviati.Checked Then
            sb.Append(" AND Stato = 1")
        End If

        sb.Append(" ORDER BY Stato DESC, Descrizione")

        For Each rg As DataRow In FillFromDA(sb.ToString, cn).Rows

            Dim g As New ListViewItem
            Dim fontColor As Color = Color.Black
            Dim iAttivo As Boolean = (rg("Stato") = 0)

            If iAttivo Then
                fontColor = Color.DimGray
                g.ImageIndex = 15
            Else
                g.ImageIndex = 1
            End If

            g.UseItemStyleForSubItems = False
            g.ForeColor = fontColor

            g.Name = rg("ID")
            g.Text = ""

            g.SubItems.Add(rg("ID").ToString, fontColor, g.BackColor, Control.DefaultFont)
            g.SubItems.Add(String.Format("{0}", rg("Descrizione").ToString), fontColor, g.BackColor, Control.DefaultFont)

            'conteggio discipline
            g.SubItems.Add(contaDiscipline(rg("ID")), fontColor, g.BackColor, Control.DefaultFont)

            'conteggio utenti
            tmp_cont = LeggiQueryScalar(String.Format("SELECT COUNT(*) FROM (SELECT DISTINCT Link_UserAbb.idUser " & vbCrLf &
                                                      "                                                        FROM Link_UserAbb INNER JOIN Utenti ON Link_UserAbb.idUser = Utenti.ID " & vbCrLf &
                                                      "                                                        WHERE Link_UserAbb.Stato IN (1,3) AND Utenti.Stato <> 2 AND idAbb = {0})", rg("ID").ToString), cn)

            ' tmp_cont counts distinct users with a link in Stato 1 or 3 whose user record is not
            ' Stato 2. A user linked twice to the same subscription counts once.
            g.SubItems.Add(tmp_cont, fontColor, g.BackColor, Control.DefaultFont)

            ' A Bloccato value of 0 shows "Attivo" in green and 1 shows "Bloccato" in orange; any
            ' other value is shown raw. Stato 0 rows keep the dim gray for this column too.
            Select Case CInt(rg("Bloccato"))
                Case 0
                    tmp_sta = "Attivo"
                    g.SubItems.Add(tmp_sta, If(iAttivo, fontColor, Color.DarkGreen), g.BackColor, Control.DefaultFont)
                Case 1
                    tmp_sta = "Bloccato"
                    g.SubItems.Add(tmp_sta, If(iAttivo, fontColor, Color.DarkOrange), g.BackColor, Control.DefaultFont)
                Case Else
                    g.SubItems.Add(rg("Bloccato").ToString, fontColor, g.BackColor, Control.DefaultFont)
            End Select

            items.Add(g)

        Next

        listAbbonamenti.AddListAndDispose(items)

        ' nAbb 0 means no reselection. The loop stops at the first item whose Name matches the ID.
        If nAbb > 0 And listAbbonamenti.Items.Count > 0 Then
            For x As Integer = 0 To listAbbonamenti.Items.Count - 1
                If listAbbonamenti.Items.Item(x).Name = nAbb Then
                    listAbbonamenti.Items.Item(x).Selected = True
                    Exit For
                End If
            Next
        End If

        listAbbonamenti.SortByColumn()
    End Sub


    Private Sub Cb_mostra_archiviati_CheckedChanged(sender As Object, e As EventArgs) Handles Cb_mostra_archiviati.CheckedChanged
        ' SEL_Abb_ID is passed by value before popolaAbbonamenti resets it, so the selected
        ' subscription is selected again after the list is reloaded with or without archived rows.
        popolaAbbonamenti(SEL_Abb_ID)
    End Sub

    Friend Sub popolaUtenti(Optional user As ia_user = Nothing)
        Using cn As SQLiteConnection = NewCN()
            popolaUtenti(cn, user)
        End Using
    End Sub

    ''' <summary>
    ''' The list shows every user not in Stato 2 that matches the search box. The label shows how
    ''' many matched against the total of non-deleted users, for example "12 di 340". The passed
    ''' connection is closed here after the fill, so callers get it back closed.
    ''' </summary>
    Friend Sub popolaUtenti(ByRef cn As SQLiteConnection, Optional user As ia_user = Nothing)
        Dim sw As New Stopwatch
        sw.Start()

        nascondi("user")

        listUtenti.Items.Clear()
        listUtenti.Enabled = True

        SEL_Utente = Nothing

        lIscrTot.Text = " ... "
        lIscrTot.Refresh()

        Dim nItems As Integer = 0
        Dim nTotUtenti As Integer = 0

        nTotUtenti = LeggiQueryScalar("SELECT COUNT(ID) FROM Utenti WHERE Stato <> 2", cn)

        Dim strQ As String = "SELECT * FROM Utenti WHERE STATO <> 2"
        Dim paramsList As New List(Of Object)

        Dim cerca As String = Trim(txUtenti_Cerca.Text)

        ' A ten-digit numeric search is converted to a number and back, which drops leading zeros.
        ' For example, "0000012345" becomes "12345" before the LIKE match.
        If cerca.Length = 10 AndAlso IsNumeric(cerca) AndAlso CLng(cerca) > 0 Then
            Dim tmp_id As Long = CLng(cerca)
            cerca = tmp_id.ToString
        End If

        If cerca.Length > 0 Then
            ' The same search text is matched as a substring of "Cognome Nome", of Email and of
            ' Card.
            strQ = strQ & " AND (Cognome || ' ' || Nome LIKE '%' || @cerca || '%' OR Email LIKE '%' || @cerca || '%' OR Card LIKE '%' || @cerca || '%')"
            paramsList.Add(cerca)
        End If

        If rIscrOrdNome.Checked Then
            strQ = strQ & " ORDER BY Cognome,Nome,ID"
        Else
            strQ = strQ & " ORDER BY ID,Cognome,Nome"
        End If

        listUtenti.BeginUpdate()

        Dim items As New List(Of ListViewItem)

        Dim dt = FillFromDA(strQ, cn, paramsList)
        ' Closing the connection right after the fill means the row loop below does no database
        ' work.
        cn.Close()

        For Each rg As DataRow In dt.Rows
            Dim g As New ListViewItem

            g.UseItemStyleForSubItems = False
            g.Name = rg("ID")
            g.Text = ""
            g.SubItems.Add(rg("ID").ToString)
            g.SubItems.Add(rg("Cognome").ToString & " " & rg("Nome").ToString)
            ' Stato 0 means blocked and 1 means active; any other value is shown raw in the
            ' default colour.
            Select Case rg("Stato")
                Case 0
                    g.SubItems.Add("Bloccato", Color.DarkOrange, g.BackColor, g.Font)
                Case 1
                    g.SubItems.Add("Attivo", Color.DarkGreen, g.BackColor, g.Font)
                Case Else
                    g.SubItems.Add(rg("Stato").ToString, g.ForeColor, g.BackColor, g.Font)
            End Select

            ' The image index follows the Sesso column: 1 for "m", 2 for "f" and 0 for anything
            ' else or empty.
            Select Case rg("Sesso").ToString.ToLower
                Case "m"
                    g.ImageIndex = 1 'maschio
                Case "f"
                    g.ImageIndex = 2 'femmina
                Case Else
                    g.ImageIndex = 0
            End Select

            ' The user passed in is selected when its id matches, and that item is scrolled into
            ' view after the list is added.
            If user IsNot Nothing AndAlso user.id > 0 AndAlso g.Name = user.id Then g.Selected = True

            items.Add(g)
        Next

        nItems = items.Count

        listUtenti.AddListAndDispose(items)

        If listUtenti.SelectedItems.Count = 1 Then
            listUtenti.SelectedItems(0).EnsureVisible()
        End If

        listUtenti.EndUpdate()

        ' items.Count is read here, after AddListAndDispose has run.
        lIscrTot.Text = items.Count.ToString & " di " & nTotUtenti.ToString
        lIscrTot.Refresh()

        sw.Stop()
        Console.WriteLine(String.Format("Lista generata per {0} utenti, elapsed time: {1} millisec", nItems, sw.ElapsedMilliseconds))
        items = Nothing
    End Sub


    Private Sub popolaDiscipline(Optional ByVal nDisc As Integer = 0)
        Using cn As SQLiteConnection = NewCN()
            popolaDiscipline(cn, nDisc)
        End Using
    End Sub


    ''' <summary>
    ''' Every discipline not in Stato 2 is shown with no ORDER BY, so the order is whatever the
    ''' database returns. The Ico column is used directly as an index into listaIco.
    ''' </summary>
    Private Sub popolaDiscipline(ByRef cn As SQLiteConnection, Optional ByVal nDisc As Integer = 0)
        nascondi("disc")

        listDiscipline.Items.Clear()
        listDiscipline.Enabled = True

        SEL_Disc_ID = 0

        listDiscipline.LargeImageList = listaIco
        Dim dt = FillFromDA("SELECT * FROM Discipline WHERE Stato <> 2", cn)

        For Each rg As DataRow In dt.Rows
            Dim g As New ListViewItem

            g.UseItemStyleForSubItems = False
            g.Name = rg("ID")
            g.Text = rg("Descrizione")
            g.ImageIndex = rg("Ico")

            listDiscipline.Items.Add(g)
        Next

        If nDisc > 0 And listDiscipline.Items.Count > 0 Then
            For x As Integer = 0 To listDiscipline.Items.Count - 1
                If listDiscipline.Items.Item(x).Name = nDisc Then
                    listDiscipline.Items.Item(x).Selected = True
                    Exit For
                End If
            Next
        End If
    End Sub


    ''' <summary>
    ''' Rows are streamed through a data reader and shown as "Descrizione (ID)". The reader is
    ''' closed before the reselection loop, which compares each item's Name with nTerm.
    ''' </summary>
    Private Sub popolaLettori(ByRef cn As SQLiteConnection, Optional ByVal nTerm As Integer = 0)
        Dim strQ As String

        nascondi("term")

        listLettori.Items.Clear()
        listLettori.Enabled = True
        SEL_Term_ID = 0

        strQ = "SELECT ID,Descrizione FROM Lettori WHERE Stato <> 2 ORDER BY ID"

        Dim tmp_dr As SQLiteDataReader

        Dim s_cmd As New SQLiteCommand(strQ, cn)

        tmp_dr = s_cmd.ExecuteReader

        While tmp_dr.Read()
            Dim g As New ListViewItem
            g.UseItemStyleForSubItems = False
            g.ImageIndex = 4
            g.Name = tmp_dr("ID").ToString
            g.Text = tmp_dr("Descrizione").ToString & " (" & tmp_dr("ID").ToString & ")"

            listLettori.Items.Add(g)

        End While

        tmp_dr.Close()

        If nTerm > 0 And listLettori.Items.Count > 0 Then
            For x As Integer = 0 To listLettori.Items.Count - 1
                If listLettori.Items.Item(x).Name = nTerm Then
                    listLettori.Items.Item(x).Selected = True
                    Exit For
                End If
            Next
        End If


    End Sub
    ''' <summary>
    ''' Unlike the other overloads, this one builds its connection from the file-mode connection
    ''' string rather than NewCN, and opens it explicitly.
    ''' </summary>
    Private Sub popolaLettori(Optional ByVal nTerm As Integer = 0)
        Using cn = New SQLiteConnection(APP.Database.GetConnectionString(mdlClass.App_Database.dbmode.file))
            cn.Open()

            popolaLettori(cn, nTerm)

            cn.Close()
        End Using


    End Sub

    ''' <summary>
    ''' The Return inside Using still disposes the connection after the connection-taking overload
    ''' has produced its result.
    ''' </summary>
    Private Function popolaGroupAbbonamento(Optional ByVal nAbb As Integer = 0) As Boolean
        Using cn As SQLiteConnection = NewCN()
            Return popolaGroupAbbonamento(cn, nAbb)
        End Using
    End Function

End Class
