Imports System.Globalization
Imports Microsoft.Win32

' Jobs S1–S8: start, trial, licence, schema update, backup and restore.
<Collection("app")>
Public Class StartTests
    ''' <summary>
    ''' The constructor takes the shared AppFixture and keeps nothing from it. The "app" collection
    ''' attribute makes xUnit give every test class in that collection the same fixture instance and
    ''' run those classes one after another, so these tests all see the one running program.
    ''' </summary>
    Public Sub New(f As AppFixture)
    End Sub

    <Fact>
    Public Sub S1_FirstStartCreatesFoldersDatabaseAtVersion75AndOpensTheTrialMainWindow()
        ' The folder path is joined to names by plain concatenation, so VELRIDEX_DATA must end
        ' with a directory separator, as Exe sets it.
        Dim data = Environment.GetEnvironmentVariable("VELRIDEX_DATA")
        Assert.True(File.Exists(data & "dbWellness.sqlite"))
        ' Each folder name is also passed as the assertion message, so a failure names the folder
        ' that is missing.
        For Each d In {"report", "img", "iscritti", "tmp", "log", "backup"}
            Assert.True(Directory.Exists(data & d), d)
        Next
        ' The schema version is the highest Ver recorded in Updates, and 75 matches the v0.75 in
        ' the window title.
        Assert.Equal(75, CInt(Scalar("SELECT Ver FROM Updates ORDER BY Ver DESC LIMIT 1")))
        ' sqlite_master holds one row per table, so a count of 1 shows that LogsScadenze was
        ' created at the first start.
        Assert.Equal(1L, CLng(Scalar("SELECT COUNT(*) FROM sqlite_master WHERE name = 'LogsScadenze'")))
        Assert.Equal(10L, CLng(Scalar("SELECT COUNT(*) FROM Settings")))
        Assert.Equal("lanneVex Wellness v0.75 (VERSIONE DIMOSTRATVA)", Ui(Function() MainForm.Text))
    End Sub

    ''' <summary>
    ''' The key is opened writable (True). OpenSubKey returns Nothing for a missing key, so the
    ''' helpers below need the program to have created it already.
    ''' </summary>
    Private Shared Function Reg() As RegistryKey
        Return Registry.LocalMachine.OpenSubKey("Software\Microsoft\IAW\V1", True)
    End Function

    ''' <summary>
    ''' dl holds the days left that lGiorni shows, and ds holds the yyyyMMdd date last counted. Both
    ''' go through cryptNum before writing, and Stored passes them through cryptNum again to read
    ''' them back, so a write followed by a read must round-trip.
    ''' </summary>
    Private Shared Sub SetTrial(dl As String, ds As String)
        Using k = Reg()
            k.SetValue("dl", cryptNum(dl))
            k.SetValue("ds", cryptNum(ds))
        End Using
    End Sub

    ''' <summary>
    ''' Returns "days/date", for example "29/" followed by today's yyyyMMdd, which is the form the
    ''' trial tests compare against.
    ''' </summary>
    Private Shared Function Stored() As String
        Using k = Reg()
            Return cryptNum(k.GetValue("dl")) & "/" & cryptNum(k.GetValue("ds"))
        End Using
    End Function

    ' A new trial dialog loaded in the culture a start has before Load_Main_Sub sets it-IT (Mono with LANG=C).
    Private Shared Function LoadTrial() As frmInit
        Return Ui(Function()
                      ' The current culture is saved first and put back in Finally, so the UI
                      ' thread does not keep the invariant culture for later tests, even when the
                      ' load throws.
                      Dim c = Threading.Thread.CurrentThread.CurrentCulture
                      Threading.Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture
                      Try
                          Dim f As New frmInit
                          ' The form's Load handler is run through Click by its handler name, so
                          ' the dialog is loaded without being shown.
                          Click(f, "frmInit_Load")
                          Return f
                      Finally
                          Threading.Thread.CurrentThread.CurrentCulture = c
                      End Try
                  End Function)
    End Function

    Private Shared Sub Demo(f As frmInit)
        ' DemoStart_Click is where the tests see the day count spent and the date stamped.
        Ui(Sub() Click(f, "DemoStart_Click"))
    End Sub

    <Fact>
    Public Sub S2_TrialStartShowsTheDaysLeftAndCountsThemDownOnceADay()
        ' Today is formatted in the same yyyyMMdd form that ds holds, so the expected "days/date"
        ' strings can be built from it.
        Dim today = Format(Now, "yyyyMMdd")
        ' The registry values the fixture's start left behind are saved, so Finally can put them
        ' back for the other tests.
        Dim was = Stored()
        Try
            ' With 30 days and a last date far in the past, loading shows 30 unchanged: the load
            ' only reads the count, and the Demo click that follows turns it into 29 stamped with
            ' today.
            SetTrial("30", "20010101")
            Dim f = LoadTrial()
            Assert.Equal("30", f.lGiorni.Text)
            Assert.True(f.DemoStart.Enabled)
            Demo(f)
            Assert.Equal("29/" & today, Stored())
            ' A second start on the same day still shows 29, and the Demo click leaves the stored
            ' value at 29/today, so only one day is spent per date.
            f = LoadTrial()
            Assert.Equal("29", f.lGiorni.Text)
            Assert.True(f.DemoStart.Enabled)
            Demo(f)
            Assert.Equal("29/" & today, Stored())
            ' Stamping yesterday makes the next start a new day: 29 becomes 28 and the date
            ' becomes today.
            SetTrial("29", Format(Now.AddDays(-1), "yyyyMMdd"))
            Demo(LoadTrial())
            Assert.Equal("28/" & today, Stored())
        Finally
            ' Splitting on "/" gives the saved days and date back as two parts.
            SetTrial(was.Split("/"c)(0), was.Split("/"c)(1))
        End Try
    End Sub

    <Fact>
    Public Sub S2_TrialAtZeroDaysRunsToTheEndOfItsLastDayThenStaysOff()
        Dim today = Format(Now, "yyyyMMdd")
        Dim was = Stored()
        Try
            ' One day left with yesterday's stamp: the Demo click spends it, giving 0/today, and a
            ' start later that same day still shows 0 with DemoStart enabled.
            SetTrial("1", Format(Now.AddDays(-1), "yyyyMMdd"))
            Demo(LoadTrial())
            Assert.Equal("0/" & today, Stored())
            Dim f = LoadTrial()
            Assert.Equal("0", f.lGiorni.Text)
            Assert.True(f.DemoStart.Enabled)
            ' Zero days with an older stamp means the last day is over. The load disables
            ' DemoStart and itself writes the date as 0, giving "0/0", and every later load stays
            ' disabled.
            SetTrial("0", Format(Now.AddDays(-1), "yyyyMMdd"))
            f = LoadTrial()
            Assert.False(f.DemoStart.Enabled)
            Assert.Equal("0/0", Stored())
            f = LoadTrial()
            Assert.Equal("0", f.lGiorni.Text)
            Assert.False(f.DemoStart.Enabled)
        Finally
            SetTrial(was.Split("/"c)(0), was.Split("/"c)(1))
        End Try
    End Sub

    <Fact>
    Public Sub S3_ActivationChecksMailAndKeyAndEndsOfflineWithoutALicence()
        ' Pending messages are taken first, so each assertion below sees only the text of the
        ' message that its own step showed.
        TakeMessages()
        ' The form is created but not loaded, so only the activation path of Attiva_Click runs.
        Dim f = Ui(Function() New frmInit)
        ' The key is split 4/4/rest across the three boxes, so any key passed in must be at least
        ' 8 characters long, or Substring throws.
        Dim attiva = Sub(mail As String, key As String)
                         Ui(Sub()
                                f.tMail.Text = mail
                                f.tKey1.Text = key.Substring(0, 4)
                                f.tKey2.Text = key.Substring(4, 4)
                                f.tKey3.Text = key.Substring(8)
                                Click(f, "Attiva_Click")
                            End Sub)
                     End Sub
        ' A mail address with no domain is refused before the key is looked at.
        attiva("mario.rossi@", "123456789012")
        Assert.Equal("Digitare correttamente l'indirizzo e-mail!", TakeMessages())
        ' The spaces around the address do not fail the mail check. The 11-character key is what
        ' gets refused.
        attiva(" mario.rossi@palestra.it ", "12345678901")
        Assert.Equal("Digitare correttamente la licenza!", TakeMessages())
        ' With a well-formed mail and key the code goes on to contact the server, and the test
        ' expects that contact to fail.
        attiva("mario.rossi@palestra.it", "123456789012")
        Assert.Equal("Problemi di comunicazione con il server lanneVex.", TakeMessages())
        Using k = Reg()
            ' None of the Token, Key or rs values may be written when activation fails.
            Assert.Equal(0, {"Token", "Key", "rs"}.Count(Function(n) k.GetValue(n) IsNot Nothing))
        End Using
        ' avviaSW stays False and SERIAL stays empty, so the failed activation does not let the
        ' program start as licensed.
        Assert.False(f.avviaSW)
        Assert.Equal("", SERIAL)
    End Sub

    ' Answers the next frmPwd prompts in turn (Nothing = "Annulla") and records whether each showed the 'demo' hint.
    Private Shared Function AnswerPwd(ParamArray typed() As String) As List(Of Boolean)
        Dim hints As New List(Of Boolean)
        ' The action is declared first and assigned afterwards, so the lambda can refer to itself
        ' when it registers again.
        Dim a As Action(Of Form) = Nothing
        a = Sub(f)
                Dim p = CType(f, frmPwd)
                hints.Add(p.labRecuperoPwd.Visible AndAlso p.labRecuperoPwd.Text.Contains("'demo'"))
                ' The handler registers itself again while answers remain, so each frmPwd shown in
                ' turn gets the next answer. After the last answer it is not renewed.
                If hints.Count < typed.Length Then OnForm("frmPwd") = a
                ' The hint is added first, so Count minus one is this prompt's index: at the third
                ' prompt Count is 3, and typed(2) is answered.
                Dim t = typed(hints.Count - 1)
                If t Is Nothing Then
                    p.Annulla.PerformClick()
                Else
                    p.txPwd.Text = t
                    p.Ok.PerformClick()
                End If
            End Sub
        OnForm("frmPwd") = a
        ' The list is returned empty and filled as the prompts appear, so callers read it only
        ' after checkPwd has finished.
        Return hints
    End Function

    <Fact>
    Public Sub S4_StartupPasswordAsksUntilRightOrCancelled()
        ' The row with Cod 9 is saved, so Finally can write its three values back unchanged.
        Dim row = Query("SELECT Val1, Val2, Val3 FROM Settings WHERE Cod = 9").Rows(0)
        ' Settings are reloaded from the database and the admin panel reads them again, so
        ' adm_pwd_avvio follows what was just written.
        Dim apply = Sub() Ui(Sub()
                                 APP.Settings.Load()
                                 MainForm.leggiSet_AdmPanel()
                             End Sub)
        Try
            ' The password is stored in Val2 through cryptStr and then cryptNum. The assertion on
            ' adm_pwd_avvio that follows shows that these Val1 and Val3 flags turn the start-up
            ' password on.
            Query("UPDATE Settings SET Val1 = '11100000', Val2 = @p0, Val3 = '10100000000000000000' WHERE Cod = 9", cryptNum(cryptStr("Palestra7", False)))
            apply()
            Assert.True(adm_pwd_avvio)
            ' Three prompts: a wrong-case password, a wrong one, then the right one. The hint list
            ' {False, False, True} shows the 'demo' hint only after two failed tries.
            Dim hints = AnswerPwd("palestra7", "x", "Palestra7")
            Assert.True(Ui(Function() MainForm.checkPwd(adm_pwd_avvio)))
            Assert.Equal({False, False, True}, hints)
            ' A single prompt answered with 'DEMO', quotes and capitals included, also passes the
            ' check.
            AnswerPwd("'DEMO'")
            Assert.True(Ui(Function() MainForm.checkPwd(adm_pwd_avvio)))
            ' One wrong answer and then Annulla makes checkPwd return False.
            AnswerPwd("Palestra", Nothing)
            Assert.False(Ui(Function() MainForm.checkPwd(adm_pwd_avvio)))
        Finally
            ' The frmPwd handler is removed here in case a prompt never consumed it.
            OnForm.Remove("frmPwd")
            Query("UPDATE Settings SET Val1 = @p0, Val2 = @p1, Val3 = @p2 WHERE Cod = 9", row(0), row(1), row(2))
            apply()
        End Try
        ' With the saved settings back, the check passes with no prompt handler registered.
        Assert.True(Ui(Function() MainForm.checkPwd(adm_pwd_avvio)))
    End Sub

    ' Points the program at another database file while a runs (the readers' workers too, briefly).
    Private Shared Sub OnDb(file As String, a As Action)
        Dim main = APP.Database.Path
        ' The path is swapped for the whole action and restored in Finally, even when the action
        ' throws or an assertion in it fails.
        APP.Database.Path = file
        Try
            a()
        Finally
            APP.Database.Path = main
        End Try
    End Sub

    Private Shared Function Update() As Boolean
        ' runUpdate gets a fresh connection from mdlSQL.NewCN on the UI thread, and the connection
        ' is disposed once its result has been turned into a Boolean.
        Return Ui(Function()
                      Using cn = mdlSQL.NewCN()
                          Return CBool(runUpdate(cn))
                      End Using
                  End Function)
    End Function

    <Fact>
    Public Sub S5_OlderDatabaseIsUpdatedTo75AndANewerOneRefused()
        TakeMessages()
        ' A default-schema database with a single Updates row at version 12 stands for an archive
        ' written by v12.
        OnDb(Path.Combine(Root, "s5.sqlite"), Sub()
            APP.Database.import_default_schema()
            Query("INSERT INTO Updates (Ver, Operazione, Extra) VALUES (12, 'v12', 1)")
            ' These Lettori, Abbonamenti, Link_UserAbb and Pagamenti rows give the update steps
            ' old data to convert.
            Query("INSERT INTO Lettori (Tipo, Descrizione) VALUES (1, 'Ingresso'), (3, 'Sala pesi')")
            Query("INSERT INTO Abbonamenti (Descrizione, Ingressi) VALUES ('Mensile', 8)")
            Query("INSERT INTO Link_UserAbb (idUser, idAbb, MaxIngressi) VALUES (1, 1, 5)")
            Query("INSERT INTO Pagamenti (idUser, Importo) VALUES (1, 30), (1, 45)")
            Assert.True(Update())
            ' Listing Ver by ID after 12 shows, in the order they ran, only the steps that record
            ' an Updates row, ending at 75.
            Assert.Equal("13 15 17 18 19 20 21 22 23 24 28 33 34 36 37 39 46 53 55 58 66 75",
                         String.Join(" ", Query("SELECT Ver FROM Updates WHERE Ver > 12 ORDER BY ID").AsEnumerable.Select(Function(r) r(0))))
            ' The first step records the version it started from.
            Assert.Equal("Aggiornamento da v12", Scalar("SELECT Operazione FROM Updates WHERE Ver = 13"))
            Assert.Equal(10L, CLng(Scalar("SELECT COUNT(*) FROM Settings")))
            ' Each reader is converted: Tipo 1 becomes 10 with Delay 1, and Tipo 3 becomes 7 with
            ' Delay 0.
            Assert.Equal("10 1 7 0", String.Join(" ", Query("SELECT Tipo, Delay FROM Lettori ORDER BY ID").AsEnumerable.SelectMany(Function(r) r.ItemArray)))
            ' The 8 entries of the subscription end up in MaxGiorni, with Ingressi at 0 and
            ' Bloccato at 0.
            Assert.Equal("0 8 0", String.Join(" ", Query("SELECT Ingressi, MaxGiorni, Bloccato FROM Abbonamenti").Rows(0).ItemArray))
            ' The link's MaxIngressi of 5 ends up in MaxGiorni, and MaxIngressi is left at 0.
            Assert.Equal("5 0", String.Join(" ", Query("SELECT MaxGiorni, MaxIngressi FROM Link_UserAbb").Rows(0).ItemArray))
            ' Both payments get a Ricevute row with no number, and the numRicevuta column is gone
            ' from Pagamenti.
            Assert.Equal(2L, CLng(Scalar("SELECT COUNT(*) FROM Ricevute r JOIN Pagamenti p ON p.ID = r.idPag WHERE r.num IS NULL")))
            Assert.Equal(0L, CLng(Scalar("SELECT COUNT(*) FROM pragma_table_info('Pagamenti') WHERE name = 'numRicevuta'")))
            Assert.Equal(7L, CLng(Scalar("SELECT COUNT(*) FROM ts_devices_list")))
            ' A successful update shows no message at all.
            Assert.Equal("", TakeMessages())

            ' A row at version 80, newer than the software's 75, makes runUpdate refuse. The
            ' message names both versions, and the Updates rows are left as they were, with the
            ' maximum still 80.
            Query("INSERT INTO Updates (Ver, Operazione, Extra) VALUES (80, 'v80', 1)")
            Assert.False(Update())
            Dim msg = TakeMessages()
            Assert.StartsWith("La versione del software in uso risulta obsoleta e non compatibile con l'archivio!", msg)
            Assert.Contains("Archivio: v80", msg)
            Assert.Contains("Versione del software: v75", msg)
            Assert.Equal(80, CInt(Scalar("SELECT MAX(Ver) FROM Updates")))
        End Sub)
    End Sub

    ' Runs Inizializza up to the end of its database steps: without dToday its next line fails, and it returns False.
    Private Shared Function InizializzaDbSteps() As Boolean
        Return Ui(Function()
                      Dim d = MainForm.dToday
                      ' dToday is cleared so that Inizializza stops after its database steps, and
                      ' Finally gives it back, even if something throws.
                      MainForm.dToday = Nothing
                      Try
                          Return Inizializza()
                      Finally
                          MainForm.dToday = d
                      End Try
                  End Function)
    End Function

    <Fact>
    Public Sub S6_StartupBackupOncePerDayAndOldCopiesPruned()
        ' The folders and the dump path are saved, so Finally can restore the settings that the
        ' last part of the test changes.
        Dim bk = Folder.Backup, tmp = Folder.Tmp, dump = APP.Database.dumpPath
        ' Today's copy, which the fixture's start made and which is checked next, is the one a
        ' second start on the same day must leave alone.
        Dim todays = APP.Database.dumpPath & "dbWellness_" & Format(Now, "yyyyMMdd") & ".sqlite"
        Assert.True(DoesTableExist("Updates", APP.Database.GetConnectionString(todays)))
        Dim kept = Path.Combine(Root, "s6_today.sqlite")
        ' The real copy is moved aside, so the test can plant its own text in its place and move
        ' it back at the end.
        File.Move(todays, kept)
        ' d(m, dd) formats today shifted by m months and dd days. For example, d(-2, -1) is one
        ' day before the date two months back.
        Dim d = Function(m As Integer, dd As Integer) Format(Today.AddMonths(m).AddDays(dd), "yyyyMMdd")
        ' gone holds .sqlite and .mdb copies dated past the two-month line, and the temporary
        ' files the start clears.
        Dim gone = {bk & "dbWellness_" & d(-2, -1) & ".sqlite", bk & "dbWellness_" & d(-3, 0) & ".mdb", tmp & "r12.pdf", tmp & "scheda.pdf", tmp & "graph1.png", tmp & "x.bkw"}
        ' stay holds a copy exactly two months old, a name whose digits are no valid date, other
        ' extensions and prefixes, and temporary files outside the set that is cleared.
        Dim stay = {bk & "dbWellness_" & d(-2, 0) & ".sqlite", bk & "dbWellness_20251399.sqlite", bk & "dbWellness_" & d(-3, 0) & ".txt", bk & "copia_" & d(-3, 0) & ".sqlite", tmp & "ricevuta.png", tmp & "keep.pdf"}
        Try
            ' Planted text in today's copy shows whether the start overwrote it.
            File.WriteAllText(todays, "first copy of the day")
            For Each p In gone.Concat(stay)
                File.WriteAllText(p, "old")
            Next
            TakeMessages()
            Assert.False(InizializzaDbSteps())
            ' The database steps must pass without any "Impossibile" message.
            Assert.DoesNotContain("Impossibile", TakeMessages())
            Assert.Equal("first copy of the day", File.ReadAllText(todays))
            Assert.Equal(stay, stay.Where(Function(p) File.Exists(p)))
            Assert.Empty(gone.Where(Function(p) File.Exists(p)))

            ' With today's copy deleted, the next start makes a new one. A LogsScadenze table in
            ' it shows that it is a real copy of the current database.
            File.Delete(todays)
            Assert.False(InizializzaDbSteps())
            Assert.True(DoesTableExist("LogsScadenze", APP.Database.GetConnectionString(todays)))

            ' A chosen backup folder is pruned too; with the daily copy switched off none is made there.
            Dim own = Path.Combine(Root, "s6own") & Path.DirectorySeparatorChar
            Directory.CreateDirectory(own)
            File.WriteAllText(own & "dbWellness_" & d(-3, 0) & ".sqlite", "old")
            ' Both settings are saved, so Inizializza reads the chosen folder and the disabled
            ' daily copy.
            APP.Database.dumpPath = own : APP.Database.autoDump = False
            APP.Database.Save()
            Assert.False(InizializzaDbSteps())
            ' The old copy is pruned and no new one is written, so the folder is left empty.
            Assert.Empty(Directory.GetFiles(own))
        Finally
            ' The dump settings are saved back before the planted files are removed and the real
            ' copy is moved back.
            APP.Database.dumpPath = dump : APP.Database.autoDump = True
            APP.Database.Save()
            For Each p In stay
                File.Delete(p)
            Next
            File.Delete(todays)
            File.Move(kept, todays)
            TakeMessages()
        End Try
    End Sub

    Private Shared Function Backup(name As String, struttura As String) As String
        ' A fresh default-schema database is built at the dump path with one Strutture
        ' description, so a restored file can be recognised by that description.
        Dim p = APP.Database.dumpPath & name
        OnDb(p, Sub()
                    APP.Database.import_default_schema()
                    Query("INSERT INTO Strutture (Descrizione) VALUES (@p0)", struttura)
                End Sub)
        Return p
    End Function

    ' Starts the program's exe as the README does, on its own data, device and registry folders under Root.
    Private Shared Function Exe(name As String) As Process
        ' Standard output is redirected, so a test can read what the program printed.
        Dim si As New ProcessStartInfo("mono", $"""{GetType(frmMain).Assembly.Location}""") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        ' The three variables give each run its own data, device and registry folders. The data
        ' path ends with a separator, matching the concatenation the program expects.
        si.EnvironmentVariables("VELRIDEX_DATA") = Path.Combine(Root, name, "data") & Path.DirectorySeparatorChar
        si.EnvironmentVariables("VELRIDEX_DEVICES") = Path.Combine(Root, name, "devices")
        si.EnvironmentVariables("MONO_REGISTRY_PATH") = Path.Combine(Root, name, "registry")
        Return Process.Start(si)
    End Function

    ' Ends every process started on that folder, a restarted one too.
    Private Shared Sub EndExe(name As String)
        Dim mark = "VELRIDEX_DATA=" & Path.Combine(Root, name, "data")
        For Each p In Process.GetProcesses()
            Try
                ' Each process's environment is read from its /proc entry. Processes that can't be
                ' read, or that exit first, throw and are skipped by the empty Catch.
                If File.ReadAllText($"/proc/{p.Id}/environ").Contains(mark) Then p.Kill()
            Catch
            End Try
        Next
    End Sub

    ' Runs xdotool on the test run's display and returns what it prints.
    Private Shared Function XDo(args As String) As String
        Using p = Process.Start(New ProcessStartInfo("xdotool", args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            ' All of the output is read before WaitForExit, so a full pipe can't keep xdotool from
            ' exiting.
            Dim s = p.StandardOutput.ReadToEnd
            p.WaitForExit()
            Return s.Trim
        End Using
    End Function

    ' Waits for a shown window whose title starts with the text (a regular expression) and returns its id.
    Private Shared Function Win(title As String) As String
        Dim w As String = Nothing
        Until(Function()
                  ' The title is anchored with ^ to the start of the window name, and the first id
                  ' printed is taken.
                  w = XDo($"search --onlyvisible --name ""^{title}""").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).FirstOrDefault
                  Return w IsNot Nothing
              End Function, "no window " & title, 60)
        ' The one-second pause lets the window settle before keys or clicks are sent to it.
        Threading.Thread.Sleep(1000)
        Return w
    End Function

    ' Selects a listed backup in frmRestore and clicks "Ripristina".
    Private Shared Sub PickAndRestore(f As Form, name As String)
        Dim lb = Ctl(Of ListBox)(f, "listDB")
        ' First throws if no listed item ends with the name, so a missing backup fails the test
        ' here.
        lb.SelectedIndex = Enumerable.Range(0, lb.Items.Count).First(Function(i) lb.Items(i).ToString.EndsWith(name))
        Click(f, "restore_Click")
    End Sub

    <Fact>
    Public Sub S7_UnreadableDatabaseOffersRestoreAndTheBackupIsSwappedInAtTheNextStart()
        Dim bk = Backup("s7copy.sqlite", "Palestra S7")
        Dim db = Path.Combine(Root, "s7.sqlite")
        ' Plain text at the database path stands for an archive that can't be read.
        File.WriteAllText(db, "not a database")
        TakeMessages()
        Try
            ' Two "Yes" answers are queued: one for the restore offer and one for confirming the
            ' selected backup.
            Answers.Enqueue("Yes")
            Answers.Enqueue("Yes")
            ' The pick is posted with BeginInvoke, so it runs once frmRestore has been shown and
            ' is handling messages.
            OnForm("frmRestore") = Sub(f) f.BeginInvoke(New MethodInvoker(Sub() PickAndRestore(f, "s7copy.sqlite")))
            ' Inizializza returns False and sets RIAVVIA. The chosen copy then waits as
            ' restore.sqlite in the temporary folder for the next start.
            OnDb(db, Sub() Assert.False(Ui(Function() Inizializza())))
            Assert.True(RIAVVIA)
            Dim msg = TakeMessages()
            Assert.StartsWith("Impossibile leggere l'archivio dati dbWellness!", msg)
            Assert.Contains("Data del backup selezionato: ", msg)
            Assert.True(File.Exists(Folder.Tmp & "restore.sqlite"))

            ' RestoreDB, as run at the next start, swaps the waiting copy in and removes
            ' restore.sqlite.
            OnDb(db, Sub() Ui(Sub() RestoreDB()))
            Assert.False(File.Exists(Folder.Tmp & "restore.sqlite"))
            OnDb(db, Sub() Assert.Equal("Palestra S7", Scalar("SELECT Descrizione FROM Strutture")))
        Finally
            ' The restart flag and any unused answers are reset, because other tests share them.
            RIAVVIA = False
            Answers.Clear()
            File.Delete(bk)
            File.Delete(Folder.Tmp & "restore.sqlite")
        End Try

        ' The same from the exe: refused, the start stops at the offer and does not go on to the unreadable file;
        ' chosen, one restart swaps the copy in.
        Dim data = Path.Combine(Root, "s7exe", "data") & Path.DirectorySeparatorChar
        Directory.CreateDirectory(data & "backup")
        File.Move(Backup("s7exe.sqlite", "Palestra S7 exe"), data & "backup" & Path.DirectorySeparatorChar & "dbWellness_20260101.sqlite")
        File.WriteAllText(data & "dbWellness.sqlite", "not a database")
        Try
            Dim start = Exe("s7exe")
            ' Tab and then Return answer the offer with the refusal.
            XDo($"windowfocus --sync {Win("Database non leggibile")} key Tab Return")
            Assert.True(start.WaitForExit(60000), "the refused start went on")
            ' SQLite's "file is not a database" error must not appear in the output, which shows
            ' that the refused start never opened the file.
            Assert.DoesNotContain("file is not a database", start.StandardOutput.ReadToEnd)
            start = Exe("s7exe")
            ' Return alone accepts the offer.
            XDo($"windowfocus --sync {Win("Database non leggibile")} key Return")
            Dim list = Win("Selezionare un salvataggio")
            ' Two clicks at window-relative offsets select a listed copy and then restore it, with
            ' a pause between them.
            XDo($"mousemove --window {list} 60 14 click 1")
            Threading.Thread.Sleep(1000)
            XDo($"mousemove --window {list} 350 277 click 1")
            XDo($"windowfocus --sync {Win("Attenzione!$")} key Return")
            Assert.True(start.WaitForExit(60000), "the start went on after the restore")
            ' The copy is swapped in by a restart, so the test waits until restore.sqlite is gone
            ' before reading the database.
            Until(Function() Not File.Exists(data & "tmp" & Path.DirectorySeparatorChar & "restore.sqlite"), "the chosen copy was not swapped in", 60)
            OnDb(data & "dbWellness.sqlite", Sub() Assert.Equal("Palestra S7 exe", Scalar("SELECT Descrizione FROM Strutture")))
        Finally
            EndExe("s7exe")
        End Try
    End Sub

    <Fact>
    Public Sub S7_RestoreRefusesAFileThatIsNoDatabaseAndCopiesNothingUnlessConfirmed()
        Dim bk = Backup("s7good.sqlite", "Palestra S7b")
        Dim bad = APP.Database.dumpPath & "s7bad.sqlite"
        File.WriteAllText(bad, "not a database")
        TakeMessages()
        Try
            Dim f = Ui(Function()
                           Dim r As New frmRestore
                           r.Show()
                           Return r
                       End Function)
            Dim restore = Sub(name As String) Ui(Sub() PickAndRestore(f, name))
            ' A file that SQLite can't read is refused with the compatibility message.
            restore("s7bad.sqlite")
            Assert.Equal("Il file selezionato non è compatibile con lanneVex Wellness", TakeMessages())
            ' With no "Yes" queued, the confirmation naming the backup's date is declined and
            ' nothing is copied.
            restore("s7good.sqlite")
            Assert.StartsWith("Data del backup selezionato: ", TakeMessages())
            Assert.False(File.Exists(Folder.Tmp & "restore.sqlite"))
            Answers.Enqueue("Yes")
            ' Once confirmed, the dialog closes with OK, and restore.sqlite matches the chosen
            ' backup byte for byte.
            restore("s7good.sqlite")
            Assert.Equal(DialogResult.OK, f.DialogResult)
            Assert.Equal(File.ReadAllBytes(bk), File.ReadAllBytes(Folder.Tmp & "restore.sqlite"))
            Ui(Sub() f.Close())
        Finally
            Answers.Clear()
            File.Delete(bk)
            File.Delete(bad)
            File.Delete(Folder.Tmp & "restore.sqlite")
        End Try
    End Sub

    ' D2 from the exe: a dual-screen row that can't be read is replaced by the defaults at the start, not kept beside them.
    <Fact>
    Public Sub D2_AnUnreadableDualScreenRowIsReplacedByTheDefaultsAtTheStart()
        Dim data = Path.Combine(Root, "d2exe", "data") & Path.DirectorySeparatorChar
        Directory.CreateDirectory(data)
        ' VACUUM INTO writes a copy of the current database into the new data folder.
        Query("VACUUM INTO @p0", data & "dbWellness.sqlite")
        ' The dual-screen row with Cod 7 gets a Val2 that can't be read.
        OnDb(data & "dbWellness.sqlite", Sub() Query("UPDATE Settings SET Val2 = 'dieci' WHERE Cod = 7; INSERT INTO Strutture (Descrizione, Stato) VALUES ('Palestra D2', 1)"))
        ' The rows are read with a separate connection, as Val1/Val2 pairs joined by spaces, so a
        ' kept old row would show as a second pair.
        Dim rows = Function()
                       Using cn As New SQLiteConnection($"Data Source={data}dbWellness.sqlite"), c As New SQLiteCommand("SELECT group_concat(Val1 || '/' || Val2, ' ') FROM Settings WHERE Cod = 7", cn)
                           cn.Open()
                           Return c.ExecuteScalar().ToString
                       End Using
                   End Function
        Try
            Exe("d2exe")
            ' The welcome window is answered with five Tabs and then Return.
            XDo($"windowfocus --sync {Win("Benvenuti")} key Tab Tab Tab Tab Tab Return")
            Until(Function() rows().Contains("/4"), "the start did not reach the dual screen", 60)
            ' Once a default row exists, it must be the only row with Cod 7.
            Assert.Equal("1111100000000000/4", rows())
        Finally
            EndExe("d2exe")
        End Try
    End Sub

    ' import_from_mdb can't run under Mono (an OleDbConnection throws "OleDb is not implemented" and its finalizer
    ' then ends the process): its steps after the Jet reads, on a table read the same way from SQLite.
    <Fact>
    Public Sub S8_MdbImportRebuildsEachTableWithSQLiteTableCreator()
        ' An in-memory SQLite database stands in for the Jet source, and cn is the program's
        ' memory-mode database.
        Using legacy As New SQLiteConnection("Data Source=:memory:"), cn As New SQLiteConnection(APP.Database.GetConnectionString(App_Database.dbmode.memory))
            legacy.Open()
            cn.Open()
            Using c As New SQLiteCommand("CREATE TABLE Utenti (ID INTEGER PRIMARY KEY AUTOINCREMENT, Cognome VARCHAR(50) NOT NULL, Stato INT, Nascita DATETIME);" &
                                         "INSERT INTO Utenti (Cognome, Stato, Nascita) VALUES ('Rossi', 1, '1990-05-01'), ('Bianchi', 0, NULL);", legacy)
                c.ExecuteNonQuery()
            End Using
            Dim dt As New DataTable
            ' With AcceptChangesDuringFill off, the rows stay Added, so the later Update inserts
            ' them.
            Using da As New SQLiteDataAdapter("SELECT * FROM Utenti", legacy) With {.AcceptChangesDuringFill = False}
                da.Fill(dt)
            End Using
            Dim schema As DataTable
            ' KeyInfo adds key and autoincrement details to the schema table that the creator
            ' reads.
            Using c As New SQLiteCommand("SELECT * FROM Utenti", legacy), r = c.ExecuteReader(CommandBehavior.KeyInfo)
                schema = r.GetSchemaTable
            End Using
            ' A COLUMN_DEFAULT column is added, and Stato gets a default of 1, so the creator has
            ' a default to carry over.
            schema.Columns.Add("COLUMN_DEFAULT")
            schema.AsEnumerable.First(Function(x) x("ColumnName") = "Stato")("COLUMN_DEFAULT") = "1"
            Assert.True(New ToolKit.SQLiteTableCreator(cn) With {.DestinationTableName = "Utenti"}.Create(schema))
            Dim copy As New SQLiteDataAdapter("SELECT * FROM Utenti", cn)
            ' The command builder supplies the insert command that Update needs.
            Dim cb As New SQLiteCommandBuilder(copy)
            Assert.Equal(2, copy.Update(dt))
            ' A new row gets ID 3, which shows the autoincrement carried on, and Stato takes its
            ' default of 1.
            Using c As New SQLiteCommand("INSERT INTO Utenti (Cognome) VALUES ('Verdi'); SELECT ID || ' ' || Stato FROM Utenti WHERE Cognome = 'Verdi'", cn)
                Assert.Equal("3 1", c.ExecuteScalar())
            End Using
            ' Both copied rows keep their values, and the NULL date stays NULL.
            Using c As New SQLiteCommand("SELECT group_concat(Cognome || ':' || Stato || ':' || IFNULL(date(Nascita), '-'), ' ') FROM Utenti WHERE ID < 3", cn)
                Assert.Equal("Rossi:1:1990-05-01 Bianchi:0:-", c.ExecuteScalar())
            End Using
            ' Cognome stays NOT NULL, so an insert without it throws.
            Assert.Throws(Of SQLiteException)(Sub() Call New SQLiteCommand("INSERT INTO Utenti (Stato) VALUES (1)", cn).ExecuteNonQuery())
        End Using

        ' From the exe on a new data folder holding a legacy dbWellness.mdb: the import fails here, the start stops
        ' and the .mdb stays.
        Dim data = Path.Combine(Root, "s8exe", "data") & Path.DirectorySeparatorChar
        Directory.CreateDirectory(data)
        ' A text file named dbWellness.mdb is enough to send the start into the import.
        File.WriteAllText(data & "dbWellness.mdb", "legacy")
        Try
            ' The exe must exit within 60 seconds instead of going on with the start.
            Assert.True(Exe("s8exe").WaitForExit(60000), "the start went on")
        Finally
            EndExe("s8exe")
        End Try
        ' The .mdb is left in place and no .sqlite is created.
        Assert.Equal({True, False}, {File.Exists(data & "dbWellness.mdb"), File.Exists(data & "dbWellness.sqlite")})
    End Sub
End Class
