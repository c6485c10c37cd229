' Models members, their subscriptions, enrolments, certificates, payments, receipts and access
' records, plus the access readers, all stored in a SQLite database, together with INI-backed
' settings and the application root object. An ia_user loads its Utenti row by id and then fills
' its lists of ia_abbonamento_utente (each with its accesses, payments and disciplines),
' ia_iscrizione (with payments) and ia_certificato. Most persistence methods come in pairs: one
' opens a connection with NewCN and passes it to an overload that works on the caller's open
' connection, so several steps can share one connection. Most deletions only set a Stato column to
' an eliminated value, and payments reach either kind of payable item through Iogg_pagabile.
Imports Newtonsoft.Json
Imports System.Collections.Concurrent
Imports System.Data.SQLite
Imports CModule
Imports ToolKit

Public Module mdlClass
#Region "enum"
    ''' <summary>
    ''' The numeric values of these enums are what the Stato and similar integer columns hold. Rows
    ''' read back are cast straight to these types, and writes pass the enum as the parameter value,
    ''' so renumbering a member changes the meaning of rows already stored. abb_state serves both a
    ''' member's link row in Link_UserAbb and the subscription template in Abbonamenti.
    ''' </summary>
    Public Enum abb_state As Integer
        scaduto = 0
        attivo = 1
        eliminato = 2
        esaurito = 3
    End Enum
    Public Enum user_state As Integer
        bloccato = 0
        valido = 1
        eliminato = 2
    End Enum
    Public Enum abb_bloccato As Integer
        non_bloccato = 0
        bloccato = 1
    End Enum
    Public Enum mod_reg_accessi As Integer
        record_off = 0
        normal = 1
    End Enum
    Public Enum iscr_state As Integer
        undefined = 0
        valida = 1
        eliminata = 2
    End Enum
    Public Enum pag_state As Integer
        annullato = 0
        valido = 1
        eliminato = 2
    End Enum
    ''' <summary>
    ''' valido and rientro both count against a subscription's daily entry limit in valid_today, but
    ''' only valido counts as a used day in valida_giorni. Accesses with any other state are ignored
    ''' by both checks.
    ''' </summary>
    Public Enum access_state As Integer
        undefined = 0
        valido = 1
        eliminato = 2
        anomalia = 3
        rientro = 4
    End Enum
    ''' <summary>
    ''' Stored in Pagamenti.CosaPag, it tells whether a payment's idOggetto refers to a Link_UserAbb
    ''' row or to an Iscrizioni row. ia_pagamento.save writes it from the paid item's tipo.
    ''' </summary>
    Public Enum cosa_paga As Integer
        undefined = 0
        abbonamento = 1
        iscrizione = 2
    End Enum
    Public Enum device_state_icon As Integer
        conn_error_red = 0
        conn_ok = 1
        conn_error_orange = 2
        not_yet_pinged = 3
        disabled = 4
    End Enum
    Public Enum device_sync As Integer
        not_initialized = 0
        initalized = 1
        ready = 2
    End Enum
    Public Enum device_states As Integer
        undefined = 0
        normal = 1
        deleted = 2
    End Enum
#End Region

    ''' <summary>
    ''' Thin wrapper over the Win32 private-profile API. Every value is read and written as text in
    ''' an INI file, grouped by section (gruppo) and key (elemento), and both calls fall back to
    ''' iniPath when no file path is given.
    ''' </summary>
    Public Class IniCommands
        Friend Declare Auto Function GetPrivateProfileString Lib "kernel32.dll" (ByVal lpApplicationName As String, ByVal lpKeyName As String,
                                                                                 ByVal lpDefault As String, ByVal lpReturnedString As String,
                                                                                 ByVal nSize As Integer, ByVal lpFileName As String) As Integer

        Friend Declare Auto Function WritePrivateProfileString Lib "kernel32.dll" (ByVal lpApplicationName As String, ByVal lpKeyName As String,
                                                                                   ByVal lpString As String, ByVal lpFileName As String) As Integer
        ''' <summary>
        ''' Starts empty and is used by every call made with the default filePath, so it must be
        ''' assigned before reads and writes can reach the application's own file.
        ''' </summary>
        Friend iniPath As String = ""

        ''' <summary>
        ''' Returns Object: a String when the key holds text, and otherwise whatever object was
        ''' passed as the default. Callers such as App_Database.Load therefore rely on implicit
        ''' conversion to Boolean or Integer.
        ''' </summary>
        Public Function Read(gruppo As String, elemento As String,
                             Optional val_predefinito As Object = Nothing, Optional filePath As String = "") As Object
            If filePath = "" Then filePath = iniPath
            Dim c As Object
            Try
                'Se il file non esiste crea assegna i valori predefiniti
                Dim valore As String = New String(" "c, 255)
                Dim numchars As String
                Dim defval As String = ""
                ' The API copies the value into the 255-space buffer and returns how many
                ' characters it wrote, so only that prefix is kept, and a longer value comes back
                ' cut to fit the buffer. The default passed to the API is empty, so a missing key
                ' and a key with an empty value both give length zero and fall through to
                ' val_predefinito.
                numchars = CStr(GetPrivateProfileString(gruppo, elemento, defval, valore, valore.Length, filePath))
                c = valore.Substring(0, numchars)
                If c.ToString.Length = 0 Then
                    c = val_predefinito
                End If
            Catch
                ' Any exception in the lookup or the substring step also yields the caller's
                ' default instead of propagating.
                c = val_predefinito
            End Try
            Return c
        End Function

        ''' <summary>
        ''' Boolean and Integer arguments, as App_Database.Save passes them, are converted to text
        ''' by Visual Basic when bound to valore. The API's own return value is not inspected, so
        ''' False comes only from an exception, and True does not by itself show that the file
        ''' changed.
        ''' </summary>
        Public Function Write(gruppo As String, elemento As String, valore As String, Optional filePath As String = "") As Boolean
            If filePath = "" Then filePath = iniPath
            Try
                'Scrive nel file
                WritePrivateProfileString(gruppo, elemento, valore, filePath)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function
    End Class

    Friend saveLogs As Boolean = True
    Friend startupBackup As Boolean = True
    ''' <summary>
    ''' Shared INI accessor used by App_Database.Load and Save. Its iniPath is empty until something
    ''' assigns it.
    ''' </summary>
    Public Ini As New IniCommands

    ''' <summary>
    ''' checkPwd prompts only when adm_usaPwd is True and adm_pwd is not empty. The remaining
    ''' adm_pwd_* Booleans are per-area switches whose defaults leave only the admin panel flag set
    ''' to True.
    ''' </summary>
    Friend adm_usaPwd As Boolean = False
    Friend adm_pwd As String = ""
    Friend adm_pwd_avvio As Boolean = False
    Friend adm_pwd_logsOp As Boolean = False
    Friend adm_pwd_admPanel As Boolean = True
    Friend adm_pwd_settings As Boolean = False
    Friend adm_pwd_pag As Boolean = False
    Friend adm_pwd_strut As Boolean = False
    Friend adm_pwd_reports As Boolean = False
    Friend adm_pwd_abb_new As Boolean = False
    Friend adm_pwd_abb_edit As Boolean = False
    Friend adm_pwd_abb_del As Boolean = False
    Friend adm_pwd_iscr_new As Boolean = False
    Friend adm_pwd_iscr_edit As Boolean = False
    Friend adm_pwd_iscr_del As Boolean = False
    Friend adm_pwd_iscr_newItems As Boolean = False
    Friend adm_pwd_iscr_editItems As Boolean = False
    Friend adm_pwd_let_new As Boolean = False
    Friend adm_pwd_let_edit As Boolean = False
    Friend adm_pwd_let_del As Boolean = False
    Friend adm_pwd_let_aziona As Boolean = False

    ''' <summary>
    ''' Wraps the trimmed text and an integer value in a comboElement. The ComboBox displays the
    ''' text through ToString, and SelectComboValue can later find the item by its value.
    ''' </summary>
    Friend Sub AddComboItem(ByRef cBox As ComboBox, itemText As String, itemValue As Integer)
        Dim item As New comboElement(Trim(itemText), itemValue)
        cBox.Items.Add(item)
    End Sub

    ''' <summary>
    ''' Scans the items from the first and selects the first one whose value matches. With no match,
    ''' or an empty list, SelectedIndex keeps its previous value. Items are read late-bound through
    ''' .value, so an item that is not a comboElement makes the access throw; the error is swallowed
    ''' and shown only when DEBUG is set.
    ''' </summary>
    Friend Sub SelectComboValue(ByRef cBox As ComboBox, itemValue As Integer)
        Try
            If cBox.Items.Count > 0 Then
                For i As Integer = 0 To cBox.Items.Count - 1
                    If cBox.Items(i).value = itemValue Then
                        cBox.SelectedIndex = i
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            If DEBUG Then MessageBox.Show("Debug: " & ex.Message, "Oops!", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    ''' <summary>
    ''' Application root object built on tscore.appbase. It creates the database options, the
    ''' settings cache and the log writer once, and its Load and Save forward to the first two in a
    ''' fixed order.
    ''' </summary>
    Public Class App_Services
        Inherits tscore.appbase
        Implements tscore.ITS_Application

        Friend Database As App_Database
        Public Settings As App_Settings
        Public Logs As TS_Log

        Public ReadOnly Property shortcut_smartsync_clearafter As Integer Implements tscore.ITS_Application.shortcut_smartsync_clearafter
            Get
                Return 0
            End Get
        End Property

        ''' <summary>
        ''' MyBase receives the application code with the fixed kind "app", Debug and Demo are
        ''' forced to False, and the log file name takes the prefix "Wellness". Nothing is read from
        ''' disk here, so Load must run before Database or Settings hold stored values.
        ''' </summary>
        Sub New(app_cod As String)
            MyBase.New(app_cod, "app")
            Debug = False
            Demo = False
            Database = New App_Database
            Settings = New App_Settings
            Logs = New TS_Log("Wellness")

            Icon = My.Resources.icona_iaw_64x64

        End Sub

        ''' <summary>
        ''' Database.Load reads its INI values first, then Settings.Load queries the Settings table
        ''' through NewCN. BloccoIscr, BloccoCert and receipt numbering all read that cached table,
        ''' so they fail until this has run.
        ''' </summary>
        Public Sub Load()
            Database.Load()
            Settings.Load()
        End Sub

        ''' <summary>
        ''' App_Settings.Save has an empty body, so the only thing written here is the database
        ''' section of the INI file.
        ''' </summary>
        Public Sub Save()
            Database.Save()
            Settings.Save()
        End Sub

        ''' <summary>
        ''' Joins ver and build, padding build to two digits. For example, if ver renders as "5" and
        ''' build is 7, the result is "5.07"; with forceNumeric every dot is removed, giving "507".
        ''' </summary>
        Function GetVersion(Optional forceNumeric As Boolean = False) As String
            Dim s As String = ver.ToString & "." & build.ToString.PadLeft(2, "0")
            If forceNumeric Then s = s.Replace(".", "")
            Return s
        End Function

        ''' <summary>
        ''' Returns True at once when password use is off, when no password is set, or when the
        ''' caller passes richiedente False. Only when all three conditions call for a check does it
        ''' show the password dialog.
        ''' </summary>
        Friend Function checkPwd(Optional richiedente As Boolean = True) As Boolean
            If Not adm_usaPwd Then Return True
            If adm_pwd.Length = 0 Then Return True
            If Not richiedente Then Return True

            Dim i As Integer = 0
            ' A fresh frmPwd is created for each attempt and receives the attempt number through
            ' numTry. OK returns True and Cancel returns False; any other dialog result shows the
            ' form again with the count raised by one, so the loop ends only on OK or Cancel.
            Do
                i += 1
                frmPwd1 = New frmPwd
                frmPwd1.numTry = i
                Select Case frmPwd1.ShowDialog()
                    Case DialogResult.OK ' Password ok
                        Return True
                    Case DialogResult.Cancel
                        Return False
                    Case Else
                End Select
            Loop Until 1 = 0

        End Function

        ''' <summary>
        ''' Sends one validate_key_token request to ts_WebActivator carrying the key type, SERIAL,
        ''' TOKEN, AZIENDA and the application code, and returns the text that .go answers.
        ''' Interpreting that answer is left to the caller.
        ''' </summary>
        Friend Function CheckKeyAndToken() As String
            With New sr_generic_request("validate_key_token", Nothing)
                .params("key_type") = key_type.guid_sl.ToInt
                .params("key_code") = SERIAL
                .params("key_token") = TOKEN
                .params("company") = AZIENDA
                .params("app_cod") = APP.cod
                Return .go(ts_WebActivator, Nothing)
            End With
        End Function

    End Class

    ''' <summary>
    ''' Every folder except User sits under App. Field initializers build these paths before the
    ''' constructor body runs, so each CheckDir call already sees a complete path.
    ''' </summary>
    Public Class App_Folders
        Friend App As String = WorkWithGuid.AllUsersDataFolder.ToString
        Friend User As String = WorkWithGuid.UserRoamingDataFolder.ToString
        Friend Report As String = App & "report\"
        Friend Img As String = App & "img\"
        Friend Iscritti As String = App & "iscritti\"
        Friend Tmp As String = App & "tmp\"
        Public Log As String = App & "log\"
        Friend Backup As String = App & "backup\"

        ''' <summary>
        ''' Creates any folder that does not exist yet. CheckDir swallows errors and its result is
        ''' ignored here, so construction completes even when a folder cannot be created.
        ''' </summary>
        Public Sub New()

            CheckDir(App)
            CheckDir(Report)
            CheckDir(User)
            CheckDir(Img)
            CheckDir(Iscritti)
            CheckDir(Tmp)
            CheckDir(Log)
            CheckDir(Backup)
        End Sub

        ''' <summary>
        ''' Returns True when the folder already exists or has just been created
        ''' (Directory.CreateDirectory also creates missing parent folders), and False on any
        ''' exception.
        ''' </summary>
        Private Function CheckDir(dir As String) As Boolean
            Try
                If Not IO.Directory.Exists(dir) Then
                    IO.Directory.CreateDirectory(dir)
                End If
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function
    End Class

    ''' <summary>
    ''' Caches the whole Settings table in dt_settings. Rows are found by their integer Cod and read
    ''' from columns Val1 to Val5, and the cache is refreshed only when Load runs again.
    ''' </summary>
    Public Class App_Settings
        Public dt_settings As DataTable

        ''' <summary>
        ''' True when the settings row with Cod 4 has Val5 equal to 1. If Load has not run or that
        ''' row is missing, FirstOrDefault yields Nothing and reading Val5 throws.
        ''' </summary>
        Public ReadOnly Property BloccoIscr As Boolean
            Get
                Return dt_settings.AsEnumerable.Where(Function(x) x.Item("Cod") = 4).FirstOrDefault.Item("Val5") = 1
            End Get
        End Property

        ''' <summary>
        ''' Same rule as BloccoIscr, read from the row with Cod 5.
        ''' </summary>
        Public ReadOnly Property BloccoCert As Boolean
            Get
                Return dt_settings.AsEnumerable.Where(Function(x) x.Item("Cod") = 5).FirstOrDefault.Item("Val5") = 1
            End Get
        End Property

        ''' <summary>
        ''' Opens and disposes its own connection. The overload below lets a caller reload the cache
        ''' on a connection it already holds.
        ''' </summary>
        Public Sub Load()
            Using cSQL As SQLiteConnection = NewCN()
                Load(cSQL)
            End Using
        End Sub

        Public Sub Load(ByRef cn As SQLiteConnection)
            dt_settings = FillFromDA("SELECT * FROM Settings", cn)
        End Sub

        ' Nothing to write: the forms save each setting with their own UPDATE Settings.
        Public Sub Save()
        End Sub
    End Class

    ''' <summary>
    ''' Holds the database location, backup options and connection-string builders, plus a one-off
    ''' import from an older Access file or from the built-in schema. Path and PathMDB are fixed
    ''' from Folder.App when the instance is created, so later changes to Folder do not move them.
    ''' </summary>
    Public Class App_Database
        Friend Path As String = String.Format("{0}dbWellness.sqlite", Folder.App)
        Friend PathMDB As String = String.Format("{0}dbWellness.mdb", Folder.App)
        ''' <summary>
        ''' Psw and the dump options round-trip through the INI section named by Cod, with Psw
        ''' passed through cryptStr before writing and after reading.
        ''' </summary>
        Friend Psw As String = ""
        Friend dumpPath As String = Folder.Backup
        Friend autoDump As Boolean = True
        Friend maxDump As Integer = 90

        ''' <summary>
        ''' Selects which connection string GetConnectionString builds. undefined matches no case
        ''' and produces an empty string.
        ''' </summary>
        Public Enum dbmode
            undefined = 0
            file = 1
            memory = 2
            memory_shared = 3
        End Enum

        Friend ReadOnly Cod As String = "database"
        Public Function GetMdbConnectionString(mdb_Path As String) As String
            Dim s As String = ""
            Try
                s = String.Format("Provider=Microsoft.Jet.OLEDB.4.0;Data Source={0}", mdb_Path)
            Catch ex As Exception
                Console.WriteLine("[F0S3OT8G] EX GetConnectionString: " & ex.Message)
            End Try
            Return s
        End Function

        ''' <summary>
        ''' memory gives each connection its own private database, which disappears when that
        ''' connection closes; import_from_mdb uses it as a staging area. memory_shared names a
        ''' shared-cache in-memory database. file points at APP.Database.Path, the global instance's
        ''' path rather than this instance's own field.
        ''' </summary>
        Public Function GetConnectionString(Optional inMemory As dbmode = dbmode.file) As String
            Dim s As String = ""
            Try
                Select Case inMemory
                    Case dbmode.memory
                        s = "Data Source=:memory:;Version=3;New=True;Compress=True;PRAGMA journal_mode=WAL;"
                    Case dbmode.memory_shared
                        s = "FullUri=file::memory:?cache=shared;ToFullPath=false"
                    Case dbmode.file
                        s = String.Format("Data Source={0};Version=3;New=True;Compress=True;PRAGMA journal_mode=WAL;", APP.Database.Path)
                End Select
            Catch ex As Exception
                Console.WriteLine("[1ZQLH10L] EX GetConnectionString: " & ex.Message)
            End Try
            Return s
        End Function

        ''' <summary>
        ''' Uses the same options as file mode but points at any given database file.
        ''' </summary>
        Public Function GetConnectionString(dbPath As String) As String
            Dim s As String = ""
            Try
                s = String.Format("Data Source={0};Version=3;New=True;Compress=True;PRAGMA journal_mode=WAL;", dbPath)
            Catch ex As Exception
                Console.WriteLine("[T1EV2SRO] EX GetConnectionString: " & ex.Message)
            End Try
            Return s
        End Function

        ''' <summary>
        ''' Writes to the INI section "database" through Ini.Write; Boolean and Integer values are
        ''' converted to text, and the empty filePath means iniPath is used.
        ''' </summary>
        Public Sub Save()
            Ini.Write(Cod, "Path", Path, "")
            Ini.Write(Cod, "Psw", cryptStr(Psw, False), "")
            Ini.Write(Cod, "autoDump", autoDump, "")
            Ini.Write(Cod, "dumpPath", dumpPath, "")
            Ini.Write(Cod, "maxDump", maxDump, "")
        End Sub
        ''' <summary>
        ''' Reads back what Save writes except Path, which keeps the value built from Folder.App.
        ''' Each Read falls back to the given default when the key is missing or empty, and its
        ''' String result is converted implicitly to Boolean or Integer on assignment.
        ''' </summary>
        Public Sub Load()
            Psw = cryptStr(Ini.Read(Cod, "Psw", "", ""), True)
            autoDump = Ini.Read(Cod, "autoDump", True, "")
            dumpPath = Ini.Read(Cod, "dumpPath", Folder.Backup, "")
            maxDump = Ini.Read(Cod, "maxDump", 90, "")
        End Sub

        ''' <summary>
        ''' Opens its own file-mode connection and hands it to runUpdate. The overload lets callers
        ''' run the update on a connection they already hold.
        ''' </summary>
        Public Function dbUpdate() As Boolean
            Using cnTmp As New SQLiteConnection(APP.Database.GetConnectionString(dbmode.file))
                cnTmp.Open()
                Return dbUpdate(cnTmp)
            End Using
        End Function
        Public Function dbUpdate(ByRef cn As SQLiteConnection)
            Return runUpdate(cn)
        End Function


        ''' <summary>
        ''' Importa un vecchio database .mdb end ne genera uno nuovo .sqlite.
        ''' </summary>
        ''' <param name="db_mdb">File .mdb sorgente</param>
        ''' <returns>True se è andato a buon fine.</returns>
        Public Function import_from_mdb(db_mdb As IO.FileInfo) As Boolean
            ' Builds the whole copy in a private in-memory database and writes it to the file only
            ' at the end, with BackupDatabase. An error inside one table is caught and logged, and
            ' the loop continues with the next table; only errors outside the table loop make the
            ' result False.
            Dim success As Boolean = False
            Try
                Using cn_sqlite As New SQLiteConnection(GetConnectionString(dbmode.memory))
                    cn_sqlite.Open()

                    Using cn_Mdb As New OleDb.OleDbConnection(GetMdbConnectionString(db_mdb.FullName))
                        cn_Mdb.Open()
                        ' Restricting the schema query to type TABLE leaves out views and system
                        ' tables of the Access file.
                        Dim dtTables As DataTable = cn_Mdb.GetOleDbSchemaTable(System.Data.OleDb.OleDbSchemaGuid.Tables, {Nothing, Nothing, Nothing, "TABLE"})
                        For Each rowTable As DataRow In dtTables.Rows
                            Try
                                Dim table_name As String = rowTable("TABLE_NAME")
                                Dim da As New System.Data.OleDb.OleDbDataAdapter(String.Format("SELECT * FROM {0}", table_name), cn_Mdb)
                                Dim dt As New DataTable
                                ' With AcceptChangesDuringFill off, every filled row stays in the
                                ' Added state. That is what makes DAsqlite.Update issue an INSERT
                                ' for each row further down.
                                da.AcceptChangesDuringFill = False
                                da.Fill(dt)
                                Dim cmd As New OleDb.OleDbCommand() With {.Connection = cn_Mdb, .CommandText = String.Format("SELECT * FROM {0}", table_name)}
                                ' A KeyInfo reader exposes a schema table with key and type
                                ' details for each column. It is closed at once because only that
                                ' schema is needed.
                                Dim dr As System.Data.OleDb.OleDbDataReader = cmd.ExecuteReader(CommandBehavior.KeyInfo)
                                Dim dt_schema As DataTable = dr.GetSchemaTable
                                dr.Close()
                                'aggiungo column_default
                                dt_schema.Columns.Add("COLUMN_DEFAULT")
                                'aggiung return default se esiste
                                Dim dtSchema As DataTable = cn_Mdb.GetSchema("Columns", {Nothing, Nothing, table_name, Nothing})
                                ' GetSchema("Columns") carries each column's default value, which
                                ' the reader schema lacks. That value is copied into the added
                                ' COLUMN_DEFAULT column of the row with the same ColumnName; if no
                                ' row matches, First throws and the table is handled by the
                                ' per-table Catch.
                                For Each dr_col_schema As DataRow In dtSchema.Rows
                                    dt_schema.AsEnumerable.Where(Function(x) x("ColumnName") = dr_col_schema("COLUMN_NAME")).First()("COLUMN_DEFAULT") = dr_col_schema("COLUMN_DEFAULT")
                                Next
                                'crea tabella in sqlite
                                Dim sqliteTable As New ToolKit.SQLiteTableCreator(cn_sqlite) With {.DestinationTableName = table_name}
                                ' SQLiteTableCreator builds the destination table in the in-memory
                                ' database from the schema table enriched with defaults.
                                sqliteTable.Create(dt_schema)
                                'inserisci dati in sqlite
                                Dim DAsqlite As New SQLiteDataAdapter(String.Format("SELECT * FROM {0}", table_name), cn_sqlite)
                                ' The builder is not referenced again, but creating it attaches it
                                ' to DAsqlite, where it supplies the INSERT command that Update
                                ' needs.
                                Dim CBsqlite As New SQLiteCommandBuilder(DAsqlite)
                                DAsqlite.Update(dt)
                            Catch ex As Exception
                                Console.WriteLine(String.Format("[2KVS9SHL] {0}", ex.Message))
                            End Try
                        Next
                        cn_Mdb.Close()
                    End Using

                    'salvo su disco
                    Using cn_file As New SQLiteConnection(GetConnectionString(dbmode.file))
                        cn_file.Open()
                        ' A page count of -1 copies every page of the in-memory main database into
                        ' the file database in one step. The file connection uses dbmode.file, so
                        ' the target is APP.Database.Path.
                        cn_sqlite.BackupDatabase(cn_file, "main", "main", -1, Nothing, 0)
                        cn_file.Close()
                    End Using
                    cn_sqlite.Close()
                End Using
                success = True
            Catch ex As Exception
                Console.WriteLine(String.Format("[IY7VOR8A] [Ex]import_schema: {0}", ex.Message))
                success = False
            End Try
            Return success
        End Function

        ''' <summary>
        ''' Runs the default_schema resource as a single command on the file database. There is no
        ''' Try, so a failing script throws to the caller, and the function returns True whenever it
        ''' returns at all.
        ''' </summary>
        Public Function import_default_schema() As Boolean
            Dim success As Boolean = False
            Using cn_file As New SQLiteConnection(GetConnectionString(dbmode.file))
                cn_file.Open()
                Dim cmd As New SQLiteCommand(My.Resources.default_schema, cn_file)
                cmd.ExecuteNonQuery()
                success = True
                cn_file.Close()
            End Using
            Return success
        End Function

    End Class

    ''' <summary>
    ''' Each instance names its own log file from its creation time, so separate runs write separate
    ''' files. Write goes through tsglobal.logger, which Init creates and starts with LogMethod as
    ''' its callback.
    ''' </summary>
    Public Class TS_Log
        Public current_log_file As String
        Public Sub New()
            ' The name carries a fifteen-character stamp of date and time down to the second,
            ' formatted yyyyMMdd_HHmmss.
            current_log_file = String.Format("TS_log_{0}.txt", Now.ToString("yyyyMMdd_HHmmss"))
        End Sub
        Public Sub New(prefix As String)
            current_log_file = String.Format("{0}_log_{1}.txt", prefix, Now.ToString("yyyyMMdd_HHmmss"))
        End Sub

        ''' <summary>
        ''' Touches the log file under Folder.Log first, then replaces tsglobal.logger with a new
        ''' LogWriter started on LogMethod.
        ''' </summary>
        Public Sub Init()
            ToolKit.common.FileWrite(Folder.Log & current_log_file, "", True, False)
            tsglobal.logger = New LogWriter
            tsglobal.logger.Start(AddressOf LogMethod, Nothing)
        End Sub

        ''' <summary>
        ''' Appends one line, prefixed with a timestamp to the second, to the file chosen in the
        ''' constructor.
        ''' </summary>
        Public Sub LogMethod(log_message As String)
            ToolKit.common.FileWrite(Folder.Log & current_log_file, String.Format("{0}: {1}", DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss"), log_message), True, False)
        End Sub


        ''' <summary>
        ''' Any exception from the logger is printed to the console instead of reaching the caller.
        ''' </summary>
        Public Sub Write(text As String)
            Try
                tsglobal.logger.WriteLine(text)
            Catch ex As Exception
                Console.WriteLine("LogWriter error! " & ex.Message)
            End Try
        End Sub

    End Class

    ''' <summary>
    ''' Record of one user's UtentiFP data. The shadowing nData and sData properties forward to the
    ''' nData1 and sData1 members.
    ''' </summary>
    Public Class bioInfo_Wellness
        Inherits tscore.bioInfo

        Friend Shadows Property nData As Integer
            Get
                Return nData1
            End Get
            Set(value As Integer)
                nData1 = value
            End Set
        End Property
        Friend Shadows Property sData As String
            Get
                Return sData1
            End Get
            Set(value As String)
                sData1 = value
            End Set
        End Property

        Public Sub New()
            idBio = 0
            idUser = 0
            bioType = 0
            bioIndex = 0
            nData = 0
            sData = ""
        End Sub

        ''' <summary>
        ''' An idUser of 0 returns False without a query. bioIndex picks the column pair, so
        ''' bioIndex 2 targets sData2 and nData2, the slot ia_bio reports through HasBio2. When
        ''' idBio is 0 a new row is inserted with TermType 2; otherwise the existing row is updated
        ''' by its ID.
        ''' </summary>
        Public Overrides Function Save() As Boolean
            If IsNothing(Me) OrElse idUser = 0 Then
                Return 0
            Else
                Dim q As String = ""
                If idBio = 0 Then
                    q = String.Format("INSERT INTO UtentiFP (idUser, TermType, sData{0}, nData{1}) VALUES ({2},2, @sData, @nData)", bioIndex.ToString, bioIndex.ToString, idUser)
                Else
                    q = String.Format("UPDATE UtentiFP Set sData{0} = @sData, nData{1} = @nData WHERE ID = {2}", bioIndex.ToString, bioIndex.ToString, idBio)
                End If
                Return ScriviQuery(q, sData, nData)
            End If
        End Function
    End Class

    ''' <summary>
    ''' ComboBox entry that shows text through ToString and keeps an integer value for AddComboItem
    ''' and SelectComboValue.
    ''' </summary>
    Friend Class comboElement
        Public text As String
        Public value As Integer

        Public Overrides Function ToString() As String
            Return text
        End Function

        Public Sub New(text_ As String, value_ As Integer)
            text = text_
            value = value_
        End Sub
    End Class

    ''' <summary>
    ''' Adapter that exposes a Devices.IA_Device through flat properties. Every property here reads
    ''' or writes d, so d must be assigned before any property is touched; RegAccessi, sync, delay
    ''' and stato are plain fields of the wrapper.
    ''' </summary>
    Public Class w_device
        Private _d As Devices.IA_Device
        Public Property d As Devices.IA_Device
            Get
                Return _d
            End Get
            Set(value As Devices.IA_Device)
                _d = value
            End Set
        End Property

        Public Property Desc As String
            Get
                Return d.devName
            End Get
            Set(value As String)
                d.devName = value
            End Set
        End Property
        Public Property id As Integer
            Get
                Return d.idDevice
            End Get
            Set(value As Integer)
                d.idDevice = value
            End Set
        End Property
        Public Property Mode As Devices.ts_connection_mode
            Get
                Return d.connType
            End Get
            Set(value As Devices.ts_connection_mode)
                d.connType = value
            End Set
        End Property
        Public Property port As Integer
            Get
                Return d.Port
            End Get
            Set(value As Integer)
                d.Port = value
            End Set
        End Property
        Public Property addr As String
            Get
                Return d.addr
            End Get
            Set(value As String)
                d.addr = value
            End Set
        End Property
        Public Property Type As Devices.ts_devices
            Get
                Return d.devType
            End Get
            Set(value As Devices.ts_devices)
                d.devType = value
            End Set
        End Property
        ''' <summary>
        ''' Combines the description and the id; for example, a description "Ingresso" with id 3
        ''' gives "Ingresso (3)".
        ''' </summary>
        Public ReadOnly Property DevFullName As String
            Get
                Return String.Format("{0} ({1})", Desc, id)
            End Get
        End Property

        ''' <summary>
        ''' Both ValidateIP and Ping act only when Mode equals 1; any other mode returns False
        ''' without touching the network. Ping waits at most durata_millisec for an answer.
        ''' </summary>
        Public ReadOnly Property ValidateIP As Boolean
            Get
                Return If(Mode = 1, mdlComune.IsValidIP(addr), False)
            End Get
        End Property
        Public ReadOnly Property Ping(durata_millisec As Integer) As Boolean
            Get
                Return If(Mode = 1, My.Computer.Network.Ping(addr, durata_millisec), False)
            End Get
        End Property

        ''' <summary>
        ''' These four values live only in the wrapper, not in d. They are filled from the Lettori
        ''' columns RegAccessi, Sync, Stato and Delay.
        ''' </summary>
        Public RegAccessi As mod_reg_accessi
        Public sync As device_sync
        Public delay As Integer
        Public stato As device_states = device_states.undefined
        ' Not a Lettori.Stato value (0, 1, 2): the yellow icon's number, so no stored reader matches it.
        Public Enum ts_stato_terminali As Integer
            not_yet_pinged = device_state_icon.not_yet_pinged
        End Enum

        ''' <summary>
        ''' Picks the concrete device class by looking up the Tipo column in the CV, AV and AVCom
        ''' lists. A type that is in none of them leaves d as it was, so when d is still unset the
        ''' type must belong to one of the three lists.
        ''' </summary>
        Private Sub populate(ByVal dr As DataRow)
            With dr
                Dim tipo As Devices.ts_devices = CType(!Tipo, Devices.ts_devices)
                Select Case True
                    Case Devices.devices_shared.devList_CV.Contains(tipo) : d = New Devices.CV_Device
                    Case Devices.devices_shared.devList_AV.Contains(tipo) : d = New Devices.AVOld_Device
                    Case Devices.devices_shared.devList_AVCom.Contains(tipo) : d = New Devices.AVCom_Device
                    Case Else
                End Select

                'Nuova versione IA_Device
                id = !ID
                ' The numeric columns (ID, Tipo, Port, Mode, RegAccessi, Sync, Stato, Delay) are
                ' converted implicitly, so a NULL in any of them throws. Descrizione and Address
                ' go through ToString and accept NULL.
                Type = !Tipo
                Desc = !Descrizione.ToString
                addr = !Address.ToString
                port = !Port
                Mode = !Mode
                RegAccessi = !RegAccessi
                sync = !Sync
                stato = !Stato
                delay = !Delay
            End With
        End Sub

        ''' <summary>
        ''' Builds the wrapper from a Lettori row the caller has already read.
        ''' </summary>
        Public Sub New(dr As DataRow)
            populate(dr)
        End Sub

        ''' <summary>
        ''' id_ 0 builds an unsaved reader with defaults; any other value loads that Lettori row.
        ''' This overload opens and closes its own connection, while the next one reuses the
        ''' caller's.
        ''' </summary>
        Public Sub New(Optional id_ As Integer = 0)
            Using cn As SQLiteConnection = NewCN()
                new_constructor(cn, id_)
                cn.Close()
            End Using
        End Sub
        Public Sub New(ByRef cn As SQLiteConnection, Optional id_ As Integer = 0)
            new_constructor(cn, id_)
        End Sub

        Private Sub new_constructor(ByRef cn As SQLiteConnection, Optional id_ As Integer = 0)
            Dim sSQL As String = ""
            ' A new reader starts as an AVOld_Device with an undefined type and a preset TCP/IP
            ' address and port, so d is set in this branch.
            If id_ = 0 Then
                'nuovo
                d = New Devices.AVOld_Device
                Type = Devices.ts_devices.undefined
                Desc = ""
                addr = "192.168.0.218"
                port = 5010
                Mode = Devices.ts_connection_mode.tcp_ip
                RegAccessi = mod_reg_accessi.normal
                sync = device_sync.not_initialized
                delay = 0
                stato = device_states.normal
            Else
                'caricamento
                Try
                    sSQL = "SELECT * FROM Lettori WHERE ID = @id"
                    Dim dt As DataTable = FillFromDA(sSQL, cn, id_)
                    ' When no row matches, populate is not called and d keeps its value, which is
                    ' Nothing in a new object.
                    If dt.Rows.Count > 0 Then
                        Dim dr As DataRow = dt.Rows(0)
                        populate(dr)
                    End If
                    dt.Dispose()
                Catch ex As Exception
                    ' Load errors are shown in a message box together with the query text and are
                    ' not rethrown, so the constructor still returns an object.
                    MessageBox.Show(String.Format("[K3JU3TFS] {0}{1}{2}Query:{3}{4}", ex.Message, mdlComune.NL, mdlComune.NL, mdlComune.NL, sSQL), "Errore!")
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Re-reads the row for the current id and overwrites every populated value; id 0 means the
        ''' reader was never saved, and the reload is skipped. Because populate keeps d when Tipo
        ''' matches no list, the old device object stays in that case.
        ''' </summary>
        Public Sub reload()
            If id = 0 Then Exit Sub
            Using cn As SQLiteConnection = NewCN()
                reload(cn)
                cn.Close()
            End Using
        End Sub

        Public Sub reload(cn As SQLiteConnection)
            If id = 0 Then Exit Sub
            Dim dt As DataTable = FillFromDA("SELECT * FROM Lettori WHERE ID = @id", cn, id)
            If dt.Rows.Count > 0 Then populate(dt.Rows(0))
        End Sub

        ''' <summary>
        ''' Clears Sync only in the database row; the in-memory sync field keeps its value until
        ''' reload.
        ''' </summary>
        Public Function DeSync() As Boolean
            If id = 0 Then Return False
            Return ScriviQuery("UPDATE Lettori SET Sync = 0 WHERE ID = @id", id)
        End Function
        ''' <summary>
        ''' Forwards to the device object with clock sync, a ping first, and a 750 ms latency
        ''' ceiling as defaults.
        ''' </summary>
        Public Function Connect(Optional ForceSyncClock As Boolean = True, Optional ping_device As Boolean = True,
                                Optional max_latency As Integer = 750) As Boolean
            Return d.Connect(ForceSyncClock, ping_device, max_latency)
        End Function

    End Class

    ''' <summary>
    ''' Packs the flags mat, pom, sera and h24 into the single integer stored in
    ''' Link_UserAbb.TimeZone through calcola.
    ''' </summary>
    Public Class ia_tz
        Public mat As Boolean = False
        Public pom As Boolean = False
        Public sera As Boolean = False
        Public h24 As Boolean = False

        Public Property calcola As Integer
            Get
                ' h24 takes precedence over the other three flags, so any combination with h24
                ' True reads 9. Otherwise each of the eight combinations of mat, pom and sera maps
                ' to one code from 1 to 8: for example, mat and sera True with pom False gives 7,
                ' and no flag set gives 1.
                If h24 Then Return 9
                If mat = False And pom = False And sera = False Then Return 1
                If (mat = True And pom = True And sera = True) Then Return 2
                If (mat = True And pom = False And sera = False) Then Return 3
                If (mat = False And pom = True And sera = False) Then Return 4
                If (mat = False And pom = False And sera = True) Then Return 5
                If (mat = True And pom = True And sera = False) Then Return 6
                If (mat = True And pom = False And sera = True) Then Return 7
                If (mat = False And pom = True And sera = True) Then Return 8
                '  9 = 24h
                Return 1
            End Get
            Set(value As Integer)
                ' 1 = nessuna (solo messaggio)
                ' 9 = 24h
                If value = 9 Then h24 = True
                '2 = 1 2 3 
                If value = 2 Then
                    ' The setter only ever turns flags on. On a fresh instance, as New(tz) uses
                    ' it, writing a code and reading it back returns the same code, while 1 or any
                    ' unlisted value leaves every flag False and reads back as 1. Writing onto
                    ' flags already set merges them: mat True plus code 4 reads 6.
                    mat = True
                    pom = True
                    sera = True
                End If
                '3 = 1 
                If value = 3 Then mat = True
                '4 = 2 
                If value = 4 Then pom = True
                '5 = 3 
                If value = 5 Then sera = True
                '6 = 1 2
                If value = 6 Then
                    mat = True
                    pom = True
                End If
                '7 = 1 3        
                If value = 7 Then
                    mat = True
                    sera = True
                End If
                '8 = 23
                If value = 8 Then
                    pom = True
                    sera = True
                End If

            End Set
        End Property

        Public Sub New()
        End Sub
        Public Sub New(tz As Integer)
            calcola = tz
        End Sub
        Public Sub New(_mat As Boolean, _pom As Boolean, _sera As Boolean)
            new_sub(_mat, _pom, _sera, False)
        End Sub
        Public Sub New(_mat As Boolean, _pom As Boolean, _sera As Boolean, _h24 As Boolean)
            new_sub(_mat, _pom, _sera, _h24)
        End Sub

        Private Sub new_sub(_mat As Boolean, _pom As Boolean, _sera As Boolean, _h24 As Boolean)
            mat = _mat
            pom = _pom
            sera = _sera
            h24 = _h24
        End Sub

    End Class

    ''' <summary>
    ''' One member row from Utenti with its related lists. The Popola_* methods reload those lists
    ''' from the database, and save writes only the Utenti columns, never the lists.
    ''' </summary>
    Public Class ia_user
        Public id As Integer = 0

        Public cognome As String = ""
        Public nome As String = ""
        Public nascita As Date = Today
        Public sesso As String = Nothing
        Public indirizzo As String = ""
        Public cap As String = ""
        Public citta As String = ""
        Public prov As String = ""
        Public nazione As String = ""
        Public card As String = ""
        Public psw As String = ""
        Public tel1 As String = ""
        Public tel2 As String = ""
        Public email As String = ""
        Public cf As String = ""
        Public comuneNascita As String = ""
        Public provNascita As String = ""
        Public extra1 As String = Nothing
        Public extra2 As String = Nothing
        Public Note1 As String = Nothing

        Public stato As user_state = user_state.valido

        Public bio As New ia_bio
        Public abb As New List(Of ia_abbonamento_utente)
        Public iscr As New List(Of ia_iscrizione)
        Public cert As New List(Of ia_certificato)
        Public pag As New List(Of ia_pagamento)

        Public Sub New()

        End Sub
        Public Sub New(ByVal _id As Integer)
            Using cn As SQLiteConnection = NewCN()
                sub_new(cn, _id)
                cn.Close()
            End Using

        End Sub
        Public Sub New(ByRef cn As SQLiteConnection,
                       ByVal _id As Integer)
            sub_new(cn, _id)
        End Sub
        ''' <summary>
        ''' An id of 0, or an id with no row, leaves every field at its default, including id 0, so
        ''' callers can test id to see whether the member was found. The child loads at the end need
        ''' id already set, because each Popola_* method exits early when id is 0.
        ''' </summary>
        Public Sub sub_new(ByRef cn As SQLiteConnection,
                           ByVal _id As Integer)

            If _id = 0 Then Exit Sub

            Dim dt As DataTable = FillFromDA(String.Format("SELECT * FROM Utenti WHERE ID = {0} LIMIT 1", _id), cn)

            If dt.Rows.Count = 0 Then Exit Sub

            Dim dr As DataRow = dt.Rows(0)
            With dr
                id = _id
                cognome = !Cognome.ToString
                nome = !Nome.ToString
                ' Nascita and Stato are converted directly and throw on NULL. The text columns go
                ' through ToString, which turns NULL into an empty string.
                nascita = !Nascita
                nazione = !Nazione.ToString
                sesso = !Sesso.ToString
                indirizzo = !Indirizzo.ToString
                citta = !Citta.ToString
                prov = !Prov.ToString
                cap = !Cap.ToString
                tel1 = !Tel1.ToString
                tel2 = !Tel2.ToString
                email = !Email.ToString
                card = !Card.ToString
                psw = !Psw.ToString
                cf = !CodFiscale.ToString
                comuneNascita = !ComuneNascita.ToString
                provNascita = !ProvNascita.ToString
                stato = !Stato
                extra1 = !Extra1.ToString
                extra2 = !Extra2.ToString
                Note1 = !Note1.ToString
            End With

            UpdateBio(cn)
            Popola_Abbonamenti(cn)
            Popola_Iscrizioni(cn)
            Popola_Certificati(cn)
        End Sub

        Public ReadOnly Property NameAndId As String
            Get
                Return String.Format("{0} {1} [{2}]", cognome, nome, id)
            End Get
        End Property

#Region "azioni utente"
        ''' <summary>
        ''' Sets Stato to bloccato and stores causale in Extra1 in one UPDATE. The in-memory stato
        ''' changes only when the write succeeds, and the extra1 field is left as it was.
        ''' </summary>
        Public Function blocca(Optional causale As String = Nothing) As Boolean
            Using cn As SQLiteConnection = NewCN()
                Return blocca(cn, causale)
            End Using
        End Function
        Public Function blocca(ByRef cn As SQLiteConnection, Optional causale As String = Nothing) As Boolean
            If ScriviQuery(String.Format("UPDATE Utenti SET Stato = @stato, Extra1 = @causale WHERE ID = {0}", id), cn, user_state.bloccato, causale) Then
                stato = user_state.bloccato
                Return True
            Else
                Return False
            End If
        End Function
        Public Function sblocca() As Boolean
            Using cn As SQLiteConnection = NewCN()
                Return sblocca(cn)
            End Using
        End Function

        ''' <summary>
        ''' Restores Stato to valido and sets Extra1 to NULL, removing any stored causale.
        ''' </summary>
        Public Function sblocca(ByRef cn As SQLiteConnection) As Boolean
            If ScriviQuery(String.Format("UPDATE Utenti SET Stato = @stato, Extra1 = NULL WHERE ID = {0}", id), cn, user_state.valido) Then
                stato = user_state.valido
                Return True
            Else
                Return False
            End If
        End Function
#End Region

        ''' <summary>
        ''' Concatenates the disciplines of every subscription whose valid property is True. A
        ''' discipline shared by two valid subscriptions therefore appears twice in the list.
        ''' </summary>
        Public ReadOnly Property GetActiveDiscipline() As List(Of ia_disciplina)
            Get
                Dim list As New List(Of ia_disciplina)
                For Each acbb In abb.Where(Function(x) x.valid)
                    list.AddRange(acbb.Disc)
                Next
                Return list
            End Get
        End Property

        Public Sub UpdateBio()
            Using cn As SQLiteConnection = NewCN()
                UpdateBio(cn)
                cn.Close()
            End Using
        End Sub
        ''' <summary>
        ''' Replaces bio with a fresh ia_bio for this id. A member without a UtentiFP row gets an
        ''' ia_bio with id 0 and empty slots.
        ''' </summary>
        Public Sub UpdateBio(ByRef cn As SQLiteConnection)
            bio = New ia_bio(cn, id)
        End Sub

        ''' <summary>
        ''' Totals are summed before clamping, so overpaying one item offsets another. For example,
        ''' a subscription of 50 paid 70 and an enrolment of 30 paid 0 give totals of 80 and 70, and
        ''' the result is 10. Only when the grand total paid reaches the amount due is the result 0.
        ''' </summary>
        Public ReadOnly Property Calcola_ImportoSospeso() As Double
            Get
                Dim tot As Double = 0
                Dim pag As Double = 0
                ' A subscription is skipped when either its own link row or its template is
                ' eliminated. Free items (Importo 0) never add to either total.
                For Each acbb In abb.Where(Function(x) x.stato <> abb_state.eliminato And x.abb_stato <> abb_state.eliminato And x.Importo > 0)
                    tot += acbb.Importo
                    pag += acbb.Pagato
                Next
                For Each isc In iscr.Where(Function(x) x.Stato <> iscr_state.eliminata And x.Importo > 0)
                    tot += isc.Importo
                    pag += isc.Pagato
                Next
                Dim diff As Double = tot - pag
                Return If(diff > 0, diff, 0)
            End Get
        End Property

#Region "get items"
        Public Sub Popola_Abbonamenti()
            Using cn As SQLiteConnection = NewCN()
                Popola_Abbonamenti(cn)
                cn.Close()
            End Using
        End Sub
        ''' <summary>
        ''' Loads the Discipline table once and passes it to every subscription, so each one
        ''' resolves its disciplines without another query. The list is rebuilt from scratch,
        ''' including when id is 0, which leaves it empty.
        ''' </summary>
        Public Sub Popola_Abbonamenti(ByRef cn As SQLiteConnection)
            abb = New List(Of ia_abbonamento_utente)
            If id = 0 Then Exit Sub

            Dim dtDisc As DataTable = FillFromDA("SELECT * FROM Discipline", cn)
            ' Only link ids are read here, excluding rows whose link stato is eliminato. Each
            ' ia_abbonamento_utente then reloads its full row and runs its own queries for
            ' accesses, payments and disciplines.
            Dim dr As DataTable = FillFromDA(String.Format("SELECT l.id FROM Link_UserAbb l INNER JOIN Abbonamenti a ON l.idAbb = a.ID WHERE l.idUser = {0} AND l.stato <> @eliminato", id), cn, abb_state.eliminato)
            For Each di As Object In dr.Rows
                abb.Add(New ia_abbonamento_utente(cn, di.item(0), dtDisc))
            Next
        End Sub

        Public Sub Popola_Iscrizioni()
            Using cn As SQLiteConnection = NewCN()
                Popola_Iscrizioni(cn)
                cn.Close()
            End Using
        End Sub
        Public Sub Popola_Iscrizioni(ByRef cn As SQLiteConnection)
            iscr = New List(Of ia_iscrizione)
            If id = 0 Then Exit Sub
            ' Eliminated enrolments are excluded. Each ia_iscrizione constructor loads its own
            ' payments on the same connection.
            Dim dt As DataTable = FillFromDA("SELECT * FROM Iscrizioni WHERE idUser = @nUtente AND Stato <> @eliminato", cn, id, iscr_state.eliminata)
            For Each dr As DataRow In dt.Rows
                iscr.Add(New ia_iscrizione(cn, dr))
            Next
        End Sub

        ''' <summary>
        ''' This query filters on no state, so every certificate of the member is loaded, expired
        ''' ones included; ia_certificato.Valid tells them apart.
        ''' </summary>
        Public Sub Popola_Certificati(ByRef cn As SQLiteConnection)
            cert = New List(Of ia_certificato)
            If id = 0 Then Exit Sub
            Dim dt As DataTable = FillFromDA(String.Format("SELECT * FROM Certificati WHERE idUser = {0}", id), cn)
            For Each dr As DataRow In dt.Rows
                cert.Add(New ia_certificato(dr))
            Next
        End Sub
#End Region

        ''' <summary>
        ''' Returns True when at least one loaded enrolment is Valid. DataEnd receives an end date,
        ''' and on any exception it is set to an empty string and the result is False.
        ''' </summary>
        Public Function statoIscrizione(Optional ByRef DataEnd As String = "") As Boolean
            Try
                Dim data_fine As String
                If id = 0 Then Return False
                data_fine = ""
                ' The Where predicate also tracks the latest Datafine. Count enumerates every
                ' enrolment, so data_fine ends up as the latest end date among all loaded
                ' enrolments, valid or not. It is formatted dd/MM/yyyy and parsed back with CDate
                ' on each later comparison.
                Dim result As Boolean = iscr.Where(Function(x)
                                                       If data_fine = "" OrElse CDate(data_fine) < x.Datafine Then data_fine = Format(x.Datafine, "dd/MM/yyyy")
                                                       Return x.Valid
                                                   End Function).Count > 0
                DataEnd = data_fine
                Return result
            Catch ex As Exception
                If DEBUG Then MsgBox("statoIscrizione > " & ex.Message)
                DataEnd = ""
                Return False
            End Try
        End Function

        Public Function save() As Boolean
            Using cn As SQLiteConnection = NewCN()
                Return save(cn)
            End Using
        End Function

        ''' <summary>
        ''' id 0 means a new member, so the row is inserted; otherwise it is updated. Stato, Extra1,
        ''' Extra2 and Note1 are not written here: blocca, sblocca and delete are what change Stato
        ''' and Extra1.
        ''' </summary>
        Public Function save(ByRef cn As SQLiteConnection) As Boolean
            If id = 0 Then   'nuovo inserimento
                Dim sSQL As String = "INSERT INTO Utenti (Cognome,Nome,Nascita,Sesso,Nazione,Indirizzo,Cap,Citta,Prov,Tel1,Tel2,Email,Card,Psw,CodFiscale,ComuneNascita,ProvNascita) 
                    VALUES (@cognome, @nome, @dNascita, @sesso, @naz, @addr, @cap, @citta, @prov, @tel1, @tel2, @email, @card, @psw, @cf, @comuneNascita, @provNascita)"

                ' The new row id is stored in id, so a later save on the same object updates
                ' instead of inserting again. The result is True only for a positive id.
                id = ScriviQueryReturnLastInsertId(sSQL, cn, cognome, nome, nascita.Date, sesso, nazione, indirizzo, cap, citta, prov, tel1, tel2, email, card, psw, cf, comuneNascita, provNascita)
                Return If(id > 0, True, False)
            Else 'aggiornamento

                Dim q As New Text.StringBuilder("UPDATE Utenti SET ")
                q.Append("Cognome = @cognome,")
                q.Append("Nome = @nome,")
                q.Append("Nascita = @dNascita,")
                q.Append("Sesso = @sex,")
                q.Append("Nazione = @naz,")
                q.Append("Indirizzo = @addr,")
                q.Append("Cap = @cap,")
                q.Append("Citta = @citta,")
                q.Append("Prov = @prov,")
                q.Append("Tel1 = @tel1,")
                q.Append("Tel2 = @tel2,")
                q.Append("Email = @email,")
                q.Append("Card = @card,")
                q.Append("CodFiscale = @cf,")
                q.Append("ComuneNascita = @comuneNascita,")
                q.Append("ProvNascita = @provNascita,")
                q.Append("Psw = @psw")
                q.Append(" WHERE ID = @userID")

                ' The arguments follow the order of the placeholders in the statement, ending with
                ' psw and then id to match Psw and then ID. Keep both lists in step when editing
                ' either one.
                Return ScriviQuery(q.ToString, cn, cognome, nome, nascita.Date, sesso, nazione, indirizzo, cap, citta, prov, tel1, tel2,
                                   email, card, cf, comuneNascita, provNascita, psw, id)

            End If
        End Function

        Public Function delete() As Boolean
            Using cn As SQLiteConnection = NewCN()
                Return delete(cn)
            End Using
        End Function
        ''' <summary>
        ''' Marks the member eliminato and then soft-deletes each subscription that is not already
        ''' eliminated. Accesses are kept (delete_records False) and payments are marked eliminated
        ''' (delete_pagamenti True). When the first UPDATE fails, nothing else is touched.
        ''' </summary>
        Public Function delete(ByRef cn As SQLiteConnection) As Boolean
            If ScriviQuery(String.Format("UPDATE Utenti SET Stato = @stato WHERE ID = {0}", id.ToString), cn, user_state.eliminato) Then
                stato = user_state.eliminato
                For Each acb In abb
                    If acb.stato <> abb_state.eliminato Then acb.delete(cn, False, True)
                Next
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Removes the folder named after id under Folder.Iscritti, with all its contents. A
        ''' missing folder or a locked file is only logged to the console.
        ''' </summary>
        Public Sub RemoveFiles()
            Try
                IO.Directory.Delete(Folder.Iscritti & id, True)
            Catch ex As Exception
                Console.WriteLine(String.Format("[J25VY2NL] [Ex]RemoveFiles[user={0}]: {1}", id, ex.Message))
            End Try
        End Sub

    End Class

    ''' <summary>
    ''' Snapshot of a member's UtentiFP row with two data slots. Only the first row returned for
    ''' that user is used.
    ''' </summary>
    Public Class ia_bio

        Public id As Integer
        Public idUser As Integer
        Public TermType As Integer
        Public nData1 As Integer
        Public nData2 As Integer
        Public sData1 As String
        Public sData2 As String

        Public Sub New()
            idUser = 0
            id = 0
            TermType = 0
            nData1 = 0
            nData2 = 0
            sData1 = Nothing
            sData2 = Nothing
        End Sub
        Public Sub New(_idUser As Integer)
            Using cn As SQLiteConnection = NewCN()
                Sub_New(cn, _idUser)
                cn.Close()
            End Using

        End Sub
        Public Sub New(ByRef cn As SQLiteConnection,
                       _idUser As Integer)
            Sub_New(cn, _idUser)
        End Sub
        ''' <summary>
        ''' A NULL in nData1 or nData2 becomes 0, so HasBio1 and HasBio2 report False for empty
        ''' slots. When no row exists, only id is set to 0 and the other fields keep their defaults.
        ''' </summary>
        Public Sub Sub_New(ByRef cn As SQLiteConnection, idUser As Integer)
            Dim dt As DataTable = FillFromDA(String.Format("SELECT * FROM UtentiFP WHERE idUser = {0}", idUser), cn)
            If dt.Rows.Count > 0 Then
                With dt.Rows(0)
                    id = !id
                    Me.idUser = !idUser
                    TermType = !TermType
                    nData1 = If(IsDBNull(!nData1), 0, !nData1)
                    sData1 = !sData1.ToString
                    nData2 = If(IsDBNull(!nData2), 0, !nData2)
                    sData2 = !sData2.ToString
                End With
            Else
                id = 0
            End If
        End Sub

        ''' <summary>
        ''' A slot counts as present only when its number is positive, whatever sData holds.
        ''' </summary>
        Public ReadOnly Property HasBio1 As Boolean
            Get
                Return nData1 > 0
            End Get
        End Property
        Public ReadOnly Property HasBio2 As Boolean
            Get
                Return nData2 > 0
            End Get
        End Property

    End Class

    ''' <summary>
    ''' A member's subscription: one Link_UserAbb row joined to its Abbonamenti template, which
    ''' supplies the inherited abb_* fields, together with the accesses, payments and disciplines
    ''' recorded against it. It also serves as a payable item for ia_pagamento.
    ''' </summary>
    Public Class ia_abbonamento_utente
        Inherits ia_abbonamento
        Implements Iogg_pagabile

        Public DataInizio As Date
        Public DataFine As Date
        Public Property id As Integer Implements Iogg_pagabile.id
        Public Property idUser As Integer Implements Iogg_pagabile.idUser
        Public Property tipo As cosa_paga Implements Iogg_pagabile.tipo
        Public Accessi As List(Of ia_accesso)
        Public Disc As List(Of ia_disciplina)
        Public Property Pag As List(Of ia_pagamento)
        Public MaxGiorni As Integer
        Public MaxIngressi As Integer
        Public Property Importo As Double Implements Iogg_pagabile.Importo
        Public Note As String
        Public TZ As ia_tz
        Public stato As abb_state

        Public Sub New(_id As Integer)
            Using cn As SQLiteConnection = NewCN()
                new_sub(cn, _id)
                cn.Close()
            End Using
        End Sub

        Public Sub New(ByRef cn As SQLiteConnection,
                       _id As Integer)
            new_sub(cn, _id)
        End Sub
        Public Sub New(ByRef cn As SQLiteConnection, _id As Integer, dt_discipline As DataTable)
            new_sub(cn, _id, dt_discipline)
        End Sub
        ''' <summary>
        ''' Used for a subscription not yet saved (id 0) and as the empty owner of a new
        ''' subscription payment. It starts attivo with empty lists, but TZ stays Nothing until
        ''' assigned, and save reads TZ.calcola.
        ''' </summary>
        Public Sub New()
            Me.id = 0
            Me.tipo = cosa_paga.abbonamento
            Me.stato = abb_state.attivo
            Accessi = New List(Of ia_accesso)
            Disc = New List(Of ia_disciplina)
            Pag = New List(Of ia_pagamento)
        End Sub
        ''' <summary>
        ''' Queries the Discipline table itself. The three-argument overload lets Popola_Abbonamenti
        ''' share a single copy of that table across many subscriptions.
        ''' </summary>
        Public Sub new_sub(ByRef cn As SQLiteConnection, _id As Integer)
            Dim dt_discipline As DataTable = FillFromDA("SELECT * FROM Discipline", cn)
            new_sub(cn, _id, dt_discipline)
        End Sub
        Public Sub new_sub(ByRef cn As SQLiteConnection, _id As Integer, dt_discipline As DataTable)
            Me.tipo = cosa_paga.abbonamento
            ' Rows(0) throws when no Link_UserAbb row has this id, so the constructor requires an
            ' existing link. The template's own stato is aliased as AbbStato to keep it apart from
            ' the link's stato.
            Dim dr As DataRow = FillFromDA(String.Format("SELECT l.*, a.Descrizione, a.stato AS AbbStato, a.Bloccato FROM Link_UserAbb l INNER JOIN Abbonamenti a ON l.idAbb = a.ID WHERE l.id = {0}", _id), cn).Rows(0)
            With dr
                Me.id = (!ID.ToString)
                abb_id = !idAbb
                Me.idUser = !idUser
                abb_desc = !Descrizione.ToString
                Me.Note = !Note.ToString
                DataInizio = !DataInizio
                DataFine = !DataFine
                Me.MaxIngressi = !MaxIngressi
                MaxGiorni = !MaxGiorni
                Me.TZ = New ia_tz(CType(!TimeZone, Integer))
                Me.Importo = !Importo
                Me.stato = !stato
                abb_stato = !AbbStato
                abb_bloccato = !Bloccato
            End With
            ' Accesses, payments and disciplines are loaded only after the row fields, because
            ' each query uses id, and GetAccessi also uses idUser.
            GetAccessi(cn)
            GetPagamenti(cn)
            GetDiscipline(cn, dt_discipline)
        End Sub

        Public ReadOnly Property DescAndId As String
            Get
                Return String.Format("{0} [{1}]", abb_desc, Me.id)
            End Get
        End Property
        ''' <summary>
        ''' The template must be neither eliminated nor blocked, the link must be attivo or
        ''' esaurito, and DataFine must not be before today. Only when all of that holds and
        ''' MaxGiorni is positive are the used days checked as well. DataInizio is not checked here;
        ''' valid_today adds that check.
        ''' </summary>
        Public ReadOnly Property valid As Boolean
            Get
                Dim i As Boolean = (abb_stato <> abb_state.eliminato AndAlso abb_bloccato = abb_bloccato.non_bloccato) AndAlso
                     ((Me.stato = abb_state.attivo Or Me.stato = abb_state.esaurito) AndAlso (DataFine >= Today))
                'verifico giorni residui
                If i AndAlso MaxGiorni > 0 Then
                    Dim gg_residui As Integer = 0
                    i = valida_giorni(gg_residui)
                End If
                Return i
            End Get
        End Property

        ''' <summary>
        ''' With MaxGiorni 10: valid accesses on 9 different days leave 1 and return True. If the
        ''' 10th used day is today, the result is 0 and the method still returns True, so more
        ''' entries are allowed today; if that day was earlier, it returns False. giorni_residui
        ''' receives the difference, which can be negative.
        ''' </summary>
        Public Function valida_giorni(Optional ByRef giorni_residui As Integer = 0) As Boolean
            If MaxGiorni = 0 Then Return True
            Dim ultimo_accesso As Date = New Date(1990, 2, 3)
            ' The predicate runs over accesses sorted by time and counts a valid access only when
            ' its date differs from the previous counted one, so each calendar day counts once.
            ' ultimo_accesso starts at a fixed past date, so the first valid access counts unless
            ' it falls on that same day; afterwards it holds the last used day.
            Dim gg As Integer = Accessi.OrderBy(Function(x) x.DataOra).Where(Function(x)
                                                                                 If x.stato <> access_state.valido Then Return False
                                                                                 If ultimo_accesso.Date = x.DataOra.Date Then Return False
                                                                                 ultimo_accesso = x.DataOra.Date
                                                                                 Return True
                                                                             End Function).Count
            giorni_residui = MaxGiorni - gg
            If giorni_residui > 0 Then
                Return True
            ElseIf giorni_residui < 0 Then
                Return False
            ElseIf giorni_residui = 0 AndAlso ultimo_accesso = Today Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Besides valid, the subscription must have started and not ended. MaxIngressi 0 means no
        ''' daily limit.
        ''' </summary>
        Public ReadOnly Property valid_today As Boolean
            Get
                If valid = False Then Return False
                If DataFine.Date < Today.Date Or DataInizio.Date > Today.Date Then Return False
                If MaxIngressi = 0 Then Return True
                ' Both valido and rientro accesses of today count. For example, with MaxIngressi
                ' 2, one valid access and one rientro today give 2, which is not below the limit,
                ' so the result is False.
                Return Accessi.Where(Function(x) (x.stato = access_state.valido Or x.stato = access_state.rientro) And x.DataOra.Date = Today).Count < MaxIngressi
            End Get
        End Property

        Public Sub GetDiscipline(ByRef cn As SQLiteConnection, dt_discipline As DataTable)
            Disc = New List(Of ia_disciplina)
            If id = 0 Then Exit Sub
            ' DISTINCT collapses repeated links to the same discipline. Each id is resolved
            ' against the preloaded Discipline table.
            Dim dt As DataTable = FillFromDA(String.Format("SELECT DISTINCT idDisc FROM Link_UserDisc WHERE idUserAbb = {0}", id), cn)
            For Each dr As DataRow In dt.Rows
                Disc.Add(New ia_disciplina(dr, dt_discipline))
            Next
        End Sub
        ''' <summary>
        ''' Loads accesses in every state, with no early exit on id 0. The validity checks above
        ''' filter by stato themselves.
        ''' </summary>
        Public Sub GetAccessi(ByRef cn As SQLiteConnection)
            Accessi = New List(Of ia_accesso)
            Dim dt As DataTable = FillFromDA(String.Format("SELECT * FROM Accessi WHERE idUser = {0} AND idAbb = {1}", idUser, id), cn)
            For Each dr As DataRow In dt.Rows
                Accessi.Add(New ia_accesso(dr))
            Next
        End Sub
        Public Sub GetPagamenti(ByRef cn As SQLiteConnection)
            Pag = New List(Of ia_pagamento)
            If id = 0 Then Exit Sub
            ' Eliminated payments are excluded. The LEFT JOIN supplies each receipt's num, so a
            ' payment with no Ricevute row still loads, with an empty num.
            Dim dt As DataTable = FillFromDA(String.Format("SELECT p.*, r.num FROM Pagamenti p LEFT JOIN Ricevute r ON p.ID = r.idPag WHERE p.idOggetto = {0} AND p.CosaPag = @CosaPag AND p.Stato <> @eliminato", id), cn, cosa_paga.abbonamento, pag_state.eliminato)
            For Each dr As DataRow In dt.Rows
                Pag.Add(New ia_pagamento(dr, Me))
            Next
        End Sub

        ''' <summary>
        ''' Only payments in the valido state count, so annullato payments stay in Pag but add
        ''' nothing.
        ''' </summary>
        Public Function Pagato() As Double Implements Iogg_pagabile.Pagato
            Dim tot As Double = 0
            For Each i As ia_pagamento In Pag.Where(Function(x) x.Stato = pag_state.valido)
                tot += i.Importo
            Next
            Return tot
        End Function
        ''' <summary>
        ''' Never negative: a subscription of 100 with 120 paid returns 0, not -20.
        ''' </summary>
        Public Function Calcola_ImportoSospeso() As Double Implements Iogg_pagabile.Calcola_ImportoSospeso
            Dim diff As Double = Importo - Pagato()
            If diff > 0 Then
                Return diff
            Else
                Return 0
            End If
        End Function

        Public Function delete(Optional delete_records As Boolean = False, Optional delete_pagamenti As Boolean = True) As Boolean
            Using cn As SQLiteConnection = NewCN()
                Return delete(cn, delete_records, delete_pagamenti)
            End Using
        End Function
        ''' <summary>
        ''' Returns True without a query when the subscription is unsaved or already eliminated.
        ''' After the link row is marked eliminato, accesses are soft-deleted only on request, and
        ''' payments by default.
        ''' </summary>
        Public Function delete(ByRef cn As SQLiteConnection, Optional delete_records As Boolean = False, Optional delete_pagamenti As Boolean = True) As Boolean
            If id = 0 OrElse stato = abb_state.eliminato Then Return True
            If ScriviQuery(String.Format("UPDATE Link_UserAbb SET Stato = @stato WHERE ID = {0}", id.ToString), cn, abb_state.eliminato) Then
                stato = abb_state.eliminato
                If delete_records Then
                    For Each acc In Accessi
                        acc.delete(cn)
                    Next
                End If
                'elimino pagamenti
                If delete_pagamenti Then
                    For Each ipag In Pag
                        ' ia_pagamento.delete() without arguments opens its own connection, so
                        ' these updates run outside the connection passed in.
                        ipag.delete()
                    Next
                End If
                Return True
            Else
                Return False
            End If
        End Function

        Public Function save() As Boolean
            Using cn As SQLiteConnection = NewCN()
                Return save(cn)
            End Using
        End Function
        Public Function save(discipline As List(Of ia_disciplina)) As Boolean
            Using cn As SQLiteConnection = NewCN()
                Return save(cn, discipline)
            End Using
        End Function
        Public Function save(ByRef cn As SQLiteConnection)
            Return save(cn, Disc)
        End Function
        ''' <summary>
        ''' id 0 inserts a new link and then writes every discipline of the list. An existing link
        ''' is updated in place, and nothing else is written when that UPDATE fails.
        ''' </summary>
        Public Function save(ByRef cn As SQLiteConnection, discipline As List(Of ia_disciplina)) As Boolean
            If id = 0 Then ' nuovo
                Dim sSQL As String = "INSERT INTO Link_UserAbb (idUser,idAbb,DataInizio,DataFine,Importo,[Note],MaxGiorni,MaxIngressi,TimeZone)
                         VALUES (@nUtente,@idAbb,@dateInizio,@dateFine,@totale,@strNote,@maxGiorni,@maxIngressi,@nTZ)"
                id = ScriviQueryReturnLastInsertId(sSQL, cn, Me.idUser, abb_id, DataInizio.Date, DataFine.Date, Me.Importo, Me.Note, Me.MaxGiorni, Me.MaxIngressi, TZ.calcola)
                If id > 0 Then
                    save_discipline(cn, discipline)
                    Return True
                Else
                    Return False
                End If
            Else 'aggiornamento
                ' The update also sets Stato back to attivo, so an esaurito subscription becomes
                ' active again, and then deletes its LogsScadenze rows. Importo, idAbb and idUser
                ' are not changed by this statement.
                If ScriviQuery(String.Format("UPDATE Link_UserAbb SET DataInizio = @dInizio, DataFine = @dFine, 
                            MaxGiorni = @MaxGiorni, MaxIngressi = @MaxIngressi, [Note] = @Note, TimeZone = @Tz, Stato = @stato 
                            WHERE ID = {0}", id), cn, Me.DataInizio.Date, DataFine.Date, MaxGiorni, MaxIngressi, Note, TZ.calcola, abb_state.attivo) Then
                    stato = abb_state.attivo
                    ScriviQuery(String.Format("DELETE FROM LogsScadenze WHERE idAbb = {0}", id), cn)
                    ' Passing Disc itself, as save(cn) does, leaves the stored disciplines
                    ' untouched. Any other list replaces them: the existing links are deleted,
                    ' Disc is cleared and then refilled from the list.
                    If Not discipline Is Me.Disc Then
                        clear_discipline(cn)
                        save_discipline(cn, discipline)
                    End If
                    Return True
                Else
                    Return False
                End If
            End If
        End Function

        Private Sub clear_discipline(ByRef cn As SQLiteConnection)
            If ScriviQuery(String.Format("DELETE FROM Link_UserDisc WHERE idUserAbb = {0}", id), cn) Then
                Disc.Clear()
            End If
        End Sub

        Private Sub save_discipline(ByRef cn As SQLiteConnection, discipline As List(Of ia_disciplina))
            For Each d In discipline
                ' Adding to Disc is skipped when the list being saved is Disc itself. That list is
                ' being enumerated by the For Each, and adding to it there would throw.
                If ScriviQuery("INSERT INTO Link_UserDisc (idDisc,idUser,idUserAbb) VALUES (@idDisc,@idUser,@idUserAbb)", cn, d.id, Me.idUser, id) AndAlso discipline IsNot Disc Then
                    Disc.Add(d)
                End If
            Next
        End Sub

    End Class

    ''' <summary>
    ''' A discipline with its description, icon number and state, built either from a full
    ''' Discipline row, from a link row plus the preloaded table, or from plain values.
    ''' </summary>
    Public Class ia_disciplina
        Public id As Integer = 0
        Public desc As String
        Public ico As Integer
        Public stato As Integer

        Sub New()
        End Sub

        Public Sub New(dr As DataRow)
            id = CType(dr("id"), Integer)
            desc = CType(dr("Descrizione"), String)
            ico = CType(dr("Ico"), Integer)
            stato = CType(dr("Stato"), Integer)
        End Sub
        Public Sub New(dr As DataRow, dt_discipline As DataTable)
            id = CType(dr("idDisc"), Integer)
            ' Looks up the discipline by ID in the preloaded table. An idDisc with no matching row
            ' leaves d as Nothing, and the next line throws.
            Dim d As DataRow = dt_discipline.AsEnumerable.FirstOrDefault(Function(x) x.Item("ID") = id)
            desc = CType(d.Item("Descrizione"), String)
            ico = CType(d.Item("Ico"), Integer)
            stato = CType(d.Item("Stato"), Integer)
        End Sub
        Public Sub New(_id As Integer, _desc As String, _ico As Integer, _stato As Integer)
            id = _id
            desc = _desc
            ico = _ico
            stato = _stato
        End Sub
    End Class

    ''' <summary>
    ''' Fields taken from the Abbonamenti template that ia_abbonamento_utente inherits: its id,
    ''' description, state and blocked flag.
    ''' </summary>
    Public Class ia_abbonamento
        Public abb_id As Integer
        Public abb_desc As String
        Public abb_stato As abb_state
        Public abb_bloccato As abb_bloccato
    End Class

    ''' <summary>
    ''' Raw access event from a reader, written to tmpAccessi by save_tmp. Assigning Nothing to the
    ''' Integer id gives 0.
    ''' </summary>
    Public Class w_record
        Public id As Integer = Nothing
        Public idUser As Integer
        Public idTerm As Integer
        Public DataOra As DateTime
        Public Workcode As Integer

        Sub New()
            idUser = 0
            idTerm = 0
            DataOra = DateTime.Now
            Workcode = 0
        End Sub
        Public Sub New(idUser As Integer, idTerm As Integer, DataOra As Date, WorkCode As Integer)
            Me.idUser = idUser
            Me.idTerm = idTerm
            Me.DataOra = DataOra
            Me.Workcode = WorkCode
        End Sub

        ''' <summary>
        ''' Maps the device number to idTerm, the log time to DataOra and the log code to Workcode.
        ''' </summary>
        Public Shared Function from_ts_record(r As tscore.TS_Record) As w_record
            Return New w_record(r.idUser, r.deviceNum, r.logTime, r.logCode)
        End Function

        Public Function save(ByRef cn As SQLiteConnection)

        End Function
        ''' <summary>
        ''' Only DataOra is passed as a parameter; the three integers are formatted straight into
        ''' the statement.
        ''' </summary>
        Public Function save_tmp(ByRef cn As SQLiteConnection) As Boolean
            Return ScriviQuery(String.Format("INSERT INTO tmpAccessi(idUser,DataOra,idTerm,Workcode) VALUES ({0}, @dataOra, {1}, {2})", idUser, idTerm, Workcode), cn, DataOra)
        End Function
    End Class

    ''' <summary>
    ''' One row of Accessi linking a member, a reader and the subscription used. Its stato decides
    ''' whether it counts in the validity checks.
    ''' </summary>
    Public Class ia_accesso
        Public id As Integer
        Public idUser As Integer
        Public idTerm As Integer
        Public idAbb As Integer
        Public DataOra As Date
        Public stato As access_state

        Sub New()
            id = 0
            idUser = 0
            idTerm = 0
            idAbb = 0
            DataOra = Now
            stato = access_state.undefined
        End Sub
        Public Sub New(dr As DataRow)
            id = dr("id")
            idUser = dr("idUser")
            idAbb = dr("idAbb")
            idTerm = dr("idTerm")
            DataOra = dr("DataOra")
            stato = dr("Stato")
        End Sub

        Public Function delete()
            Using cn As SQLiteConnection = NewCN()
                Return delete(cn)
            End Using
        End Function
        ''' <summary>
        ''' Returns True without a query when the access is unsaved or already eliminated. Otherwise
        ''' it marks the row eliminato, then removes its Accessi_multiAbb link.
        ''' </summary>
        Public Function delete(ByRef cn As SQLiteConnection, Optional reset_abb As Boolean = False) As Boolean
            If id = 0 OrElse stato = access_state.eliminato Then
                Return True
            End If
            If ScriviQuery(String.Format("UPDATE Accessi SET Stato = @stato WHERE id = {0}", id), cn, access_state.eliminato) Then
                stato = access_state.eliminato
                'rimuovo eventuale collegamento con multiabb
                ScriviQuery(String.Format("DELETE FROM Accessi_multiAbb WHERE idLog = {0}", id), cn)
                ' With reset_abb, the linked subscription goes back to attivo, so for example an
                ' esaurito subscription becomes usable again once this entry no longer counts.
                If reset_abb Then reset_abb_state(cn, idAbb)
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' id 0 inserts a new access and, when save_as_multiabb is set, also records it in
        ''' Accessi_multiAbb. An existing access can only be moved to another subscription: idAbb is
        ''' updated and its Accessi_multiAbb row gets Stato 1.
        ''' </summary>
        Public Function save(ByRef cn As SQLiteConnection, Optional save_as_multiabb As Boolean = False)
            If id = 0 Then
                'nuovo salvataggio
                id = ScriviQueryReturnLastInsertId(String.Format("INSERT INTO Accessi(idUser,idAbb,DataOra,idTerm) VALUES ({0},{1}, @dataSel, {2})", idUser, idAbb, idTerm), cn, DataOra)
                If id > 0 Then
                    'inserimento effettuato
                    'verifico se definire il log come multiabb
                    If save_as_multiabb Then
                        'forzo registrazione come record legato ad abb doppio
                        ScriviQuery(String.Format("INSERT INTO Accessi_multiAbb (idLog) VALUES ({0})", id), cn)
                    End If
                End If
                Return id > 0
            Else
                'aggiornamento (cambiano le abbonamento associato)
                If ScriviQuery(String.Format("UPDATE Accessi SET idAbb = {0} WHERE ID = {1}", idAbb, id), cn) Then
                    'modifiifca effettuata
                    ScriviQuery(String.Format("UPDATE Accessi_multiAbb SET Stato = 1 WHERE idLog = {0}", id), cn)
                    Return True
                Else
                    Return False
                End If
            End If
        End Function
        Public Sub reset_abb_state(ByRef cn As SQLiteConnection, id_abb As Integer)
            ScriviQuery(String.Format("UPDATE Link_UserAbb SET Stato = @valido WHERE Stato <> @eliminato AND ID = {0}", id_abb), cn, abb_state.attivo, abb_state.eliminato)
        End Sub
    End Class

    ''' <summary>
    ''' A member's certificate with presentation and expiry dates. Unlike the other entities, delete
    ''' removes the row for good.
    ''' </summary>
    Public Class ia_certificato
        Public id As Integer = 0
        Public idUser As Integer = 0

        Public Descrizione As String = ""
        Public DataPresentazione As Date = Today
        Public DataScadenza As Date = Today
        Public Note As String = ""

        Public Sub New()
        End Sub

        Public Sub New(dr As DataRow)
            id = CType(dr("ID"), Integer)
            idUser = CType(dr("idUser"), Integer)
            Descrizione = CType(dr("Descrizione"), String)
            DataPresentazione = CType(dr("DataPresentazione"), Date)
            DataScadenza = CType(dr("DataScadenza"), Date)
            Note = CType(dr("Note"), String)
        End Sub

        ''' <summary>
        ''' An unsaved certificate is never valid. A saved one stays valid through the whole expiry
        ''' day, because DataScadenza is compared with Today.
        ''' </summary>
        Public ReadOnly Property Valid() As Boolean
            Get
                If id = 0 Then Return False
                Return DataScadenza >= Today
            End Get
        End Property

        Public Function delete() As Boolean
            Using cn As SQLiteConnection = NewCN()
                Return delete(cn)
            End Using
        End Function
        ''' <summary>
        ''' Deletes the row outright; no Stato flag is involved.
        ''' </summary>
        Public Function delete(ByRef cn As SQLiteConnection) As Boolean
            Return ScriviQuery(String.Format("DELETE FROM Certificati WHERE ID = {0}", id), cn)
        End Function
        Public Function save() As Boolean
            Using cn As SQLiteConnection = NewCN()
                Return save(cn)
            End Using
        End Function

        Public Function save(ByRef cn As SQLiteConnection) As Boolean
            Dim s As String
            If id = 0 Then
                s = "INSERT INTO Certificati (idUser,Descrizione,DataPresentazione,DataScadenza,[Note]) VALUES (@nUtente, @cDescrizione, @datePresentazione, @dateScadenza, @txNote)"
                id = ScriviQueryReturnLastInsertId(s, cn, idUser, Descrizione,
                                            DataPresentazione, DataScadenza, Note)
                Return id > 0
            Else
                s = "UPDATE Certificati SET Descrizione = @desc, [Note] = @note, DataPresentazione = @dataPres, DataScadenza = @dataScad WHERE ID = @nCert"
                Return ScriviQuery(s, cn, Descrizione, Note, DataPresentazione, DataScadenza, id)
            End If
        End Function
    End Class

    ''' <summary>
    ''' A member's enrolment, stored in Iscrizioni, with its payments. It is also a payable item for
    ''' ia_pagamento.
    ''' </summary>
    Public Class ia_iscrizione
        Implements Iogg_pagabile

        Public Property id As Integer Implements Iogg_pagabile.id
        Public Property idUser As Integer Implements Iogg_pagabile.idUser
        Public Property tipo As cosa_paga Implements Iogg_pagabile.tipo
        Public DataInizio As Date
        Public Datafine As Date
        Public Property Importo As Double Implements Iogg_pagabile.Importo
        Public Stato As iscr_state
        Public Property Pag As List(Of ia_pagamento)

        Public Sub New()
            id = 0
            tipo = cosa_paga.iscrizione
            Stato = iscr_state.valida
            Pag = New List(Of ia_pagamento)
        End Sub

        ''' <summary>
        ''' Reads the row's columns and loads the payments immediately on the caller's connection. A
        ''' NULL in any of the cast columns throws.
        ''' </summary>
        Public Sub New(ByRef cn As SQLiteConnection, dr As DataRow)
            id = CType(dr("ID"), Integer)
            tipo = cosa_paga.iscrizione
            idUser = CType(dr("idUser"), Integer)
            DataInizio = CType(dr("DataInizio"), Date)
            Datafine = CType(dr("DataFine"), Date)
            Importo = CType(dr("Importo"), Double)
            Stato = CType(dr("Stato"), Integer)
            GetPagamenti(cn)
        End Sub

        ''' <summary>
        ''' Requires a saved enrolment in the valida state, with today between DataInizio and
        ''' Datafine inclusive.
        ''' </summary>
        Public ReadOnly Property Valid() As Boolean
            Get
                If id = 0 Or Stato <> iscr_state.valida Then Return False
                Return DataInizio <= Today AndAlso Datafine >= Today
            End Get
        End Property

        Public Sub GetPagamenti(ByRef cn As SQLiteConnection)
            Pag = New List(Of ia_pagamento)
            If id = 0 Then Exit Sub
            Dim dt As DataTable = FillFromDA(String.Format("SELECT p.*, r.num FROM Pagamenti p LEFT JOIN Ricevute r ON p.ID = r.idPag WHERE p.idOggetto = {0} AND p.CosaPag = @CosaPag AND p.Stato <> @eliminato", id), cn, cosa_paga.iscrizione, pag_state.eliminato)
            For Each dr As DataRow In dt.Rows
                Pag.Add(New ia_pagamento(dr, Me))
            Next
        End Sub

        Public Function Pagato() As Double Implements Iogg_pagabile.Pagato
            Dim tot As Double = 0
            For Each i As ia_pagamento In Pag.Where(Function(x) x.Stato = pag_state.valido)
                tot += i.Importo
            Next
            Return tot
        End Function

        Public Function Calcola_ImportoSospeso() As Double Implements Iogg_pagabile.Calcola_ImportoSospeso
            Dim diff As Double = Importo - Pagato()
            If diff > 0 Then
                Return diff
            Else
                Return 0
            End If
        End Function

        Public Function delete() As Boolean
            Using cn As SQLiteConnection = NewCN()
                Return delete(cn)
            End Using
        End Function
        ''' <summary>
        ''' Returns True without a query when the enrolment is unsaved or already eliminated. After
        ''' marking it eliminata, it soft-deletes each of its payments, each on its own connection.
        ''' </summary>
        Public Function delete(ByRef cn As SQLiteConnection)
            If id = 0 OrElse Stato = iscr_state.eliminata Then Return True
            If ScriviQuery(String.Format("UPDATE Iscrizioni SET Stato = @stato WHERE ID = {0}", id), cn, iscr_state.eliminata) Then
                Stato = iscr_state.eliminata
                For Each ipag In Me.Pag
                    ipag.delete()
                Next
                Return True
            End If
            Return False
        End Function

        Public Function save() As Boolean
            Using cn As SQLiteConnection = NewCN()
                Return save(cn)
            End Using
        End Function
        ''' <summary>
        ''' The insert formats idUser straight into the statement and binds the rest as parameters.
        ''' The update rewrites idUser too, so the enrolment can be moved to another member.
        ''' </summary>
        Public Function save(ByRef cn As SQLiteConnection)
            If id = 0 Then 'nuovo
                id = ScriviQueryReturnLastInsertId($"INSERT INTO Iscrizioni (idUser,DataInizio,DataFine,Importo,Stato) VALUES ({idUser}, @dInizio, @dFine, @importo, @stato)",
                                                cn, DataInizio.Date, Datafine.Date, Importo, Stato)
                Return id > 0
            Else 'modifica
                Return ScriviQuery("UPDATE Iscrizioni SET idUser = @idUser, DataInizio = @dInizio, DataFine = @dFine, Importo = @Importo, Stato = @Stato WHERE ID = @id",
                                cn, Me.idUser, DataInizio.Date, Datafine.Date, Importo, Stato, id)
            End If
        End Function

    End Class

    ''' <summary>
    ''' Common contract of subscriptions and enrolments, so ia_pagamento can hold, price and save
    ''' either. tipo goes to Pagamenti.CosaPag and id goes to idOggetto.
    ''' </summary>
    Public Interface Iogg_pagabile

        Property id As Integer
        Property idUser As Integer
        Property tipo As cosa_paga
        Property Importo As Double
        Function Pagato() As Double
        Function Calcola_ImportoSospeso() As Double
    End Interface

    ''' <summary>
    ''' One row of Pagamenti for a subscription or an enrolment, with the receipt number num read
    ''' from Ricevute.
    ''' </summary>
    Public Class ia_pagamento

        Public id As Integer
        Public oggetto As Iogg_pagabile
        Public Importo As Double
        Public DataPag As Date
        Public Metodo As String
        Public Extra As String
        Public Stato As pag_state
        Public num As String

        ''' <summary>
        ''' Creates an empty owner of the requested kind; any tipo other than iscrizione gets an
        ''' empty subscription.
        ''' </summary>
        Public Sub New(tipo As cosa_paga)
            id = 0
            Stato = pag_state.valido
            Select Case tipo
                Case cosa_paga.abbonamento : oggetto = New ia_abbonamento_utente
                Case cosa_paga.iscrizione : oggetto = New ia_iscrizione
                Case Else : oggetto = New ia_abbonamento_utente
            End Select
        End Sub
        ''' <summary>
        ''' Prefills Importo with the outstanding balance of the item. For example, an enrolment of
        ''' 30 with 10 already paid starts the payment at 20.
        ''' </summary>
        Public Sub New(ogg_pagabile As Iogg_pagabile)
            id = 0
            Stato = pag_state.valido
            oggetto = ogg_pagabile
            Importo = ogg_pagabile.Calcola_ImportoSospeso
        End Sub
        Public Sub New(abbonamento As ia_abbonamento_utente)
            id = 0
            Stato = pag_state.valido
            oggetto = abbonamento
            Importo = abbonamento.Calcola_ImportoSospeso
        End Sub
        Public Sub New(iscrizione As ia_iscrizione)
            id = 0
            Stato = pag_state.valido
            oggetto = iscrizione
            Importo = oggetto.Calcola_ImportoSospeso
        End Sub
        ''' <summary>
        ''' Built from a row of the GetPagamenti query, whose num column comes from the joined
        ''' Ricevute. The owner is the item that ran that query.
        ''' </summary>
        Public Sub New(dr As DataRow, _oggetto As Iogg_pagabile)
            With dr
                id = !id
                oggetto = _oggetto
                Importo = !Importo
                DataPag = !DataPag
                Metodo = !Metodo.ToString
                Extra = !Extra.ToString
                Stato = !Stato
                num = !num.ToString
            End With
        End Sub

        ''' <summary>
        ''' Works without the database, from a preloaded Ricevute table. A stored num wins.
        ''' Otherwise the settings row with Cod 10 decides: Val1 equal to 2 builds a yearly sequence
        ''' number, and any other value returns the receipt's ID.
        ''' </summary>
        Public Function ricevuta(dt_ricevute As DataTable)
            If id = 0 Then Return "/"
            If String.IsNullOrEmpty(num) Then
                Dim dr As DataRow = APP.Settings.dt_settings.AsEnumerable.Where(Function(x) x.Item("Cod") = 10).FirstOrDefault
                If dr.Item("Val1") = 2 Then
                    ' Counts receipts of the same year with a lower payment id, then adds one. For
                    ' example, with Val2 "yyyy", Val3 "-" and Val4 4, a payment preceded by five
                    ' such receipts gets its year followed by "-0006".
                    Dim risCount As Object = dt_ricevute.AsEnumerable.Count(Function(x) CInt(x.Item("idPag")) < id AndAlso CDate(x.Item("DataPag")).Year = DataPag.Year)
                    If IsNumeric(risCount) Then
                        risCount += 1
                        Return String.Format("{0}{1}{2}", DataPag.ToString(dr.Item("Val2").ToString), dr.Item("Val3").ToString, risCount.ToString.PadLeft(dr.Item("Val4"), "0"))
                    Else
                        Return "???"
                    End If
                Else
                    ' Returns the ID of this payment's Ricevute row. With no such row,
                    ' FirstOrDefault yields Nothing and reading ID throws.
                    Return dt_ricevute.AsEnumerable.FirstOrDefault(Function(x) x.Item("idPag") = id).Item("ID")
                End If
            Else
                Return num
            End If
        End Function
        Public Function ricevuta() As String
            Using cn As SQLiteConnection = NewCN()
                Return ricevuta(cn)
            End Using
        End Function
        ''' <summary>
        ''' Same rules as the table-based overload, but it counts and looks up with SQL on the given
        ''' connection.
        ''' </summary>
        Public Function ricevuta(ByRef cn As SQLiteConnection) As String
            If id = 0 Then Return "/"
            If String.IsNullOrEmpty(num) Then
                Dim dr As DataRow = APP.Settings.dt_settings.AsEnumerable.Where(Function(x) x.Item("Cod") = 10).FirstOrDefault
                If dr.Item("Val1") = 2 Then
                    ' strftime('%Y') takes the year from the stored DataPag, and it is compared as
                    ' text with DataPag.Year.
                    Dim risCount = LeggiQueryScalar("SELECT COUNT(ID) AS numRicevuta FROM Ricevute WHERE idPag < @id AND strftime('%Y', DataPag) = @anno", cn, id, DataPag.Year.ToString)
                    If IsNumeric(risCount) Then
                        risCount += 1
                        Return String.Format("{0}{1}{2}", DataPag.ToString(dr.Item("Val2").ToString), dr.Item("Val3").ToString, risCount.ToString.PadLeft(dr.Item("Val4"), "0"))
                    Else
                        Return "???"
                    End If
                Else
                    Return LeggiQueryScalar("SELECT ID From Ricevute WHERE idPag = @id", cn, id)
                End If
            Else
                Return num
            End If
        End Function

        Public Function delete() As Boolean
            Using cn As SQLiteConnection = NewCN()
                Return delete(cn)
            End Using
        End Function
        Public Function delete(ByRef cn As SQLiteConnection)
            If id = 0 OrElse Stato = pag_state.eliminato Then Return True
            If ScriviQuery(String.Format("UPDATE Pagamenti SET Stato = @stato WHERE ID = {0}", id), cn, pag_state.eliminato) Then
                Stato = pag_state.eliminato
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' id 0 inserts the payment with the owner's idUser, id and tipo. The update rewrites every
        ''' column from the current fields, including Stato.
        ''' </summary>
        Public Function save(ByRef cn As SQLiteConnection)
            If id = 0 Then 'nuovo
                id = ScriviQueryReturnLastInsertId(String.Format("INSERT INTO Pagamenti (idUser,idOggetto,CosaPag,DataPag,Importo,Metodo,Extra)
                      VALUES ({0},{1}, @tipo, @dataora, @importo, @metodo, @nota)", oggetto.idUser, oggetto.id),
                      cn, oggetto.tipo, DataPag.Date, Importo, Metodo, Extra)
                ' A Ricevute row is written right after the payment with the current num, which
                ' may be empty. That is the row the ricevuta methods later count or return the ID
                ' of.
                If id > 0 Then
                    'salvo numero ricevuta
                    ScriviQuery("INSERT INTO Ricevute (idPag, DataPag, num) VALUES (@idP, @dataP, @numP)", cn, id, DataPag.Date, num)
                    Return True
                Else
                    Return False
                End If
            Else 'aggiornamento
                Return ScriviQuery("UPDATE Pagamenti SET " &
                       "idUser = @idUser, idOggetto = @idOgg, CosaPag = @CosaPag, DataPag = @DataPag, " &
                       "Importo = @Importo, Metodo = @Metodo, Extra = @Extra, Stato = @Stato WHERE ID = @ID", cn,
                       oggetto.idUser, oggetto.id, oggetto.tipo, DataPag, Importo, Metodo, Extra, Stato, id)
            End If
        End Function

        ''' <summary>
        ''' Runs pdf_ricevuta on a new thread with this payment as argument and waits for it with
        ''' Join, so the caller blocks until printing ends. The result is True in every case.
        ''' </summary>
        Public Function stampa_ricevuta()
            Dim th As New Threading.Thread(AddressOf pdf_ricevuta)
            th.Start(Me)
            th.Join()
            Return True
        End Function
    End Class

End Module
