' Shared state and helpers for a Windows Forms application that keeps its data in SQLite. At
' startup Inizializza applies any pending restore file through RestoreDB, creates the database if
' it is missing, checks that it can be read, makes a daily backup and prunes old ones, then builds
' the main form's icon lists, tabs and combo entries; the order matters because later steps read
' the connection string and image lists set by earlier ones. Most database helpers come in pairs:
' one opens its own connection and hands it to a second that takes the connection by reference.
' The list-sorting helpers share m_SortingColumn across every ListView. The device dictionaries in
' devices_shared are filled by GetGlobalDevices.
Imports System.Collections.Concurrent
Imports System.Data.SQLite
Imports System.IO
Imports System.Text.RegularExpressions
Imports CModule
Imports CModule.Devices
Imports ToolKit
Imports velriDex.mdlClass.Ini
Imports velriDex.mdlSQL

Module mdlComune

    'Finestre modali / ui forms
    Friend frmDebug1 As frmDebug
    ''' <summary>
    ''' Shared instances of the secondary forms, reached from anywhere through these fields;
    ''' Inizializza creates frmRestore1 itself, and UpdateLogoStruttura expects frmScreen1 to be set
    ''' already.
    ''' </summary>
    Friend frmWebcam1 As frmWebcam
    Friend frmAbb_Discipline1 As frmAbb_Discipline
    Friend frmTerm_Discipline1 As frmTerm_Discipline
    Friend frmStrutture1 As frmStrutture
    Friend frmAccessi1 As frmAccessi
    Friend frmPopUp1 As frmPopUp

    Friend frmSettings1 As frmSettings
    Friend frmScreen1 As frmScreen
    Friend frmInit1 As frmInit

    Friend frmUserList_set1 As frmUserList_set
    Friend frmAvvisi1 As frmAvvisi
    Friend frmUserNote1 As frmUserNote

    Friend frmAccessi_MultiAbb1 As frmAccessi_MultiAbb

    Friend frmLogs1 As frmLogs
    Friend frmChart1 As frmChart

    Friend frmPwd1 As frmPwd
    Friend frmAdmin1 As frmAdmin
    Friend frmAbbScaduti1 As frmAbbScaduti

    Friend frmRegFP1 As frmRegFP
    Friend frmRestore1 As frmRestore

#Region "File Configurazione"
    Friend RegPath As Microsoft.Win32.RegistryKey

    ''' <summary>
    ''' Win32 INI access: the caller passes a string already filled to nSize characters, and the
    ''' function copies the value into it and returns how many characters it wrote.
    ''' </summary>
    Friend Declare Auto Function GetPrivateProfileString Lib "kernel32.dll" (lpApplicationName As String, lpKeyName As String, lpDefault As String, lpReturnedString As String, nSize As Int32, lpFileName As String) As Int32
    Friend Declare Auto Function WritePrivateProfileString Lib "kernel32.dll" (lpApplicationName As String, lpKeyName As String, lpString As String, lpFileName As String) As Int32

#End Region

#Region "Semafori Listview operazioni"
    ''' <summary>
    ''' Busy flags for background list work; tutto_libero treats a nonzero value as busy, but it
    ''' checks only sync_Apri, sync_Term, sync_Utenti and sync_Bio, not sync_Init.
    ''' </summary>
    Friend sync_Term As Integer
    Friend sync_Utenti As Integer
    Friend sync_Apri As Integer
    Friend sync_Init As Integer
    Friend sync_Bio As Integer
    ' Taken by the users and download threads to check the flags and claim theirs in one step.
    Friend ReadOnly syncFlagsLock As New Object
#End Region

    'Lista icone
    Friend listaIco As ImageList
    ''' <summary>
    ''' Filled in Inizializza; the position of each Add sets the ImageIndex that forms and column
    ''' headers refer to.
    ''' </summary>
    Friend utentiIco As ImageList
    Friend userAbbIco As ImageList
    Friend tabsIco As ImageList
    Friend icoTerm As ImageList

    'Menu contestuale lettori
    Friend contextLettori As ContextMenuStrip

    ''' <summary>
    ''' Module-wide result value; InviaWeb declares a local with the same name, which hides this one
    ''' inside that function.
    ''' </summary>
    Friend Risultato As Integer
    ''' <summary>
    ''' Column header that currently carries the "&gt; " or "&lt; " marker; OrdinaLista reads it and
    ''' rewrites it, and one field serves every ListView.
    ''' </summary>
    Friend m_SortingColumn As ColumnHeader
    Friend timeWatch As Stopwatch

    ''' <summary>
    ''' When True, Inizializza starts APP.Logs and many Catch blocks show the exception in a message
    ''' box; otherwise those errors pass silently.
    ''' </summary>
    Friend DEBUG As Boolean = False
    Friend ver As Integer = 0
    Friend build As Integer = 75
    Friend TOKEN As String = ""
    Friend SERIAL As String = ""
    Friend AZIENDA As String = ""

    ''' <summary>
    ''' Selected currency, read from Settings row Cod = 6 by info_valuta.Load.
    ''' </summary>
    Friend valuta As New info_valuta

    Friend Folder As New App_Folders
    ''' <summary>
    ''' Services object whose Database, Logs and Debug members are used across this module;
    ''' Inizializza also places it in tsglobal.Iapp.
    ''' </summary>
    Friend APP As New App_Services("002")

    ''' <summary>
    ''' Application-wide flags; Inizializza sets RIAVVIA only after a backup restore chosen from
    ''' frmRestore completes with OK.
    ''' </summary>
    Friend BLOCCA_TH As Boolean = False
    Friend CHIUDI As Boolean = False
    Friend RIAVVIA As Boolean = False
    ''' <summary>
    ''' Module fields start in the order they are declared, so Folder above already exists when this
    ''' path is built from Folder.Tmp.
    ''' </summary>
    Friend logsTmpPath As String = String.Format("{0}logs.txt", Folder.Tmp)

    Public mCn As New SQLiteConnection

    Friend paginaWeb As String = "https://www.vendor-activation.example/auto_att.php"
    Friend webPass As String = "YOUR_WEB_PASSWORD"

    ''' <summary>
    ''' A string of 255 spaces, so it already has a fixed length when code writes into it.
    ''' </summary>
    Friend Puntatore_Risultato As String = New String(" "c, 255)

    ''' <summary>
    ''' Window flags for AnimateWindow: AW_BLEND asks for a fade effect and AW_HIDE hides the
    ''' window; combined with Or they fade a window out.
    ''' </summary>
    Friend Const AW_HIDE As Integer = &H10000
    Friend Const AW_BLEND As Integer = &H80000

    <Runtime.InteropServices.DllImport("user32.dll")>
    Friend Function AnimateWindow(ByVal hwnd As IntPtr, ByVal dwTime As Integer, ByVal dwFlags As Integer) As Boolean
    End Function

    ''' <summary>
    ''' Export buffer rebuilt by LWtoArray; it starts as a single empty cell, so it stays valid
    ''' until the first export.
    ''' </summary>
    Friend aExport(,) As String = New String(0, 0) {}

    ' carattere a capo
    Public NL As String = Environment.NewLine

    ''' <summary>
    ''' Holds the currency code and maps it to a symbol; Load and Save move the code to and from
    ''' column Val2 of the Settings row with Cod = 6.
    ''' </summary>
    Public Class info_valuta
        Public curVal As valute = valute.EUR

        ''' <summary>
        ''' Slot 0 is padding so the enum values 1 to 4 index this array directly, e.g. USD = 2
        ''' gives "$".
        ''' </summary>
        Private strVal As String() = New String() {"", "€", "$", "£", "Fr"}

        Public ReadOnly Property Selected As String
            Get
                ' Indexes strVal with the enum's numeric value; Load keeps curVal between 1 and 4,
                ' which keeps the index inside the array.
                Return strVal(curVal)
            End Get
        End Property

        Public Enum valute
            EUR = 1
            USD = 2
            GBP = 3
            CHF = 4
        End Enum

        ''' <summary>
        ''' Opens a file-mode connection just for this read and hands it to the overload below.
        ''' </summary>
        Public Sub Load()
            Using cn As New SQLiteConnection(APP.Database.GetConnectionString(mdlClass.App_Database.dbmode.file))
                cn.Open()
                Load(cn)
                cn.Close()
            End Using
        End Sub

        Public Sub Load(ByRef cn As SQLiteConnection)
            ' The scalar comes back as Object; a null or non-numeric value leaves curVal at
            ' whatever it was before.
            Dim tmpCode As Object = LeggiQueryScalar("SELECT Val2 FROM Settings WHERE Cod = 6", cn)
            If IsNumeric(tmpCode) Then
                curVal = tmpCode
            End If
            ' Any stored code outside 1..4 falls back to EUR, e.g. a stored 7 or 0 gives EUR.
            If curVal <= 0 Or curVal > 4 Then
                curVal = valute.EUR
            End If
            ' Refreshes the currency display on frmMain, so calling Load also changes the UI and
            ' needs the main form to exist.
            Update()
        End Sub

        Public Sub Save()
            Using cn As New SQLiteConnection(APP.Database.GetConnectionString(mdlClass.App_Database.dbmode.file))
                cn.Open()
                Save(cn)
                cn.Close()
            End Using
        End Sub

        Public Sub Save(ByRef cn As SQLiteConnection)
            ' Concatenating the enum puts its number into the SQL text, e.g. USD writes Val2 =
            ' '2', which Load later reads back with IsNumeric.
            ScriviQuery("UPDATE Settings SET Val2 = '" & curVal & "' WHERE Cod = 6", cn)
        End Sub

        Public Sub Update()
            frmMain.popolaValuta()
        End Sub

    End Class

    ''' <summary>
    ''' Returns False when startup must stop (database missing after creation, unreadable, or any
    ''' exception) and True once the main form has been prepared.
    ''' </summary>
    Friend Function Inizializza() As Boolean
        Try

            If DEBUG Then APP.Logs.Init()
            APP.Debug = DEBUG

            'Async logs
            tsglobal.async_logs = New ConcurrentBag(Of AsyncOperationLog)

            'Device Shared Data
            devices_shared.init_devices_sockets(False, True, True)
            ' Gives the shared device layer the same services object this module uses.
            tsglobal.Iapp = APP

            Ini.iniPath = String.Format("{0}wellness.ini", Folder.App)

            ' Database.Load must run first, because the connection string below is built from what
            ' it loads.
            APP.Database.Load()
            ' Sets the connection string that the sqlite helper elsewhere uses, taken from the
            ' same file-mode string as the local connections here.
            sqlite.ConnectionString = APP.Database.GetConnectionString(mdlClass.App_Database.dbmode.file)

            'controllo
            RestoreDB()

            ' RestoreDB runs before this check, so a restored .sqlite file already sits at
            ' Database.Path and the creation step is skipped.
            If Not File.Exists(APP.Database.Path) Then
                Dim dlg As New dlgWait
                dlg.description = "Preparazione ..."
                ' The worker copies the UI thread's culture, so anything it formats or parses
                ' behaves as it does on the main thread.
                Dim ThCrea As New Threading.Thread(New Threading.ThreadStart(Sub()
                                                                                 ' ShowDialog resets a DialogResult set before it opens: let it open first.
                                                                                 Threading.Thread.Sleep(250)
                                                                                 Dim mdbFile As String = String.Format("{0}dbWellness.mdb", Folder.App)
                                                                                 If File.Exists(mdbFile) Then
                                                                                     ' If the import fails, any partial SQLite file is
                                                                                     ' deleted so the next start tries again from the
                                                                                     ' .mdb, and the Cancel result makes Inizializza
                                                                                     ' return False.
                                                                                     If Not APP.Database.import_from_mdb(New FileInfo(mdbFile)) Then
                                                                                         If File.Exists(APP.Database.Path) Then File.Delete(APP.Database.Path)
                                                                                         dlg.DialogResult = DialogResult.Cancel
                                                                                         Exit Sub
                                                                                     End If
                                                                                     ' The .mdb is removed only after a successful
                                                                                     ' import, so a failed import leaves the source in
                                                                                     ' place.
                                                                                     File.Delete(mdbFile)
                                                                                 Else
                                                                                     ' With no .mdb to migrate, the database starts from
                                                                                     ' the default schema.
                                                                                     APP.Database.import_default_schema()
                                                                                 End If
                                                                                 ' Setting DialogResult closes the modal dlg, and
                                                                                 ' ShowDialog on the UI thread then returns.
                                                                                 dlg.DialogResult = DialogResult.OK
                                                                             End Sub)) With {.CurrentCulture = Threading.Thread.CurrentThread.CurrentCulture}
                ThCrea.Start()
                ' Blocks the UI thread until the worker sets a result.
                dlg.ShowDialog()

                If dlg.DialogResult <> DialogResult.OK Then
                    Return False
                End If
            End If

            'controllo
            clearFile("pdf", "r", Folder.Tmp)
            ' Each call deletes temp files with that extension and name prefix, e.g. "s" and "pdf"
            ' removes s*.pdf.
            clearFile("pdf", "s", Folder.Tmp)
            clearFile("pdf", "g", Folder.Tmp)
            clearFile("png", "graph", Folder.Tmp)
            clearFile("bmp", "graph", Folder.Tmp)
            clearFile("jpg", "graph", Folder.Tmp)
            ' An empty prefix matches every name, so all .bkw files in the temp folder are
            ' deleted.
            clearFile("bkw", "", Folder.Tmp)

            'controllo DB
            Dim checkDB As Boolean
            ' DoesTableExist throws if the file can't be opened, and that case is treated the same
            ' as a missing table.
            Try
                checkDB = DoesTableExist("LogsScadenze", APP.Database.GetConnectionString(mdlClass.App_Database.dbmode.file))
            Catch ex As Exception
                checkDB = False
            End Try

            If Not checkDB Then
                ' Whatever the user chooses, startup stops here; RIAVVIA is raised only when the
                ' restore form returns OK.
                If MessageBox.Show(String.Format("Impossibile leggere l'archivio dati dbWellness!{0}{1}Si desidera recupeare l'archivio da una copia di backup esistente ?", NL, NL), "Database non leggibile", MessageBoxButtons.YesNo, MessageBoxIcon.Error) = DialogResult.Yes Then
                    frmRestore1 = New frmRestore
                    frmRestore1.StartPosition = FormStartPosition.CenterScreen
                    If frmRestore1.ShowDialog() = DialogResult.OK Then
                        RIAVVIA = True
                    End If
                End If
                Return False
            End If

            ' The wait cursor covers the backup copy; it is reset below or in the Catch, so a
            ' failed copy still restores the cursor.
            frmMain.Cursor = Cursors.WaitCursor

            Try

                '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                'backup database
                '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

                If APP.Database.autoDump Then
                    ' One backup per day, named dbWellness_ followed by eight digits in yyyyMMdd
                    ' form and .sqlite.
                    Dim backupDB As String = APP.Database.dumpPath & "dbWellness_" & Format(Today, "yyyyMMdd") & ".sqlite"
                    ' If a backup for today already exists it is kept and not overwritten.
                    If Not File.Exists(backupDB) Then
                        File.Copy(APP.Database.Path, backupDB)
                    End If
                End If

                frmMain.Cursor = Cursors.Default

                ' Prunes old backups in the dump folder; only .mdb and .sqlite files whose names
                ' follow the backup pattern are considered.
                Dim backupDir As New IO.DirectoryInfo(APP.Database.dumpPath)

                Dim backupExt As New List(Of String)
                backupExt.AddRange(New String() {".mdb", ".sqlite"})

                For Each bkFile As FileInfo In backupDir.GetFiles()
                    If backupExt.Contains(bkFile.Extension.ToLower()) Then
                        ' "dbWellness" is ten characters long, so an underscore at index 10 marks
                        ' the backup naming; other names are skipped.
                        Dim sIdx As Integer = bkFile.Name.IndexOf("_")
                        If sIdx = 10 Then
                            Dim fText As String = bkFile.Name.Substring(sIdx + 1)
                            ' After the underscore there must be exactly eight characters plus the
                            ' extension, e.g. 8 + ".sqlite" gives 15.
                            If fText.Length = 8 + bkFile.Extension.Length Then
                                fText = fText.Substring(0, 8)
                                If IsNumeric(fText) Then
                                    Try
                                        ' The year, month and day strings convert implicitly; an
                                        ' impossible date such as month 13 throws, the Catch
                                        ' swallows it, and the file is kept.
                                        Dim fDate As New Date(fText.Substring(0, 4), fText.Substring(4, 2), fText.Substring(6, 2))
                                        ' Backups dated more than two months before today are
                                        ' deleted.
                                        If fDate < Today.AddMonths(-2) Then
                                            bkFile.Delete()
                                        End If
                                    Catch ex As Exception
                                    End Try
                                End If
                            End If
                        End If
                    End If
                Next

            Catch ex As Exception
                ' Backup and pruning errors do not stop startup; they are shown only in DEBUG.
                frmMain.Cursor = Cursors.Default
                If DEBUG Then MsgBox("Operazioni iniziali su DB:" & vbCrLf & ex.Message)
            End Try

            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            'imposta le date correnti
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''


            frmMain.dToday.Value = Today.Date


            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            'prepara le listview
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            InitSort(frmMain.listAbbonamenti, 2, SortOrder.Ascending)
            InitSortWithDates(frmMain.listUser_Abb, 1, SortOrder.Descending, New Integer() {1, 2})


            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            'Popola i combobox dei lettori
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            AddComboItem(frmMain.cTermTipo, "Selezionare il tipo di lettore..", 0)
            AddComboItem(frmMain.cTermTipo, "lanneVex M3", 10)
            AddComboItem(frmMain.cTermTipo, "lanneVex M4-PRO", 12)
            AddComboItem(frmMain.cTermTipo, "lanneVex M4-XP", 15)
            AddComboItem(frmMain.cTermTipo, "lanneVex M6", 7)
            AddComboItem(frmMain.cTermTipo, "lanneVex M6-PRO", 9)
            AddComboItem(frmMain.cTermTipo, "lanneVex M6-XP", 16)
            AddComboItem(frmMain.cTermTipo, "lanneVex i955-V2", 6)

            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            'Inizializza le liste
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            generaIco()

            'generazione icone utenti
            utentiIco = New ImageList
            utentiIco.Images.Add(My.Resources.male_grey_16x16) '0 Generico
            utentiIco.Images.Add(My.Resources.male_sharp_16x16) '1 Maschio
            utentiIco.Images.Add(My.Resources.female_sharp_16x16) '2 Femmina
            utentiIco.ColorDepth = ColorDepth.Depth16Bit

            'generazione icone utenti_abbonamenti
            userAbbIco = New ImageList
            ' The positions set here are the ImageIndex values used below, e.g. 10 for the male
            ' icon on a column header and 8 for the inactive door on the context menu.
            userAbbIco.Images.Add(My.Resources.task_list_16x16) '0 Tipologia Scadenza
            userAbbIco.Images.Add(My.Resources.eplanner_16x16) '1 Date Scadenza
            userAbbIco.Images.Add(My.Resources.money_c_16x16) '2 Costo
            userAbbIco.Images.Add(My.Resources.visuel_logo_rfid_16x16) '3 Carta/Riconoscimento
            userAbbIco.Images.Add(My.Resources.system_calc_16x16) '4 Giorni
            userAbbIco.Images.Add(My.Resources.house_2_16x16) '5 Strutture
            userAbbIco.Images.Add(My.Resources.calendar_12_16x16) '6 Tipo Scadenza
            userAbbIco.Images.Add(My.Resources.door_blue_16x16) '7 Attivo
            userAbbIco.Images.Add(My.Resources.door_black_16x16) '8 Non Attivo
            userAbbIco.Images.Add(My.Resources.male_grey_16x16) '9 User generico
            userAbbIco.Images.Add(My.Resources.male_sharp_16x16) '10 Maschi
            userAbbIco.Images.Add(My.Resources.female_sharp_16x16) '11 Femmine
            userAbbIco.Images.Add(My.Resources.money_01_green_16x16) '12 Pagato
            userAbbIco.Images.Add(My.Resources.money_01_yellow_16x16) '13 Da pagare
            ' This resource is 32x32 while the list keeps the default 16x16 size, so ImageList
            ' shrinks it like the others.
            userAbbIco.Images.Add(My.Resources.clock_10_32x32) '14 Attivazione abb
            userAbbIco.Images.Add(My.Resources.eplanner_bn_16x16) '15 Prenotazioni

            'generazione icone tipo lettore e strumenti
            icoTerm = New ImageList
            ' The size is taken from the first resource and set before any image is added, so the
            ' 48x48 images are stored without scaling.
            icoTerm.ImageSize = My.Resources.feeds_red_48x48.Size
            icoTerm.ColorDepth = ColorDepth.Depth32Bit
            icoTerm.Images.Add(My.Resources.feeds_red_48x48)
            icoTerm.Images.Add(My.Resources.feeds_green_48x48)
            icoTerm.Images.Add(My.Resources.feeds_yellow_48x48)
            icoTerm.Images.Add(My.Resources.feeds_blue_48x48)
            icoTerm.Images.Add(My.Resources.feeds_gray_48x48)

            'tabs
            tabsIco = New ImageList
            ' The tab captions are cleared below, so these 145x32 images serve as the only tab
            ' labels.
            tabsIco.ImageSize = New Size(145, 32)
            tabsIco.ColorDepth = ColorDepth.Depth32Bit
            tabsIco.Images.Add(My.Resources.tab_principale) '0 Principale
            tabsIco.Images.Add(My.Resources.tab_abbonamenti) '1 Abbonamenti
            tabsIco.Images.Add(My.Resources.tab_discipline) '2 Discipline
            tabsIco.Images.Add(My.Resources.tab_iscritti) '3 Utenti
            tabsIco.Images.Add(My.Resources.tab_lettori) '4 Lettori
            tabsIco.Images.Add(My.Resources.tab_strumenti) '5 Strumenti


            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            'List View Strutture
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            frmMain.listAbb_discipline.SmallImageList = listaIco


            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            'imposta l'iconlist per le liste utenti e abbonamenti
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            frmMain.listUtenti.SmallImageList = utentiIco
            frmMain.listDiscUtenti.SmallImageList = utentiIco
            frmMain.listUser_Abb.SmallImageList = userAbbIco
            frmMain.listAbbonamenti.SmallImageList = userAbbIco
            frmMain.listDiscAbb.SmallImageList = userAbbIco
            frmMain.tabWellness.ImageList = tabsIco

            frmMain.listPagSosp.SmallImageList = userAbbIco
            frmMain.listCertScadenza.SmallImageList = userAbbIco
            frmMain.listLettori.SmallImageList = userAbbIco
            frmMain.listAbbScadenza.SmallImageList = userAbbIco
            ' listMainTerm shows the 48x48 reader icons in large icon view.
            frmMain.listMainTerm.LargeImageList = icoTerm
            frmMain.listOggi.SmallImageList = utentiIco
            frmMain.listStrutture.SmallImageList = userAbbIco
            frmMain.listUserScad.SmallImageList = userAbbIco

            frmMain.contexMenu_Lettori.ImageList = userAbbIco


            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            'imposta le icone per le colonne
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            frmMain.listPagSosp.Columns(1).ImageIndex = 10
            frmMain.listPagSosp.Columns(2).ImageIndex = 1
            frmMain.listUser_Abb.Columns(0).ImageIndex = 1

            frmMain.contexMenu_Lettori.Items(0).ImageIndex = 8


            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            'prepara i tabs con le immagini
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

            frmMain.tabPrincipale.Text = ""
            frmMain.tabAbbonamenti.Text = ""
            frmMain.tabDiscipline.Text = ""
            frmMain.tabUtenti.Text = ""
            frmMain.tabLettori.Text = ""
            frmMain.tabStrumenti.Text = ""

            frmMain.tabPrincipale.ImageIndex = 0
            frmMain.tabAbbonamenti.ImageIndex = 1
            frmMain.tabDiscipline.ImageIndex = 2
            frmMain.tabUtenti.ImageIndex = 3
            frmMain.tabLettori.ImageIndex = 4
            frmMain.tabStrumenti.ImageIndex = 5

            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            'applica le immagini di sfondo ai tabs
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            Dim pictImg As PictureBox

            'Immagine sfondo abbonamenti
            pictImg = New PictureBox
            pictImg.Name = "pict_bgAbb"
            pictImg.SizeMode = PictureBoxSizeMode.Zoom
            pictImg.Width = 354
            pictImg.Height = 392
            pictImg.Image = My.Resources.bg_abbonamenti
            pictImg.Location = New Point(580, 120)
            ' Anchored on all four sides so it stretches with the tab, while Zoom keeps the
            ' image's proportions.
            pictImg.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top

            frmMain.tabAbbonamenti.Controls.Add(pictImg)

            'Immagine sfondo discipline
            pictImg = New PictureBox
            pictImg.Name = "pict_bgDisc"
            pictImg.SizeMode = PictureBoxSizeMode.Zoom
            pictImg.Width = 450
            pictImg.Height = 398
            pictImg.Image = My.Resources.bg_discipline
            pictImg.Location = New Point(480, 100)
            pictImg.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top

            frmMain.tabDiscipline.Controls.Add(pictImg)

            'Immagine sfondo iscritti
            pictImg = New PictureBox
            pictImg.Name = "pict_bgIscr"
            pictImg.SizeMode = PictureBoxSizeMode.Zoom
            pictImg.Width = 550
            pictImg.Height = 415
            pictImg.Image = My.Resources.bg_iscritti
            pictImg.Location = New Point(380, 100)
            pictImg.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top

            frmMain.tabUtenti.Controls.Add(pictImg)

            'Immagine sfondo lettori
            pictImg = New PictureBox
            pictImg.Name = "pict_bgLett"
            pictImg.SizeMode = PictureBoxSizeMode.Zoom
            pictImg.Width = 360
            pictImg.Height = 387
            pictImg.Image = My.Resources.bg_lettori
            pictImg.Location = New Point(480, 100)
            pictImg.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top

            frmMain.tabLettori.Controls.Add(pictImg)

            Return True

        Catch ex As Exception
            ' Any exception not caught above stops startup with a message and a False result.
            MessageBox.Show(ex.Message, "Si è verificato il seguente errore durante l'inizializzazione:", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Takes restore.mdb from the temp folder, or restore.sqlite if there is no .mdb, replaces the
    ''' live database files with it, and shows a wait dialog while a worker thread does the file
    ''' work.
    ''' </summary>
    Public Sub RestoreDB()
        Dim flagRestore As Boolean = False
        Dim possibleRestores As String() = New String() {String.Format("{0}restore.mdb", Folder.Tmp), String.Format("{0}restore.sqlite", Folder.Tmp)}
        Dim fileRestore As FileInfo = Nothing

        ' If both restore files exist, the .mdb wins.
        If File.Exists(possibleRestores(0)) Then
            'RESTORE DA MDB
            fileRestore = New FileInfo(possibleRestores(0))
            flagRestore = True
        ElseIf File.Exists(possibleRestores(1)) Then
            'RESTORE DA SQLITE
            fileRestore = New FileInfo(possibleRestores(1))
            flagRestore = True
        End If

        'ripristino
        If flagRestore Then
            Dim dlg As New dlgWait
            dlg.description = "Ripristino ..."
            Dim ThCrea As New Threading.Thread(New Threading.ThreadStart(Sub()
                                                                             Try
                                                                                 ' ShowDialog resets a DialogResult set before it opens: let it open first.
                                                                                 Threading.Thread.Sleep(250)
                                                                                 ' The current .mdb, its .ldb lock file and the
                                                                                 ' SQLite file are all removed first, so only the
                                                                                 ' restored copy is left after the move.
                                                                                 If File.Exists(APP.Database.PathMDB) Then File.Delete(APP.Database.PathMDB)
                                                                                 Dim dbPathLDB As String = APP.Database.PathMDB.Replace("dbWellness.mdb", "dbWellness.ldb")
                                                                                 If File.Exists(dbPathLDB) Then File.Delete(dbPathLDB)
                                                                                 If File.Exists(APP.Database.Path) Then File.Delete(APP.Database.Path)

                                                                                 If fileRestore.Extension.Contains("mdb") Then
                                                                                     File.Move(fileRestore.FullName, APP.Database.PathMDB)
                                                                                     ' After the move, any other temp .mdb files whose
                                                                                     ' names start with "restore" are cleared too; a
                                                                                     ' leftover restore.sqlite is not touched by this
                                                                                     ' branch.
                                                                                     clearFile("mdb", "restore", Folder.Tmp)
                                                                                 ElseIf fileRestore.Extension.Contains("sqlite") Then
                                                                                     File.Move(fileRestore.FullName, APP.Database.Path)
                                                                                     clearFile("sqlite", "restore", Folder.Tmp)
                                                                                 End If

                                                                             Catch ex As Exception
                                                                                 ' Failures are written only to the console; Finally
                                                                                 ' still sets OK, so the caller is not told, and
                                                                                 ' Inizializza falls back on its own existence and
                                                                                 ' table checks.
                                                                                 Console.WriteLine(String.Format("[O9JQVT1W] Restore DB (SRC={0}): {1}", fileRestore.FullName, ex.Message))
                                                                             Finally
                                                                                 dlg.DialogResult = DialogResult.OK
                                                                             End Try
                                                                         End Sub)) With {.CurrentCulture = Threading.Thread.CurrentThread.CurrentCulture}
            ThCrea.Start()
            dlg.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Builds the 40 discipline icons into listaIco and lays them out as clickable PictureBoxes in
    ''' groupDiscIco; it returns True when it finishes and lets exceptions reach the caller.
    ''' </summary>
    Public Function generaIco() As Boolean
        'Inizializza le liste
        listaIco = New ImageList
        listaIco.ImageSize = New Size(32, 32)

        listaIco.Images.Add(My.Resources.ico_ballo) '0 Ballo
        listaIco.Images.Add(My.Resources.ico_ballo3) '1 Ballo-2
        listaIco.Images.Add(My.Resources.ico_bibita) '2 Bibita
        listaIco.Images.Add(My.Resources.ico_bici) '3 Bici
        listaIco.Images.Add(My.Resources.ico_bilancia) '4 Bilancia
        listaIco.Images.Add(My.Resources.ico_calendario) '5 Calendario
        listaIco.Images.Add(My.Resources.ico_cardiogramma) '6 Cardiogramma
        listaIco.Images.Add(My.Resources.ico_cartella) '7 Cartella
        listaIco.Images.Add(My.Resources.ico_corda) '8 Corda
        listaIco.Images.Add(My.Resources.ico_corsa) '9 Corsa
        listaIco.Images.Add(My.Resources.ico_cuore) '10 Cuore
        listaIco.Images.Add(My.Resources.ico_cyclette) '11 Cyclette
        listaIco.Images.Add(My.Resources.ico_cyclette2) '12 Cyclette-2
        listaIco.Images.Add(My.Resources.ico_divisa) '13 Divisa
        listaIco.Images.Add(My.Resources.ico_esercizi) '14 Esercizi
        listaIco.Images.Add(My.Resources.ico_ginnastica) '15 Ginnastica
        listaIco.Images.Add(My.Resources.ico_karate) '16 Karate
        listaIco.Images.Add(My.Resources.ico_karate2) '17 Karate-2
        listaIco.Images.Add(My.Resources.ico_mela) '18 Mela
        listaIco.Images.Add(My.Resources.ico_molla) '19 Molla
        listaIco.Images.Add(My.Resources.ico_muscoli) '20 Muscoli
        listaIco.Images.Add(My.Resources.ico_muscoli2) '21 Muscoli-2
        listaIco.Images.Add(My.Resources.ico_nuoto) '22 Nuoto
        listaIco.Images.Add(My.Resources.ico_orologio) '23 Orologio
        listaIco.Images.Add(My.Resources.ico_pallone) '24 Pallone
        listaIco.Images.Add(My.Resources.ico_pesi2) '25 Pesi
        listaIco.Images.Add(My.Resources.ico_peso) '26 Peso
        listaIco.Images.Add(My.Resources.ico_scarpa) '27 Scarpa
        listaIco.Images.Add(My.Resources.ico_tappeto) '28 Tappeto
        listaIco.Images.Add(My.Resources.ico_tappeto2) '29 Tappeto-2
        listaIco.Images.Add(My.Resources.ico_generale) '30 ico Generale
        listaIco.Images.Add(My.Resources.ico_rec) '31 ico rec
        listaIco.Images.Add(My.Resources.ico_canto) '32 ico canto
        listaIco.Images.Add(My.Resources.ico_drum) '33 ico drum
        listaIco.Images.Add(My.Resources.ico_sax) '34 ico saxofono
        listaIco.Images.Add(My.Resources.ico_trumpet) '35 ico tromba
        listaIco.Images.Add(My.Resources.ico_fisarmonica) '36 ico fisarmonica
        listaIco.Images.Add(My.Resources.ico_piano) '37 ico piano
        listaIco.Images.Add(My.Resources.ico_bass) '38 ico bassa
        listaIco.Images.Add(My.Resources.ico_chitarra) '39 ico chitarra


        Dim xp As Integer = 10
        Dim yp As Integer = 25
        ' Usable row width: the group's width minus a 20-pixel margin.
        Dim tot As Integer = frmMain.groupDiscIco.Width - 20

        For i As Integer = 0 To listaIco.Images.Count - 1
            Dim pctIco As New PictureBox

            pctIco.Size = New Size(32, 32)
            pctIco.Name = "pIco" & i
            pctIco.Cursor = Cursors.Hand
            pctIco.Image = listaIco.Images(i)

            ' Cells are 47 pixels apart; a row wraps when the next cell would pass tot. With tot
            ' 280, xp runs 10, 57, 104, 151, 198, then 245 + 47 = 292 wraps, giving five icons per
            ' row.
            If xp + 47 > tot Then
                xp = 10
                yp = yp + 47
            End If
            ' The extra 15 pixels shift the whole grid right, so the first icon sits at x = 25.
            pctIco.Location = New Point(15 + xp, yp)
            xp = xp + 47

            ' The group grows with each icon so its height always reaches 47 pixels below the top
            ' of the last row.
            frmMain.groupDiscIco.Height = yp + 47

            ' Every icon shares one click handler; the "pIco" name with its index is what sets one
            ' icon apart from another.
            AddHandler pctIco.Click, AddressOf frmMain.pictDisc_Click

            frmMain.groupDiscIco.Controls.Add(pctIco)
        Next

        Return True

    End Function

    ''' <summary>
    ''' Any exception from FileInfo, such as an invalid path, is reported as False.
    ''' </summary>
    Public Function FileEsiste(ByVal NomeFile As String) As Boolean
        Try
            FileEsiste = New IO.FileInfo(NomeFile).Exists
        Catch ex As Exception
            FileEsiste = False
        End Try
    End Function

    ''' <summary>
    ''' Returns "" both for a missing file and for an empty one, so callers can't tell the two
    ''' apart.
    ''' </summary>
    Public Function FileLeggi(ByVal NomeFile As String) As String
        If FileEsiste(NomeFile) = False Then
            Return ""
        Else
            Dim Lettore As New IO.StreamReader(NomeFile)
            Dim Ris As String
            Ris = Lettore.ReadToEnd
            Lettore.Close()
            Return Ris
        End If
    End Function

    ''' <summary>
    ''' By default the text is appended and followed by a line break; pass Accoda False to overwrite
    ''' the file.
    ''' </summary>
    Public Sub FileScrivi(ByVal NomeFile As String, ByVal Testo As String, Optional ByVal Accoda As Boolean = True, Optional ByVal aCapo As Boolean = True)
        Dim Scrittore As New IO.StreamWriter(NomeFile, Accoda)
        Scrittore.Write(Testo)
        If aCapo Then Scrittore.WriteLine()
        Scrittore.Close()
    End Sub

    Friend Function tutto_libero() As Boolean
        ' True only when all four checked flags are zero.
        Return Not (sync_Apri <> 0 Or sync_Term <> 0 Or sync_Utenti <> 0 Or sync_Bio <> 0)
    End Function

    ''' <summary>
    ''' Returns "NoConn" when the fixed host gives no ping reply within 1000 ms, the response body
    ''' on success, and "" after an error; the result is typed as Object because no return type is
    ''' declared.
    ''' </summary>
    Friend Function InviaWeb(ByVal indirizzo As String, ByVal parametri As String, Optional muto As Boolean = False)
        Dim Risultato As String = ""
        Try

            If Not My.Computer.Network.Ping("www.vendor-portal.example", 1000) Then
                Return "NoConn"
            End If

            ' Lets the UI process pending messages before the blocking download starts.
            Application.DoEvents()

            Dim myWebClient As New Net.WebClient
            ' A Nothing proxy sends the request directly, without the system proxy settings.
            myWebClient.Proxy = Nothing
            ' The URL is indirizzo followed directly by parametri, so the caller supplies any "?"
            ' and the encoding.
            Dim myWebSource As IO.Stream = myWebClient.OpenRead(indirizzo & parametri)
            Dim myReader As IO.StreamReader = New IO.StreamReader(myWebSource)
            Risultato = myReader.ReadToEnd()
            myReader.Close()


        Catch ex As Exception
            ' With muto set, errors return "" silently; otherwise the cursor is reset and the
            ' message is shown.
            If Not muto Then
                frmMain.Cursor = Cursors.Default
                MessageBox.Show(ex.Message, "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return Risultato
    End Function

    ''' <summary>
    ''' valore is passed ByRef and changed in place, so the caller's string is changed as well.
    ''' Codes below 128 go up by 128 and codes above 128 go down by 128, e.g. "A" 65 becomes 193 and
    ''' back to 65 on a second pass. A code of exactly 128 matches neither branch and takes
    ''' ritorno's previous value.
    ''' </summary>
    Friend Function cryption(ByRef valore As String)
        Dim ritorno As String = ""
        For i As Int32 = 1 To Len(valore)
            If Asc(Mid(valore, i, 1)) < 128 Then
                'Se il carattere è tra quelli standard
                ritorno = Asc(Mid(valore, i, 1)) + 128
            ElseIf Asc(Mid(valore, i, 1)) > 128 Then
                'Se il carattere è tra quelli internazionale
                ritorno = Asc(Mid(valore, i, 1)) - 128
            End If
            Mid(valore, i, 1) = Chr(ritorno)
        Next
        Return valore
    End Function

    Friend Function Pulisci(ByVal valore As String) As String
        ' Doubles apostrophes so the value can sit inside a single-quoted SQL literal, e.g. l'anno
        ' becomes l''anno; NUL characters are removed and the result is trimmed.
        valore = Replace(valore, "'", "''")
        valore = Replace(valore, Chr(0), "")
        valore = Trim(valore)
        Return valore
    End Function

    ''' <summary>
    ''' Only doubles apostrophes; unlike Pulisci it keeps NULs and surrounding spaces.
    ''' </summary>
    Friend Function Pulisci_Lite(ByVal valore As String) As String
        valore = Replace(valore, "'", "''")
        Return valore
    End Function

    Friend Function TrapKey(ByVal KCode As String) As Boolean
        ' KCode arrives as a string and is compared as a number; digits and 8 (backspace) return
        ' False, and any other code returns True, e.g. "65" for A.
        If (KCode >= Asc("0") And KCode <= Asc("9")) Or KCode = 8 Then
            TrapKey = False
        Else
            TrapKey = True
        End If
    End Function

    Public Function EmailAddressCheck(ByVal emailAddress As String) As Boolean
        Dim pattern As String = "^([0-9a-zA-Z]([-\.\w]*[0-9a-zA-Z])*@([0-9a-zA-Z][-\w]*[0-9a-zA-Z]\.)+[a-zA-Z]{2,9})$"
        Dim emailAddressMatch As Match = Regex.Match(emailAddress, pattern)
        If emailAddressMatch.Success Then
            EmailAddressCheck = True
        Else
            EmailAddressCheck = False
        End If
    End Function

    ''' <summary>
    ''' Only a comma counts as the decimal mark; decimals are padded to at least two digits and
    ''' never cut: "3,5" becomes "3,50", "3" becomes "3,00", and "3,456" stays the same.
    ''' </summary>
    Public Function scriviDecimali(ByVal valore As String) As String
        If valore.IndexOf(",") > -1 Then
            While valore.Substring(valore.IndexOf(",")).Length < 3
                valore = valore & "0"
            End While
        Else
            valore = valore & ",00"
        End If
        Return valore
    End Function

    Friend Function statoIscrizione(ByVal nUtente As Integer, Optional ByRef DataEnd As String = "") As Boolean
        ' Opens a connection just for this check, and Using closes it after the overload returns.
        Using cn As SQLiteConnection = NewCN()
            Return statoIscrizione(cn, nUtente, DataEnd)
        End Using
    End Function

    ''' <summary>
    ''' True when any Iscrizioni row of the user with Stato other than 2 covers today. DataEnd ends
    ''' up holding the latest DataFine of those rows as dd/MM/yyyy, and a value the caller passes in
    ''' takes part in that comparison.
    ''' </summary>
    Friend Function statoIscrizione(ByRef cn As SQLiteConnection, ByVal nUtente As Integer, Optional ByRef DataEnd As String = "") As Boolean
        Try

            'Verifica iscrizione utente
            If nUtente = 0 Then
                Return False
            End If

            Dim flagIsc As Boolean = False
            ' nUtente is passed to FillFromDA together with the query, which names it @nUtente.
            Dim DTIsc As DataTable = FillFromDA("SELECT * FROM Iscrizioni WHERE idUser = @nUtente AND Stato <> 2", cn, nUtente)
            flagIsc = DTIsc.Rows.Count > 0

            If flagIsc Then
                flagIsc = False
                For Each rowC As DataRow In DTIsc.Rows

                    Dim dataInizio As Date = rowC("DataInizio")
                    Dim dataFine As Date = rowC("DataFine")

                    ' CDate parses DataEnd with the current culture, which must read the
                    ' dd/MM/yyyy text written here.
                    If DataEnd = "" OrElse CDate(DataEnd) < dataFine Then
                        DataEnd = Format(dataFine, "dd/MM/yyyy")
                    End If

                    'Verifica che la data di iscrizione risulti attiva e preleva la data di scadenza
                    If Today >= dataInizio And Today <= dataFine Then
                        flagIsc = True
                    End If
                Next
            End If
            DTIsc.Dispose()

            Return flagIsc

        Catch ex As Exception
            If mdlComune.DEBUG Then MsgBox("statoIscrizione > " & ex.Message)
            ' On any error DataEnd is cleared and the result is False.
            DataEnd = ""
            Return False
        End Try
    End Function

    ''' <summary>
    ''' folderPath must end with a directory separator, because the test file name is appended
    ''' directly, e.g. "C:\data\" gives "C:\data\wrt.ts". It returns True only if that file can be
    ''' written and then deleted.
    ''' </summary>
    Function checkFolder_RW(ByVal folderPath As String) As Boolean
        If String.IsNullOrWhiteSpace(folderPath) Then Return False

        Try
            If Directory.Exists(folderPath) Then
                Dim testPath As String = folderPath & "wrt.ts"
                File.WriteAllText(testPath, "I'm lost! Please remove me :'( ")
                File.Delete(testPath)
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Splits a time such as "9.5" into two-digit hour and minute strings, {"09","05"}, using the
    ''' first non-digit character as the separator. It returns False for blank input, input with no
    ''' separator, or a non-numeric part, e.g. "9:" or ":30"; a third part, as in "9:30:00", is
    ''' ignored.
    ''' </summary>
    Friend Function scriviHM(ByVal stringa_hm As String, ByRef arrayHM As String()) As Boolean
        If Trim(stringa_hm).Length = 0 Then Return False
        ' Cleared only after the blank check, so blank input leaves the caller's array as it was.
        arrayHM = Nothing
        Dim separator As String = ""

        stringa_hm = Trim(stringa_hm)

        For i As Integer = 0 To stringa_hm.Length - 1
            If IsNumeric(stringa_hm.Substring(i, 1)) Then Continue For
            separator = stringa_hm.Substring(i, 1)
            Exit For
        Next

        If separator = "" Then Return False

        arrayHM = stringa_hm.Split(separator)


        If IsNumeric(arrayHM(0)) And IsNumeric(arrayHM(1)) Then
            While arrayHM(0).Length < 2
                arrayHM(0) = "0" & arrayHM(0)
            End While

            While arrayHM(1).Length < 2
                arrayHM(1) = "0" & arrayHM(1)
            End While

            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Transposes a two-dimensional array into a String array, so element (j, i) of the input
    ''' becomes (i, j) of the result; a 3x2 input gives a 2x3 output.
    ''' </summary>
    Friend Function InvertiArray(ByVal array As System.Array) As System.Array

        '' crea Nuovo ReArray
        Dim NewAray(UBound(array, 2), UBound(array, 1)) As String

        ' Scansiona le righe
        For i As Integer = 0 To UBound(array, 2)

            ' Scansiona le colonne
            For j As Integer = 0 To UBound(array, 1)

                ' Conserva i valori in un nuovo ReArray
                NewAray(i, j) = array(j, i)

            Next

        Next

        ' Ritorna l'array invertito
        Return NewAray

    End Function

    ''' <summary>
    ''' Copies a ListView into aExport as (column, row): row 0 holds the headers and rows 1 onward
    ''' hold the items, after skipping the first salta_colonne columns. With 4 columns, 1 skipped
    ''' and 10 items, aExport becomes (2, 10), that is 3 columns by 11 rows.
    ''' </summary>
    Friend Function LWtoArray(ByVal lw As ListView, Optional ByVal salta_colonne As Integer = 0) As Boolean
        Try

            Dim TotCol As Integer = lw.Columns.Count
            Dim TotItem As Integer = lw.Items.Count

            ' An empty list, or skipping every column, returns False and leaves aExport untouched.
            If TotCol = 0 Or TotItem = 0 Or TotCol <= salta_colonne Then Return False

            ReDim aExport(TotCol - 1 - salta_colonne, TotItem)

            For i As Integer = 0 To TotItem
                For j As Integer = salta_colonne To TotCol - 1

                    If i = 0 Then
                        aExport(j - salta_colonne, i) = lw.Columns(j).Text
                    Else
                        Dim valore As String = ""
                        ' Items with fewer subitems than columns get "" in the missing cells.
                        If lw.Items(i - 1).SubItems.Count > j Then
                            valore = lw.Items(i - 1).SubItems(j).Text
                        End If
                        aExport(j - salta_colonne, i) = valore
                    End If
                Next
            Next

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Resizes an image and returns it after a JPEG round trip, so the result always carries JPEG
    ''' compression; the caller's image is neither changed nor disposed.
    ''' </summary>
    Public Function ResizeImage(image As Image, size As Size, Optional preserveAspectRatio As Boolean = True, Optional compressImg As Boolean = True, Optional compressQuality As Long = 60) As Image
        Dim newWidth As Int32
        Dim newHeight As Int32

        If preserveAspectRatio Then
            Dim originalWidth As Int32 = image.Width
            Dim originalHeight As Int32 = image.Height
            Dim percentWidth As Single = CSng(size.Width) / CSng(originalWidth)
            Dim percentHeight As Single = CSng(size.Height) / CSng(originalHeight)
            ' The smaller ratio keeps the whole image inside size: 800x600 into 200x200 gives
            ' ratios 0.25 and 0.333, so 0.25 is used and the result is 200x150.
            Dim percent As Single = If(percentHeight < percentWidth, percentHeight, percentWidth)
            newWidth = CInt(originalWidth * percent)
            newHeight = CInt(originalHeight * percent)
        Else
            newWidth = size.Width
            newHeight = size.Height
        End If

        Dim newImage As Image = New Bitmap(newWidth, newHeight)
        Using graphicsHandle As Graphics = Graphics.FromImage(newImage)
            graphicsHandle.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            graphicsHandle.DrawImage(image, 0, 0, newWidth, newHeight)
        End Using

        'comprimi la risorsa immagine
        Dim imageStream As New MemoryStream

        If compressImg Then
            Dim jpgEncoder As System.Drawing.Imaging.ImageCodecInfo = mdlComune.GetEncoder(Imaging.ImageFormat.Jpeg)
            Dim myEncoder As System.Drawing.Imaging.Encoder = System.Drawing.Imaging.Encoder.Quality
            Dim myEncoderParameters As New Imaging.EncoderParameters(1)
            Dim myEncoderParameter As New Imaging.EncoderParameter(myEncoder, compressQuality)

            myEncoderParameters.Param(0) = myEncoderParameter

            ' compressQuality sets the JPEG quality level, 60 by default.
            newImage.Save(imageStream, jpgEncoder, myEncoderParameters)
        Else
            newImage.Save(imageStream, System.Drawing.Imaging.ImageFormat.Jpeg)
        End If

        'dispose and reassign image
        newImage.Dispose()
        ' imageStream stays open because a Bitmap built from a stream needs that stream for as
        ' long as the Bitmap lives.
        newImage = New Bitmap(imageStream)

        Return newImage
    End Function

    ''' <summary>
    ''' Returns the first codec in the list whose FormatID matches the format, or Nothing if none
    ''' matches.
    ''' </summary>
    Private Function GetEncoder(ByVal format As System.Drawing.Imaging.ImageFormat) As System.Drawing.Imaging.ImageCodecInfo
        Dim codecs As Imaging.ImageCodecInfo() = Imaging.ImageCodecInfo.GetImageDecoders()
        Dim codec As Imaging.ImageCodecInfo
        For Each codec In codecs
            If codec.FormatID = format.Guid Then
                Return codec
            End If
        Next codec
        Return Nothing
    End Function

    ''' <summary>
    ''' Opens its own OleDb connection; restriction slot 2 of the "Tables" schema is the table name,
    ''' so any row returned means the table exists. If Open fails, the exception reaches the caller.
    ''' </summary>
    Public Function MDB_DoesTableExist(ByVal tblName As String, ByVal cnnStr As String) As Boolean
        Dim blnExists As Boolean

        Dim cn As System.Data.OleDb.OleDbConnection
        cn = New System.Data.OleDb.OleDbConnection(cnnStr)
        cn.Open()

        Dim schemaTable As DataTable

        Dim restrictions As String() = New String(3) {}
        restrictions(2) = tblName
        schemaTable = cn.GetSchema("Tables", restrictions)

        If schemaTable.Rows.Count = 0 Then
            blnExists = False
        Else
            blnExists = True
        End If
        schemaTable.Dispose()

        cn.Close()
        cn.Dispose()

        Return blnExists

    End Function

    ''' <summary>
    ''' SQLite version of the same check; Inizializza wraps the call in Try because a failed Open
    ''' throws here.
    ''' </summary>
    Public Function DoesTableExist(ByVal tblName As String, ByVal cnnStr As String) As Boolean
        Dim blnExists As Boolean

        Dim cn As SQLiteConnection
        cn = New SQLiteConnection(cnnStr)
        cn.Open()

        Dim schemaTable As DataTable

        Dim restrictions As String() = New String(3) {}
        restrictions(2) = tblName
        schemaTable = cn.GetSchema("Tables", restrictions)
        If schemaTable.Rows.Count = 0 Then
            blnExists = False
        Else
            blnExists = True
        End If
        schemaTable.Dispose()

        cn.Close()
        cn.Dispose()

        Return blnExists

    End Function

    ''' <summary>
    ''' Reads at most one row only to obtain the column list; Fill creates the columns even when the
    ''' table has no rows.
    ''' </summary>
    Public Function DoesFieldExist(ByVal tblName As String, ByVal fldName As String, ByVal cnnStr As String) As Boolean
        Dim blnExists As Boolean

        Dim cn As SQLiteConnection
        cn = New SQLiteConnection(cnnStr)
        cn.Open()

        Dim DT As New DataTable

        ' The name is bracket-quoted with "]" doubled, so a table name containing "]" still forms
        ' a single identifier.
        Dim sql As String = String.Format("Select * from [{0}] LIMIT 1", tblName.Replace("]", "]]"))
        Dim DA As New SQLiteDataAdapter(sql, cn)

        DA.Fill(DT)

        If DT.Columns.IndexOf(fldName) = -1 Then
            blnExists = False
        Else
            blnExists = True
        End If

        DT.Dispose()
        cn.Close()
        cn.Dispose()

        Return blnExists

    End Function

    ''' <summary>
    ''' Opens a connection just for this lookup and hands it to the overload below.
    ''' </summary>
    Friend Function TZ_identifica(ByVal orario As Date) As Integer
        Using cn As SQLiteConnection = NewCN()
            Return TZ_identifica(cn, orario)
        End Using

    End Function

    ''' <summary>
    ''' Classifies a moment using Settings row Cod = 8. It returns 1 on a day flagged in Val1,
    ''' outside every band, or on any error; otherwise 3 for [Val2, Val3), 4 for [Val3, Val4) and 5
    ''' for [Val4, Val5], with both ends of the last band included.
    ''' </summary>
    Friend Function TZ_identifica(ByRef cn As SQLiteConnection, ByVal orario As Date) As Integer

        Dim risultato As Integer = 1

        Try
            Dim DT_Set As DataTable = FillFromDA("SELECT * FROM Settings WHERE Cod = 8 LIMIT 1", cn)

            ' A missing settings row makes Rows(0) throw, and the Catch leaves the result at 1.
            Dim rowOrari As DataRow = DT_Set.Rows(0)

            If orario.DayOfWeek = DayOfWeek.Sunday Then
                ' Val1 is a seven-character day mask running Monday to Sunday; Sunday is DayOfWeek
                ' 0, so it reads index 6 directly.
                If rowOrari("Val1").ToString.Substring(6, 1) = "1" Then
                    Return 1
                End If
            Else
                ' Other days read index DayOfWeek - 1, e.g. Saturday (6) reads index 5; a "1"
                ' there returns 1.
                If rowOrari("Val1").ToString.Substring(orario.DayOfWeek - 1, 1) = "1" Then
                    Return 1
                End If
            End If

            Dim orarioZero As String() = Nothing

            'scrivi h:m:
            scriviHM(rowOrari("Val2").ToString, orarioZero)
            ' Each bound is placed on orario's own date, e.g. Val2 "14.00" gives 14:00 on that
            ' day.
            Dim Pom_Start As Date = orario.Date.AddHours(CInt(orarioZero(0))).AddMinutes(CInt(orarioZero(1)))

            'scrivi h:m:
            scriviHM(rowOrari("Val3").ToString, orarioZero)
            Dim Pom_End As Date = orario.Date.AddHours(CInt(orarioZero(0))).AddMinutes(CInt(orarioZero(1)))

            'scrivi h:m:
            scriviHM(rowOrari("Val4").ToString, orarioZero)
            Dim sera1 As Date = orario.Date.AddHours(CInt(orarioZero(0))).AddMinutes(CInt(orarioZero(1)))

            'scrivi h:m:
            scriviHM(rowOrari("Val5").ToString, orarioZero)
            Dim sera2 As Date = orario.Date.AddHours(CInt(orarioZero(0))).AddMinutes(CInt(orarioZero(1)))

            DT_Set.Dispose()

            ' Bands are tested in order, so the first match wins, e.g. with Val2 "14:00" and Val3
            ' "17:30", 16:10 gives 3 and 13:00 stays 1.
            If orario >= Pom_Start And orario < Pom_End Then
                risultato = 3
            ElseIf orario >= Pom_End And orario < sera1 Then
                risultato = 4
            ElseIf orario >= sera1 And orario <= sera2 Then
                risultato = 5
            End If
        Catch ex As Exception
            If mdlComune.DEBUG Then
                MessageBox.Show("TZ_Identifica:" & vbCrLf & ex.Message, "[DEBUG] Oops!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try

        Return risultato

    End Function

    Public Function IsValidIP(ByVal addr As String) As Boolean
        'create our match pattern
        Dim pattern As String = "^([1-9]|[1-9][0-9]|1[0-9][0-9]|2[0-4][0-9]|25[0-5])(\.([0-9]|[1-9][0-9]|1[0-9][0-9]|2[0-4][0-9]|25[0-5])){3}$"
        'create our Regular Expression object
        Dim check As New Regex(pattern)
        'boolean variable to hold the status
        Dim valid As Boolean = False
        'check to make sure an ip address was provided
        If addr = "" Then
            valid = False
        Else
            valid = check.IsMatch(addr, 0)
        End If
        'return the results
        Return valid
    End Function

    ''' <summary>
    ''' Opens a connection just for this check and hands it to the overload below.
    ''' </summary>
    Public Function checkVal_User(ByVal nUtente As Integer, Optional ByVal nDisc As Integer = 0) As Integer
        Using cn As SQLiteConnection = NewCN()
            Return checkVal_User(cn, nUtente, nDisc)
        End Using

    End Function

    ''' <summary>
    ''' Returns the ID of a currently usable subscription link for the user, optionally limited to
    ''' discipline nDisc, or 0 if there is none. Both the user and the subscription must have Stato
    ''' other than 2.
    ''' </summary>
    Public Function checkVal_User(ByRef cn As SQLiteConnection, ByVal nUtente As Integer, Optional ByVal nDisc As Integer = 0) As Integer

        ' Zero or negative user IDs return 0 without querying.
        If nUtente <= 0 Then Return 0

        'Verifica iscrizione utente
        Dim nAbbonamento As Integer = 0

        Dim proGet As String

        If nDisc = 0 Then
            proGet = "SELECT l.*,a.*"
            proGet = proGet & " FROM Link_UserAbb l, Abbonamenti a, Utenti u"
            proGet = proGet & String.Format(" WHERE u.ID = l.idUser AND a.ID = l.idAbb AND u.Stato <> 2 AND a.Stato <> 2 AND u.ID = {0}", nUtente.ToString)
        Else
            proGet = "SELECT l.*,a.*"
            ' With a discipline, the link must also appear in Link_UserDisc for that nDisc.
            proGet = proGet & " FROM Link_UserAbb l, Link_UserDisc d, Abbonamenti a, Utenti u"
            proGet = proGet & String.Format(" WHERE u.ID = l.idUser AND a.ID = l.idAbb AND u.Stato <> 2 AND a.Stato <> 2 AND u.ID = {0}", nUtente.ToString)
            proGet = proGet & String.Format(" AND d.idUserAbb = l.ID AND d.idDisc = {0}", nDisc.ToString)
        End If

        ' This query is run without the passed connection, while the access count below does use
        ' cn.
        Dim DT_Ab As DataTable = FillFromDA(proGet)

        If DT_Ab.Rows.Count = 0 Then
            nAbbonamento = 0
        Else
            For Each rowAbb As DataRow In DT_Ab.Rows

                Dim ris1 As Boolean
                Dim ris2 As Boolean

                Dim dataInizio As Date = rowAbb("DataInizio")
                ' A start date later than today makes the row unusable whatever its type.
                If Today.Date < dataInizio.Date Then
                    ris1 = False
                Else
                    ' Type 0 (a number of entries) has no end date; types 1 and 2 stay valid
                    ' through DataFine inclusive; any other type is rejected.
                    Select Case rowAbb("Val_misura")

                        Case 0 'Serie di ingressi

                            ris1 = True

                        Case 1, 2 'data o periodo

                            Dim dataFine As Date = rowAbb("DataFine")
                            'verifica che la data di iscrizione risulti attiva e prelevo la data di scadenza
                            If Today.Date > dataFine.Date Then
                                ris1 = False
                            Else
                                ris1 = True
                            End If

                        Case Else
                            ris1 = False

                    End Select
                End If

                If ris1 Then
                    'verifica l'ammissione
                    If rowAbb("Ingressi") = 0 Then

                        ris2 = True

                    Else
                        Dim nAccessi As Integer = 0
                        ' Both l.* and a.* contain an ID column; the data adapter keeps the first
                        ' as "ID", which comes from l.*, so the count and the result use the link
                        ' row's ID.
                        proGet = String.Format("SELECT COUNT(ID) FROM Accessi WHERE idUser = {0} AND idAbb = {1}", nUtente, rowAbb("ID"))
                        Dim tmpA As Object = LeggiQueryScalar(proGet, cn)
                        If tmpA IsNot Nothing Then
                            If IsNumeric(tmpA) Then
                                nAccessi += CInt(tmpA)
                            End If
                        End If

                        ' The limit is reached once the count equals Ingressi, e.g. with 10
                        ' allowed, 9 accesses pass and 10 do not.
                        If nAccessi >= rowAbb("Ingressi") Then 'verifica se ha esaurito gli accessi
                            ris2 = False
                        Else
                            ris2 = True
                        End If
                    End If

                    If ris1 And ris2 = True Then
                        ' Later qualifying rows overwrite earlier ones, and the query has no ORDER
                        ' BY, so the last row SQLite returns wins.
                        nAbbonamento = rowAbb("ID")
                    End If
                End If
            Next
        End If

        DT_Ab.Dispose()

        Return nAbbonamento

    End Function

    ''' <summary>
    ''' Renders the control into a bitmap the size of the control and writes it as a JPEG;
    ''' backslashes in the path become the platform's directory separator.
    ''' </summary>
    Friend Sub ControlToImageFile(ByVal control As Control, ByVal file As String, Optional format As String = "jpg")
        Dim bmp As New Bitmap(control.Width, control.Height)

        'draw directly onto the Bitmap
        control.DrawToBitmap(bmp, control.DisplayRectangle)

        bmp.Save(file.Replace("\", IO.Path.DirectorySeparatorChar), Imaging.ImageFormat.Jpeg)
    End Sub

    ''' <summary>
    ''' Deletes files in tmpFolder whose extension and name prefix match; both comparisons are
    ''' case-sensitive, so "r" and "pdf" remove r1.pdf but not R1.PDF. A file that can't be deleted
    ''' is skipped silently.
    ''' </summary>
    Friend Sub clearFile(ByVal [extension] As String, ByVal startString As String, ByVal tmpFolder As String)
        Dim DirInfo As New System.IO.DirectoryInfo(tmpFolder)
        Dim FilesInfo() As System.IO.FileInfo = DirInfo.GetFiles()
        Dim aFile As System.IO.FileInfo
        For Each aFile In FilesInfo
            If aFile.Extension = "." & [extension] Then
                If aFile.Name.Substring(0, startString.Length) = startString Then
                    Try
                        aFile.Delete()
                    Catch ex As Exception
                    End Try
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Replaces each digit d with 9 - d, e.g. "1234" becomes "8765", and applying it again restores
    ''' the input; non-numeric input returns "".
    ''' </summary>
    Friend Function cryptNum(ByVal chiave As String)
        If Not IsNumeric(chiave) Then Return ""
        Dim cript As String = ""
        While chiave.Length > 0
            cript = cript & (9 - CInt(chiave.Substring(0, 1))).ToString
            chiave = chiave.Substring(1)
        End While

        Return cript
    End Function

    ''' <summary>
    ''' Encoding writes each character's code as three zero-padded digits, e.g. "Ab" becomes
    ''' "065098"; decoding reads back three digits at a time and returns "" when the length is not a
    ''' multiple of 3.
    ''' </summary>
    Friend Function cryptStr(ByVal stringa As String, Optional ByVal decripta As Boolean = False)
        Dim cript As String = ""
        If Not decripta Then
            While stringa.Length > 0

                Dim val As String = Asc(stringa.Substring(0, 1))

                While val.Length < 3
                    val = "0" & val
                End While

                cript = cript & val

                stringa = stringa.Substring(1)
            End While
        Else
            If stringa.Length Mod 3 = 0 Then
                While stringa.Length > 0
                    Dim val As String = Chr(stringa.Substring(0, 3))
                    cript = cript & val
                    stringa = stringa.Substring(3)
                End While
            End If
        End If

        Return cript
    End Function

    Friend Function IsAlphaNum(ByVal strInputText As String) As Boolean
        Dim blnReturn As Boolean = False
        ' Only ASCII letters and digits, at least one of them; "" and accented letters return
        ' False.
        If Regex.IsMatch(strInputText, "^[a-zA-Z0-9]+$") Then
            blnReturn = True
        Else
            blnReturn = False
        End If
        Return blnReturn
    End Function

    Friend Sub ScriviLog(ByVal textLog As String)
        ' Opens a connection just for this log line; the overload below does the work.
        Using cn As SQLiteConnection = NewCN()
            ScriviLog(textLog, cn)
            cn.Close()
        End Using
    End Sub

    Friend Sub ScriviLog(ByVal textLog As String, ByRef cn As SQLiteConnection)
        ' saveLogs turns all operation logging off; blank text after trimming is skipped as well.
        If saveLogs = False Then Exit Sub

        textLog = Trim(textLog)

        If textLog.Length = 0 Then Exit Sub

        Try

            'Scrivi log
            ScriviQuery("INSERT INTO LogsOp ([Log], DataOra) VALUES (@log, @dataora)", cn, textLog, Now)

        Catch ex As Exception
            ' A failed insert is ignored and shown only in DEBUG.
            If DEBUG Then MessageBox.Show("Log: " & textLog & vbCrLf & ex.Message, "[DEBUG] Creazione log fallita!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Looks for a command-line switch given as /name or -name. Arguments are lowercased before
    ''' matching, so arg must be lowercase, and the returned value comes back lowercased too. With
    ''' returnBool it returns whether the switch appears; otherwise it returns the trimmed value,
    ''' and a later match overrides an earlier one.
    ''' </summary>
    Public Function FindArgs(ByVal arg As String, Optional returnBool As Boolean = False)
        Dim ris As String = ""
        Dim foundArg As Boolean = False
        For Each item In My.Application.CommandLineArgs
            item = item.ToLower
            ' A prefix match, so "db" also matches "/dbx".
            If item.StartsWith("/" & arg) Or item.StartsWith("-" & arg) Then
                foundArg = True
                If Not returnBool Then
                    Try

                        ' Removes the prefix and the name, then one more character as the
                        ' separator: "/db:c:\x" gives "c:\x".
                        Dim res As String = item.Remove(0, 1 + arg.Length)
                        If res.Length >= 1 Then res = res.Substring(1)

                        ris = res

                    Catch ex As Exception
                        Console.WriteLine(String.Format("[Q04T0DDU] EX FindArgs({0}) {1}", arg, ex.Message))
                    End Try
                End If
            End If
        Next
        If returnBool Then
            Return foundArg
        Else
            Return Trim(ris)
        End If
    End Function

#Region "Ordina Liste"
    ''' <summary>
    ''' IComparer for ListView items that compares the subitem text in SortColumn, treating a
    ''' missing subitem as "". Columns listed in DateTimeColumns are parsed as Italian-format dates,
    ''' and other columns are compared as numbers, then as dates, then as text.
    ''' </summary>
    Friend Class clsListviewSorter
        Implements IComparer

        Public Property SortColumn As Integer
        Public Property Order As SortOrder
        '-- columns holding dd/MM/yyyy dates, compared as dates (mdlSorting.ListViewColumnSorter)
        Public Property DateTimeColumns As New List(Of Integer)

        '-- initializes a new instance of the clsListViewSorter class
        Public Sub New(ByVal column_number As Integer, ByVal sort_order As SortOrder)
            SortColumn = column_number
            Order = sort_order
        End Sub

        '-- this method is inherited from the IComparer interface
        '-- it compares the two passed objects
        Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
            Dim item_x As ListViewItem = x
            Dim item_y As ListViewItem = y

            Dim string_x As String
            If item_x.SubItems.Count <= SortColumn Then
                string_x = ""
            Else
                string_x = item_x.SubItems(SortColumn).Text
            End If

            Dim string_y As String
            If item_y.SubItems.Count <= SortColumn Then
                string_y = ""
            Else
                string_y = item_y.SubItems(SortColumn).Text
            End If

            If DateTimeColumns.Contains(SortColumn) Then
                Dim date_x, date_y As Date
                ' A failed parse leaves Date.MinValue, so unreadable cells sort first in ascending
                ' order.
                Date.TryParse(string_x, New Globalization.CultureInfo("it-IT"), Globalization.DateTimeStyles.None, date_x)
                Date.TryParse(string_y, New Globalization.CultureInfo("it-IT"), Globalization.DateTimeStyles.None, date_y)
                Return If(Order = SortOrder.Ascending, date_x.CompareTo(date_y), date_y.CompareTo(date_x))
            End If
            ' Descending order swaps the operands instead of negating the result.
            If Order = SortOrder.Ascending Then
                If IsNumeric(string_x) And IsNumeric(string_y) Then
                    Return Val(string_x).CompareTo(Val(string_y))
                ElseIf IsDate(string_x) And IsDate(string_y) Then
                    Return Date.Parse(string_x).CompareTo(Date.Parse(string_y))
                Else
                    Return String.Compare(string_x, string_y)
                End If
            Else
                If IsNumeric(string_x) And IsNumeric(string_y) Then
                    Return Val(string_y).CompareTo(Val(string_x))
                ElseIf IsDate(string_x) And IsDate(string_y) Then
                    Return Date.Parse(string_y).CompareTo(Date.Parse(string_x))
                Else
                    Return String.Compare(string_y, string_x)
                End If
            End If
        End Function

    End Class

    ''' <summary>
    ''' Sorts a list when a header is clicked and marks the header with "&gt; " for ascending or
    ''' "&lt; " for descending. Clicking the same column again flips the order: "Nome" becomes "&gt;
    ''' Nome", then "&lt; Nome", then "&gt; Nome".
    ''' </summary>
    Friend Sub OrdinaLista(ByRef lista As ListView, ByVal e As ColumnClickEventArgs)
        '-- get the new sorting column
        Dim new_sorting_column As ColumnHeader = lista.Columns(e.Column)

        '-- figure out the new sorting order
        Dim sort_order As System.Windows.Forms.SortOrder
        ' With no marked header yet, the first sort is always ascending.
        If m_SortingColumn Is Nothing Then
            '-- new column, sort ascending
            sort_order = SortOrder.Ascending
        Else
            '-- see if this is the same column
            If new_sorting_column.Equals(m_SortingColumn) Then
                '-- same column..switch the sort order
                If m_SortingColumn.Text.StartsWith("> ") Then
                    sort_order = SortOrder.Descending
                Else
                    sort_order = SortOrder.Ascending
                End If
            Else
                '-- new column, sort ascending
                sort_order = SortOrder.Ascending
            End If

            '-- remove the old sort indicator
            m_SortingColumn.Text = m_SortingColumn.Text.Substring(2)
        End If

        '-- display the new sort order
        m_SortingColumn = new_sorting_column
        If sort_order = SortOrder.Ascending Then
            m_SortingColumn.Text = "> " & m_SortingColumn.Text
        Else
            m_SortingColumn.Text = "< " & m_SortingColumn.Text
        End If

        '-- create a comparer
        lista.ListViewItemSorter = New clsListviewSorter(e.Column, sort_order)
        '-- sort
        lista.Sort()
    End Sub
#End Region

    ''' <summary>
    ''' Rebuilds the shared device tables, keyed by device type, from ts_devices_list ordered by
    ''' devOrder and then devType.
    ''' </summary>
    Public Sub GetGlobalDevices(ByRef cn As SQLiteConnection)

        ' All four tables are cleared first; if anything fails later the exception is swallowed
        ' and they stay partly filled.
        devices_shared.devices_default_ports.Clear()
        devices_shared.devices_default_com_mode.Clear()
        devices_shared.devices_default_protocol.Clear()
        devices_shared.devices_names.Clear()

        Try

            Dim rS As DataTable = FillFromDA("SELECT * FROM ts_devices_list ORDER BY devOrder, devType", cn)

            For Each rowC As DataRow In rS.Rows
                Dim devType As ts_devices = CInt(rowC("devType"))
                Dim devTypeName As String = rowC("devTypeName").ToString
                Dim devComMode As ts_connection_mode = CInt(rowC("devDefaultMode"))
                Dim devComTCPPort As Integer = CInt(rowC("devDefaultPort"))
                ' A NULL protocol becomes "", which maps to undefined below.
                Dim devComTCPProtocol As String = If(IsDBNull(rowC("devDefaultProtocol")), "", rowC("devDefaultProtocol").ToString)

                'elenco nomi codici devices
                devices_shared.devices_names.Add(devType, devTypeName)

                'porte predefinite devices
                devices_shared.devices_default_ports.Add(devType, devComTCPPort)

                'modalita connessione predefinite devices
                devices_shared.devices_default_com_mode.Add(devType, devComMode)

                'protocollo
                Select Case devComTCPProtocol.ToLower
                    Case "tcp"
                        devices_shared.devices_default_protocol.Add(devType, ts_connection_protocol.tcp)
                    Case "udp"
                        devices_shared.devices_default_protocol.Add(devType, ts_connection_protocol.udp)
                    Case Else
                        devices_shared.devices_default_protocol.Add(devType, ts_connection_protocol.undefined)
                End Select
            Next
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Installs a JPG logo for a facility after the admin password check, copying it into
    ''' Folder.Img as the facility ID plus the extension, e.g. 3.jpg for facility 3.
    ''' </summary>
    Public Sub UpdateLogoStruttura(id_struttura As Integer)
        If frmMain.checkPwd(adm_pwd_strut) = False Then Exit Sub

        Try

            Dim dlgFile As New OpenFileDialog
            dlgFile.Title = "Selezionare immagine da usare come logo.."
            dlgFile.Filter = "JPG Image|*.jpg"
            dlgFile.ShowDialog()
            ' An empty FileName means the dialog was cancelled.
            If dlgFile.FileName = "" Then Exit Sub


            Dim file1 As New System.IO.FileInfo(dlgFile.FileName)
            ' Size in megabytes: 6,291,456 bytes is 6.0 and is rejected; exactly 5.0 is allowed.
            Dim fileLen As Double = file1.Length / 1024 / 1024

            If fileLen > 5 Then
                MessageBox.Show("La dimensione del file non deve superare i 5 MByte", "Dimensione file eccessiva!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            Dim newImg As String = String.Format("{0}{1}{2}", Folder.Img, id_struttura, file1.Extension)

            If File.Exists(newImg) Then
                If MessageBox.Show("Esiste già un logo caricato per questa struttura. Sovrascrivere?", "Logo già presente!", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.No Then
                    Exit Sub
                Else
                    Cursor.Current = Cursors.WaitCursor

                    File.Delete(newImg)
                    ' Short pause between deleting the old logo and copying the new one to the
                    ' same path.
                    Threading.Thread.Sleep(250)

                    Cursor.Current = Cursors.Default
                End If
            End If

            Cursor.Current = Cursors.WaitCursor

            File.Copy(file1.FullName, newImg)

            ' frmScreen1 refreshes its logo after the copy and also in the Catch, so the screen
            ' reflects whatever file is there after a failure.
            frmScreen1.updLogo()

            Cursor.Current = Cursors.Default

            MessageBox.Show("Logo caricato correttamente!", "Fatto!", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            frmScreen1.updLogo()
            Cursor.Current = Cursors.Default
            MessageBox.Show(ex.Message, "Operazione Fallita!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Module
