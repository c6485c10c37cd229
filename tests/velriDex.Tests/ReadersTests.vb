Imports System.Reflection
Imports System.Threading
Imports Newtonsoft.Json.Linq

' Jobs R1–R10: readers on the device stand-in (reader_<name>.json in %VELRIDEX_DEVICES%), at 127.0.0.x.
<Collection("app")>
Public Class ReadersTests
    ''' <summary>
    ''' xUnit supplies the shared fixture of the "app" collection here. Taking it as a parameter
    ''' ties every test in this class to that collection's setup.
    ''' </summary>
    Public Sub New(f As AppFixture)
    End Sub

    ''' <summary>
    ''' Every reader file these helpers read, write or append to is combined onto this folder, so
    ''' each test needs the environment variable to be set.
    ''' </summary>
    Private Shared ReadOnly Dev As String = Environment.GetEnvironmentVariable("VELRIDEX_DEVICES")

    Private Shared Sub WriteReader(name As String, ip As String, Optional extra As String = "", Optional port As Integer = 5010)
        File.WriteAllText(Path.Combine(Dev, $"reader_{name}.json"), $"{{""online"": true, ""net"": {{""ip"": ""{ip}"", ""port"": {port}}}{extra}}}")
    End Sub

    ''' <summary>
    ''' Re-reads and parses the reader file on every call, so each result reflects whatever the
    ''' program last wrote to it.
    ''' </summary>
    Private Shared Function Js(name As String) As JObject
        Return JObject.Parse(File.ReadAllText(Path.Combine(Dev, $"reader_{name}.json")))
    End Function

    ''' <summary>
    ''' Appends one line per call with a bare LF ending. The R5 tests feed lines such as
    ''' "card=7150001" or a timestamp followed by ";card=…".
    ''' </summary>
    Private Shared Sub Feed(name As String, line As String)
        File.AppendAllText(Path.Combine(Dev, $"reader_{name}.feed"), line & vbLf)
    End Sub

    ' A member with an active subscription (time zone tz) on a discipline of its own; returns {user, discipline}.
    Private Shared Function Member(name As String, card As String, psw As String, Optional tz As Integer = 2) As Integer()
        ' Each member gets a discipline and a subscription plan named after it. R6 later finds the
        ' plan again by this "A <name>" description to block it.
        Dim d = Ins("INSERT INTO Discipline (Descrizione, Ico) VALUES (@p0, 0)", "D " & name)
        Dim a = Ins("INSERT INTO Abbonamenti (Descrizione) VALUES (@p0)", "A " & name)
        Dim u = Ins("INSERT INTO Utenti (Cognome, Nome, Card, Psw, Stato) VALUES (@p0, 'Test', @p1, @p2, 1)", name, card, psw)
        ' The subscription runs from yesterday to 30 days ahead, so it is active today. R6 expects
        ' the end date, formatted dd/MM/yy, as the member's name on the reader.
        Dim ua = Ins("INSERT INTO Link_UserAbb (idUser, idAbb, DataInizio, DataFine, Stato, TimeZone) VALUES (@p0, @p1, @p2, @p3, 1, @p4)", u, a, Today.AddDays(-1), Today.AddDays(30), tz)
        Ins("INSERT INTO Link_UserDisc (idDisc, idUser, idUserAbb) VALUES (@p0, @p1, @p2)", d, u, ua)
        ' Index 0 is the user id and index 1 is the discipline id. The tests pass m(1) to readers
        ' and look up accesses and reader users by m(0).
        Return {u, d}
    End Function

    ' Ticks these disciplines in frmTerm_Discipline (registration → "Selezionarle ora?" Yes, or Term_LinkDisc) and saves.
    Private Shared Sub OnDisciplines(discs As Integer(), Optional record As Boolean = True)
        ' This only registers a handler for the next time the disciplines form opens. It must
        ' therefore be called before the action that opens that form, as in NewReader and R2.
        OnForm("frmTerm_Discipline") = Sub(f)
                                           For Each li As ListViewItem In Ctl(Of ListView)(f, "listElencoDisc").Items
                                               ' Item names hold discipline ids. Every listed
                                               ' discipline is set explicitly, so any discipline
                                               ' missing from `discs` is unticked.
                                               li.Checked = discs.Contains(CInt(li.Name))
                                           Next
                                           ' R2 shows this box drives the reader's RegAccessi
                                           ' column: ticked gives 1, unticked gives 0.
                                           Ctl(Of CheckBox)(f, "ckAccessi").Checked = record
                                           Click(f, "Salva_Click")
                                       End Sub
    End Sub

    ' Fills the reader panel as a person does (NewTerm, type, name, address, TermSalva); returns the messages shown.
    Private Shared Function SaveNew(nome As String, tipo As Integer, ip As String, ParamArray replies() As String) As String
        ' Replies are queued before the save so that each prompt the save raises, such as the
        ' disciplines question, takes the next answer in order.
        For Each a In replies
            Answers.Enqueue(a)
        Next
        ' Drains messages left over from earlier steps, so the returned text holds only what this
        ' save showed.
        TakeMessages()
        Ui(Sub()
               MainForm.tabWellness.SelectedTab = MainForm.tabLettori
               ' Cancelling first clears any reader being edited, so NewTerm starts from an empty
               ' panel.
               Click(MainForm, "TermAnnulla_Click")
               Click(MainForm, "NewTerm_Click")
               ' Index 0 is set first so that a tipo with no matching value leaves the combo on
               ' that entry. R1 passes 0 and expects "Selezionare un tipo di lettore!".
               MainForm.cTermTipo.SelectedIndex = 0
               SelectComboValue(MainForm.cTermTipo, tipo)
               ' An empty ip picks the USB option. R9 shows such a reader is stored with Mode 2
               ' and Port 0, while LAN readers in R1 get Mode 1.
               If ip = "" Then MainForm.rTerm_USB.Checked = True Else MainForm.rTerm_LAN.Checked = True
               MainForm.txTermNome.Text = nome
               MainForm.txTermIp.Text = ip
               Click(MainForm, "TermSalva_Click")
           End Sub)
        ' The returned text is what the messages shown by the save produced. R9 expects several
        ' such messages joined by " | ".
        Return TakeMessages()
    End Function

    ' Registers a reader with its disciplines; returns its id.
    Private Shared Function NewReader(nome As String, tipo As Integer, ip As String, ParamArray discs() As Integer) As Integer
        OnDisciplines(discs)
        ' The queued "Yes" answers the disciplines prompt, which opens the form that OnDisciplines
        ' prepared.
        Assert.Contains("Lettore registrato con successo!", SaveNew(nome, tipo, ip, "Yes"))
        ' Stato 2 marks a deleted reader (R1), so a live reader can be found by name even where a
        ' deleted one had the same name. Live names must still be unique.
        Return CInt(Scalar("SELECT ID FROM Lettori WHERE Descrizione = @p0 AND Stato <> 2", nome))
    End Function

    ' Selects the reader in the Lettori tab (popolaGroupLettore).
    Private Shared Sub Pick(id As Integer)
        Ui(Sub()
               MainForm.tabWellness.SelectedTab = MainForm.tabLettori
               Click(MainForm, "TermAnnulla_Click")
               ' listLettori items are keyed by the reader id as text. Selecting one fills the
               ' panel with that reader's data.
               MainForm.listLettori.SelectedItems.Clear()
               MainForm.listLettori.Items(id.ToString).Selected = True
           End Sub)
    End Sub

    ''' <summary>
    ''' Initialises the reader through the panel's sync button. Across these tests Sync 2 means
    ''' initialised, 0 means not initialised, and 1 is the state R3 treats as "già inizializzato"
    ''' and R5 uses to mark pending time zones.
    ''' </summary>
    Private Shared Sub Init(id As Integer)
        Pick(id)
        Ui(Sub() Click(MainForm, "TermSync_Click"))
        ' Asserting right after the click works only if TermSync completes InitTerm before
        ' returning.
        Assert.Equal(2L, CLng(Scalar("SELECT Sync FROM Lettori WHERE ID = @p0", id)))
    End Sub

    ' Holds the monitoring thread off (the program's own semaphore, as InitTerm does) while a routine is called directly.
    Private Shared Sub Exclusive(a As Action)
        ' The semaphore is taken before waiting, so no new monitoring work starts while the
        ' running work drains.
        sync_Init = -1
        Try
            ' Two passes, each followed by a 150 ms pause, catch work that starts just after the
            ' first check finds everything idle.
            For i = 1 To 2
                Do While sync_Term <> 0 OrElse sync_Utenti > 0 OrElse Ui(Function() MainForm.bgScarico.IsBusy OrElse MainForm.bgSyncUtenti.IsBusy)
                    Thread.Sleep(50)
                Loop
                Thread.Sleep(150)
            Next
            Ui(a)
        Finally
            ' Released in Finally, so a failing assertion inside `a` does not leave the monitoring
            ' thread held off for later tests.
            sync_Init = 0
        End Try
    End Sub

    ''' <summary>
    ''' Polls every 200 ms until cond holds. On timeout the exception text carries the pending
    ''' messages and the lTerm status text to show how far the program got.
    ''' </summary>
    Private Shared Sub WaitFor(cond As Func(Of Boolean), Optional seconds As Integer = 20)
        Dim limit = Now.AddSeconds(seconds)
        Do Until cond()
            If Now > limit Then Throw New TimeoutException(TakeMessages() & " | " & MainForm.lTerm.Text)
            Thread.Sleep(200)
        Loop
    End Sub

    ''' <summary>
    ''' Returns every recorded access for one member on one reader. The R5 tests also check Stato
    ''' and DataOra on these rows.
    ''' </summary>
    Private Shared Function Accessi(user As Integer, term As Integer) As DataTable
        Return Query("SELECT * FROM Accessi WHERE idUser = @p0 AND idTerm = @p1", user, term)
    End Function

    ''' <summary>
    ''' aggiornaTerm is run on a throwaway list item tagged with the device, and its ImageIndex is
    ''' read back. R4 expects 4 before Init, 2 after Init, and 0 once the stored address is not
    ''' valid.
    ''' </summary>
    Private Shared Function Icon(id As Integer) As Integer
        Return Ui(Function()
                      Dim li As New ListViewItem With {.Tag = New w_device(id)}
                      Run("aggiornaTerm", li)
                      Return li.ImageIndex
                  End Function)
    End Function

    ''' <summary>
    ''' A deterministic 512-byte template: byte i = (i*seed + 3) mod 256. For seed 7 and i = 40,
    ''' that is 283 mod 256 = 27. Different seeds give different templates, so each slot can be told
    ''' apart.
    ''' </summary>
    Private Shared Function Template(seed As Integer) As Byte()
        Return Enumerable.Range(0, 512).Select(Function(i) CByte((i * seed + 3) Mod 256)).ToArray
    End Function

    ' A template as UtentiFP keeps it: each byte as three digits, each digit d written 9-d.
    Private Shared Function Digits(t As Byte()) As String
        ' Each byte becomes 999 - b, padded to three digits. Byte 27 becomes "972", so a 512-byte
        ' template turns into 1536 characters.
        Return String.Concat(t.Select(Function(b) (999 - b).ToString("000")))
    End Function

    ''' <summary>
    ''' Sorting makes the comparison independent of the order the reader wrote its users in. The
    ''' tests sort their expected ids the same way.
    ''' </summary>
    Private Shared Function Users(name As String) As String()
        Return Js(name)("users").Children(Of JProperty).Select(Function(p) p.Name).OrderBy(Function(x) x).ToArray
    End Function

    ''' <summary>
    ''' Each bad input is checked before any valid save, so none of the rejected names should reach
    ''' the Lettori table. The count of 2 below confirms this.
    ''' </summary>
    <Fact>
    Public Sub R1_RegisterEditAndDeleteAReaderWithItsChecks()
        Assert.Contains("'NOME UNITA'", SaveNew("", 9, "127.0.0.21"))
        Assert.Contains("'INDIRIZZO IP'", SaveNew("R1 bad ip", 9, "127.0.0.256"))
        Assert.Contains("Selezionare un tipo di lettore!", SaveNew("R1 no type", 0, "127.0.0.21"))
        ' The "No" replies the save prompts, so no disciplines form opens and no disciplines are
        ' linked.
        Assert.Contains("Lettore registrato con successo!", SaveNew("R1 M6-PRO", 9, "127.0.0.21", "No"))
        Assert.Contains("Lettore registrato con successo!", SaveNew("R1 M3", 10, "127.0.0.22", "No"))
        Assert.Contains("L'indirizzo IP inserito è gia assegnato", SaveNew("R1 dup", 15, "127.0.0.21"))
        Dim r = Query("SELECT * FROM Lettori WHERE Descrizione LIKE 'R1 %' ORDER BY ID")
        Assert.Equal(2, r.Rows.Count)
        ' Type 9 gets port 5010 and Delay 0, while type 10 in the next line gets port 2000 and
        ' Delay 1. The defaults follow the reader type, not the panel.
        Assert.Equal({9L, 5010L, 1L, 0L, 0L, 1L}, {"Tipo", "Port", "Mode", "Delay", "Sync", "Stato"}.Select(Function(c) CLng(r.Rows(0)(c))).ToArray)
        Assert.Equal({10L, 2000L, 1L}, {"Tipo", "Port", "Delay"}.Select(Function(c) CLng(r.Rows(1)(c))).ToArray)
        Dim id = CInt(r.Rows(1)("ID"))

        ' Editing reuses TermSalva on a picked reader. It updates that row in place and adds none,
        ' as the name and Delay checks below show.
        Pick(id)
        Ui(Sub()
               MainForm.txTermNome.Text = "R1 M3 edited"
               MainForm.nMinSec.Value = 30
               Click(MainForm, "TermSalva_Click")
           End Sub)
        Assert.Equal("R1 M3 edited", Scalar("SELECT Descrizione FROM Lettori WHERE ID = @p0", id))
        Assert.Equal(30L, CLng(Scalar("SELECT Delay FROM Lettori WHERE ID = @p0", id)))

        ' Queued before Pick so the delete confirmation takes it.
        Answers.Enqueue("Yes")
        Pick(id)
        Ui(Sub() Click(MainForm, "TermDel_Click"))
        ' Delete is logical: the row remains with Stato 2 and only leaves the list.
        Assert.Equal(2L, CLng(Scalar("SELECT Stato FROM Lettori WHERE ID = @p0", id)))
        Assert.False(Ui(Function() MainForm.listLettori.Items.ContainsKey(id.ToString)))
        Assert.Contains("Lettore registrato con successo!", SaveNew("R1 reuse", 10, "127.0.0.22", "No"))
    End Sub

    <Fact>
    Public Sub R2_DisciplinesAndAccessRecordingOfAReader()
        ' Card and pin are empty because only the disciplines matter here. Each call creates its
        ' own discipline, taken from index 1.
        Dim a = Member("R2 Alfa", "", "")(1), b = Member("R2 Beta", "", "")(1), c = Member("R2 Gamma", "", "")(1)
        Dim id = NewReader("R2 M4-XP", 15, "127.0.0.23", a, b)
        Assert.Equal({a, b}, Query("SELECT idDisc FROM Link_DiscTerm WHERE idTerm = @p0 ORDER BY idDisc", id).Rows.Cast(Of DataRow).Select(Function(x) CInt(x(0))).ToArray)
        Assert.Equal(1L, CLng(Scalar("SELECT RegAccessi FROM Lettori WHERE ID = @p0", id)))

        ' Passing False unticks the recording box. The relink below must then replace the links
        ' with {b, c}, not add to them, and set RegAccessi to 0.
        OnDisciplines({b, c}, False)
        Pick(id)
        Ui(Sub() Click(MainForm, "Term_LinkDisc_Click"))
        Assert.Equal({b, c}, Query("SELECT idDisc FROM Link_DiscTerm WHERE idTerm = @p0 ORDER BY idDisc", id).Rows.Cast(Of DataRow).Select(Function(x) CInt(x(0))).ToArray)
        Assert.Equal(0L, CLng(Scalar("SELECT RegAccessi FROM Lettori WHERE ID = @p0", id)))
    End Sub

    <Fact>
    Public Sub R3_InitialiseAReaderOfEachFamily()
        ' Stale reader state: a two-hour clock offset, a leftover user and an old record.
        ' Initialisation must clear all of it for each family.
        Dim stale = ", ""clockOffsetSec"": 7200, ""users"": {""5"": {""card"": ""1""}}, ""records"": [{""time"": ""2020-01-01 10:00:00"", ""user"": 5}]"
        WriteReader("r3av", "127.0.0.31", stale)
        WriteReader("r3cv", "127.0.0.32", stale, 2000)
        WriteReader("r3com", "127.0.0.33", stale)
        ' The cv-type reader (type 10) was written with port 2000 to match the default its
        ' registration stores, as R1 shows.
        Dim av = NewReader("R3 M6-PRO", 9, "127.0.0.31"), cv = NewReader("R3 M3", 10, "127.0.0.32"), com = NewReader("R3 M4-XP", 15, "127.0.0.33")
        For Each id In {av, cv, com}
            Init(id)
            Assert.Equal("INIZIALIZZATO CORRETTAMENTE", Ui(Function() MainForm.lTermStato.Text))
            ' Each reader's own Rdr<id>_term table must be empty after initialisation, in step
            ' with the emptied users on the device.
            Assert.Equal(0L, CLng(Scalar($"SELECT COUNT(*) FROM Rdr{id}_term")))
        Next
        For Each n In {"r3av", "r3cv", "r3com"}
            Dim j = Js(n)
            ' Users are cleared and the clock is reset to within two seconds of the PC on every
            ' family.
            Assert.Empty(j("users"))
            Assert.True(Math.Abs(CInt(j("clockOffsetSec"))) <= 2, n)
        Next
        Dim s = Js("r3av")
        Assert.Empty(s("records"))
        ' Compared as unindented JSON, so key order and values in the av reader's cfg must match
        ' exactly.
        Assert.Equal("{""door"":1,""precision"":0,""ring"":0}", s("cfg").ToString(Newtonsoft.Json.Formatting.None))
        Assert.Equal({8, 0, 11, 59}, s("tz")("section1")(0).Values.Select(Function(v) CInt(v)).ToArray)
        Assert.Equal({19, 0, 22, 0}, s("tz")("section3")(6).Values.Select(Function(v) CInt(v)).ToArray)
        Assert.Equal({1, 3, 0, 0}, s("tz")("group7").Select(Function(v) CInt(v)).ToArray)
        s = Js("r3cv")
        ' The cv family stores its time zones as 64 flat "segment" strings rather than sections
        ' and groups.
        Assert.Equal(64, s("tz").Count)
        Assert.Equal("08002200" & "00010000000100000001000000010000", CStr(s("tz")("segment2_0")))
        Assert.Equal("08001159" & "12001859" & "000100000001000000010000", CStr(s("tz")("segment6_7")))
        Assert.Equal(0, CInt(s("cfg")("alarm")))
        s = Js("r3com")
        Assert.Empty(s("records"))
        Assert.Equal(0, CInt(s("cfg")("basic")("delay_for_sleep")))
        Assert.Equal({1, 1, 0}, {"wiegand_type", "lock_delay", "auto_update"}.Select(Function(k) CInt(s("cfg")("basic2")(k))).ToArray)
        Assert.Equal({12, 0, 18, 59}, s("tz")("period2")(3).Values.Select(Function(v) CInt(v)).ToArray)
        Assert.Equal({2, 3, 0, 0}, s("tz")("team8").Select(Function(v) CInt(v)).ToArray)
    End Sub

    <Fact>
    Public Sub R3_InitialisationChecks_Unreachable_AlreadyDone_AndTheI955AdminPin()
        WriteReader("r3off", "127.0.0.34")
        Dim off = NewReader("R3 off", 7, "127.0.0.34")
        ' Rewritten after registration so that only InitTerm sees the reader as offline.
        File.WriteAllText(Path.Combine(Dev, "reader_r3off.json"), "{""online"": false, ""net"": {""ip"": ""127.0.0.34"", ""port"": 5010}}")
        Pick(off)
        TakeMessages()
        ' The return value reports success. A failed contact leaves Sync at 0, as checked below.
        Assert.False(CBool(Run("InitTerm")))
        Assert.Contains("Impossibile comunicare con il dispositivo", TakeMessages())
        Assert.Equal(0L, CLng(Scalar("SELECT Sync FROM Lettori WHERE ID = @p0", off)))

        WriteReader("r3i955", "127.0.0.35", ", ""users"": {""7"": {""card"": ""1""}}")
        Dim i955 = NewReader("R3 i955", 6, "127.0.0.35")
        Pick(i955)
        ' The i955 pin prompt is a plain Form. The first handler types a non-numeric pin. Before
        ' clicking OK it registers a second handler, so the re-prompt gets "4321".
        OnForm("Form") = Sub(f)
                             f.Controls.OfType(Of TextBox).First.Text = "abc"
                             OnForm("Form") = Sub(g)
                                                  g.Controls.OfType(Of TextBox).First.Text = "4321"
                                                  g.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                                              End Sub
                             f.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                         End Sub
        Assert.True(CBool(Run("InitTerm")))
        Dim m = TakeMessages()
        Assert.Contains("Digitare una password numerica compresa tra 0 e 999999", m)
        Assert.Contains("Password Admin: 4321", m)
        Dim s = Js("r3i955")
        ' Initialising an i955 replaces the old user "7" with a single admin user, id 999999,
        ' which holds the chosen pin.
        Assert.Equal({"999999"}, s("users").Children(Of JProperty).Select(Function(p) p.Name).ToArray)
        Assert.Equal({"ADMIN", "4321", "1"}, {"name", "pwd", "group"}.Select(Function(k) CStr(s("users")("999999")(k))).ToArray)
        ' After a successful i955 initialisation the fingerprint backup button is shown and
        ' enabled.
        Assert.True(Ui(Function() MainForm.BackupFP.Visible AndAlso MainForm.BackupFP.Enabled))

        ' "No" declines the re-initialise question raised when Sync is already 1, so InitTerm
        ' returns False and leaves Sync unchanged.
        Answers.Enqueue("No")
        Scalar("UPDATE Lettori SET Sync = 1 WHERE ID = @p0", i955)
        Pick(i955)
        Assert.False(CBool(Run("InitTerm")))
        Assert.Contains("Il dispositivo risulta già inizializzato!", TakeMessages())
        Assert.Equal(1L, CLng(Scalar("SELECT Sync FROM Lettori WHERE ID = @p0", i955)))
    End Sub

    <Fact>
    Public Sub R4_StatusIcons_GrayRedYellowGreen()
        WriteReader("r4", "127.0.0.41")
        Dim id = NewReader("R4 M6", 7, "127.0.0.41")
        ' Not yet initialised gives icon 4. After Init it becomes 2.
        Assert.Equal(4, Icon(id))
        Init(id)
        Assert.Equal(2, Icon(id))
        ' syncTerm returns 1 while the reader file says online and 0 once it says offline, with no
        ' other change to the reader.
        Assert.Equal(1, CInt(Ui(Function() MainForm.syncTerm(New w_device(id)))))
        File.WriteAllText(Path.Combine(Dev, "reader_r4.json"), "{""online"": false, ""net"": {""ip"": ""127.0.0.41"", ""port"": 5010}}")
        Assert.Equal(0, CInt(Ui(Function() MainForm.syncTerm(New w_device(id)))))
        ' A three-part address is enough to make the icon 0, whatever the reader file says.
        Scalar("UPDATE Lettori SET Address = '127.0.0' WHERE ID = @p0", id)
        Assert.Equal(0, Icon(id))
    End Sub

    <Fact>
    Public Sub R5_ARegisteredReaderTurnsGreen_GetsItsMembers_AndAFedCardBecomesAnAccess()
        Dim m = Member("R5 Rossi", "7150001", "")
        WriteReader("r5", "127.0.0.51")
        Dim id = NewReader("R5 M4-PRO", 12, "127.0.0.51", m(1))
        Init(id)
        ' The monitoring thread adds the reader to listMainTerm and marks it with image 1 once it
        ' reaches it. The loop waits for both.
        WaitFor(Function() Ui(Function() MainForm.listMainTerm.Items.ContainsKey(id.ToString) AndAlso MainForm.listMainTerm.Items(id.ToString).ImageIndex = 1))
        ' Member upload happens in the background, so this wait gets 30 seconds instead of the
        ' default 20.
        WaitFor(Function() Js("r5")("users")(m(0).ToString) IsNot Nothing, 30)
        Assert.Equal("7150001", CStr(Js("r5")("users")(m(0).ToString)("card")))
        ' A fed card line is turned into an access row with Stato 1, and the reader's records are
        ' emptied once they are read.
        Feed("r5", "card=7150001")
        WaitFor(Function() Accessi(m(0), id).Rows.Count > 0)
        Assert.Equal(1L, CLng(Accessi(m(0), id).Rows(0)("Stato")))
        Assert.Empty(Js("r5")("records"))
    End Sub

    <Fact>
    Public Sub R5_DownloadFromCvAndAvComReaders_UnknownCodes_RecordingOff_AndPendingTimeZones()
        ' The three members are matched by card, by pin, and by card on the com reader
        ' respectively.
        Dim a = Member("R5 Bianchi", "1234567", ""), b = Member("R5 Verdi", "", "8642"), c = Member("R5 Neri", "7150003", "")
        WriteReader("r5cv", "127.0.0.52", port:=2000)
        WriteReader("r5com", "127.0.0.53")
        WriteReader("r5off", "127.0.0.54")
        Dim cv = NewReader("R5 M3", 10, "127.0.0.52", a(1), b(1)), com = NewReader("R5 M6-XP", 16, "127.0.0.53", c(1))
        ' Prepares the next save so the off reader is linked to c's discipline with recording
        ' disabled. c's taps there must then leave no access.
        OnDisciplines({c(1)}, False)
        Assert.Contains("Lettore registrato con successo!", SaveNew("R5 off", 15, "127.0.0.54", "Yes"))
        Dim off = CInt(Scalar("SELECT ID FROM Lettori WHERE Descrizione = 'R5 off'"))
        For Each id In {cv, com, off}
            Init(id)
        Next
        ' Sync 1 on the com reader marks time zones as pending. The download run sends them (team2
        ' appears) and sets Sync back to 2.
        Scalar("UPDATE Lettori SET Sync = 1 WHERE ID = @p0", com)
        Exclusive(Sub()
                      For Each id In {cv, com, off}
                          Run("syncUtenti", id)
                      Next
                      ' The first cv line carries its own timestamp, which becomes DataOra
                      ' exactly: today at 09:15.
                      Feed("r5cv", Today.ToString("yyyy-MM-dd") & " 09:15:00;card=1234567")
                      Feed("r5cv", "pin=8642")
                      ' An unknown card is not an access. It is logged in dbgAccessi with its code
                      ' in sCardPsw.
                      Feed("r5cv", "card=99999")
                      Feed("r5com", "card=7150003;wc=2")
                      Feed("r5off", "card=7150003")
                      For Each id In {cv, com, off}
                          Assert.True(CBool(Run("scaricaAccessi", id)))
                      Next
                  End Sub)
        Assert.Equal(2L, CLng(Scalar("SELECT Sync FROM Lettori WHERE ID = @p0", com)))
        Assert.NotNull(Js("r5com")("tz")("team2"))
        ' Checks the code logged for the unknown card fed to the cv reader above.
        Assert.Equal("0001869F", CStr(Scalar("SELECT sCardPsw FROM dbgAccessi WHERE idTerm = @p0", cv)))
        ' Downloaded records pass through tmpAccessi and are processed later. The wait ends when
        ' none remain for these readers.
        WaitFor(Function() CLng(Scalar("SELECT COUNT(*) FROM tmpAccessi WHERE idTerm IN (@p0, @p1, @p2)", cv, com, off)) = 0)
        ' Today.AddHours(9.25) is 09:15 today, matching the timestamp fed on the cv reader.
        Assert.Equal(Today.AddHours(9.25), CDate(Accessi(a(0), cv).Rows(0)("DataOra")))
        Assert.Equal(1, Accessi(b(0), cv).Rows.Count)
        Assert.Equal(1, Accessi(c(0), com).Rows.Count)
        ' Recording is off on this reader, so its record is cleared from the device but no access
        ' is stored.
        Assert.Equal(0, Accessi(c(0), off).Rows.Count)
        For Each n In {"r5cv", "r5com", "r5off"}
            Assert.Empty(Js(n)("records"))
        Next
    End Sub

    <Fact>
    Public Sub R6_SyncTheMembersThatAreDue_CardsPinsFingerprintsTimeZones_AndRemoveBlockedOnes()
        ' b uses time zone 3 and c has neither card nor pin. R6 expects c never to reach any
        ' reader.
        Dim a = Member("R6 Card", "7160001", ""), b = Member("R6 Pin", "", "4455", 3), c = Member("R6 Nothing", "", "")
        Dim d = Member("R6 Blocked", "7160004", ""), f = Member("R6 PlanBlocked", "7160006", "")
        ' A second active subscription with time zone 5 for b. The readers expect group 7 for b,
        ' against group 2 for a with the default time zone.
        Ins("INSERT INTO Link_UserAbb (idUser, idAbb, DataInizio, DataFine, Stato, TimeZone) VALUES (@p0, 0, @p1, @p2, 1, 5)", b(0), Today, Today.AddDays(9))
        ' Blocking f's plan keeps f off every reader even though f's subscription is active.
        Scalar("UPDATE Abbonamenti SET Bloccato = 1 WHERE Descrizione = 'A R6 PlanBlocked'")
        ' Two fingerprint templates stored in the digit form Digits produces. The av and com
        ' readers must receive them back as Base64 of the raw bytes.
        Ins("INSERT INTO UtentiFP (idUser, TermType, nData1, sData1, nData2, sData2) VALUES (@p0, 2, 512, @p1, 512, @p2)", a(0), Digits(Template(7)), Digits(Template(11)))
        Dim discs = {a(1), b(1), c(1), d(1), f(1)}
        WriteReader("r6av", "127.0.0.61")
        WriteReader("r6com", "127.0.0.62")
        WriteReader("r6cv", "127.0.0.63", port:=2000)
        Dim ids = {NewReader("R6 M6", 7, "127.0.0.61", discs), NewReader("R6 M6-XP", 16, "127.0.0.62", discs), NewReader("R6 M3", 10, "127.0.0.63", discs)}
        For Each id In ids
            Init(id)
        Next
        Exclusive(Sub()
                      For Each id In ids
                          Assert.True(CBool(Run("syncUtenti", id)))
                      Next
                  End Sub)
        ' Only a, b and d have something to send and an unblocked plan. c and f are left out.
        Dim expected = {a(0), b(0), d(0)}.Select(Function(x) x.ToString).OrderBy(Function(x) x).ToArray
        Assert.Equal(expected, Users("r6av"))
        Assert.Equal(expected, Users("r6com"))
        Dim av = Js("r6av")("users"), com = Js("r6com")("users"), cv = Js("r6cv")("users")
        ' The av reader's name field holds the subscription end date. Group 2 follows from a's
        ' time zone.
        Assert.Equal({"7160001", "", "2", Today.AddDays(30).ToString("dd/MM/yy")}, {"card", "pwd", "group", "name"}.Select(Function(k) CStr(av(a(0).ToString)(k))).ToArray)
        Assert.Equal({"", "4455", "7"}, {"card", "pwd", "group"}.Select(Function(k) CStr(av(b(0).ToString)(k))).ToArray)
        Assert.Equal({"4455", "7"}, {"pwd", "group"}.Select(Function(k) CStr(com(b(0).ToString)(k))).ToArray)
        For Each n In {"r6av", "r6com"}
            ' Fingerprints are keyed "<user>_0" and "<user>_1" and must round-trip to the original
            ' bytes.
            Assert.Equal(Convert.ToBase64String(Template(7)), CStr(Js(n)("fp")(a(0) & "_0")))
            Assert.Equal(Convert.ToBase64String(Template(11)), CStr(Js(n)("fp")(a(0) & "_1")))
        Next
        ' The cv reader keys users by id padded to six digits and stores encoded card and pin
        ' values, with "FFFFFF" where the member has no pin.
        Assert.Equal({"006D40C1", "FFFFFF"}, {"card", "pwd"}.Select(Function(k) CStr(cv(a(0).ToString.PadLeft(6, "0"c))(k))).ToArray)
        Assert.Equal({"44550000", "FFFFFF", "7"}, {"card", "pwd", "group"}.Select(Function(k) CStr(cv(b(0).ToString.PadLeft(6, "0"c))(k))).ToArray)
        Assert.Equal(3, cv.Count)
        ' The cv reader's Rdr<id>_term table tracks the three users sent to it.
        Assert.Equal(3L, CLng(Scalar($"SELECT COUNT(*) FROM Rdr{ids(2)}_term")))

        ' Deactivating d and changing a's card make both members due again, so the next sync must
        ' remove one and update the other.
        Scalar("UPDATE Utenti SET Stato = 0 WHERE ID = @p0", d(0))
        Scalar("UPDATE Utenti SET Card = '7160011' WHERE ID = @p0", a(0))
        Exclusive(Sub()
                      For Each id In ids
                          Assert.True(CBool(Run("syncUtenti", id)))
                      Next
                  End Sub)
        expected = {a(0), b(0)}.Select(Function(x) x.ToString).OrderBy(Function(x) x).ToArray
        Assert.Equal(expected, Users("r6av"))
        Assert.Equal(expected, Users("r6com"))
        ' The cv reader drops d as well, leaving two users.
        Assert.Equal(2, Js("r6cv")("users").Count)
        Assert.Equal("7160011", CStr(Js("r6av")("users")(a(0).ToString)("card")))
        Assert.Equal("006D40CB", CStr(Js("r6cv")("users")(a(0).ToString.PadLeft(6, "0"c))("card")))
        Assert.Equal("7160011", CStr(Scalar($"SELECT Card FROM Rdr{ids(0)}_term WHERE idUser = @p0", a(0))))
        ' The local Rdr<id>_term table on the com reader drops the removed user too, not just the
        ' device.
        Assert.Equal(0L, CLng(Scalar($"SELECT COUNT(*) FROM Rdr{ids(1)}_term WHERE idUser = @p0", d(0))))
    End Sub

    <Fact>
    Public Sub R7_OpenAReadersDoorFromThePc()
        WriteReader("r7", "127.0.0.71")
        WriteReader("r7cv", "127.0.0.72", port:=2000)
        WriteReader("r7off", "127.0.0.73", ", ""online"": false")
        Dim id = NewReader("R7 M4-PRO", 12, "127.0.0.71"), cv = NewReader("R7 M3", 10, "127.0.0.72"), off = NewReader("R7 off", 15, "127.0.0.73")
        Init(id)
        ' "Aziona" on the green reader's menu; a rebuild of the list drops a pending request, so the click is repeated then.
        WaitFor(Function()
                    ' Done once the reader file counts at least one opening.
                    If CInt(Js("r7")("door")("opens")) > 0 Then Return True
                    Ui(Sub()
                           Dim li = MainForm.listMainTerm.Items(id.ToString)
                           ' Clicks only when no opening is pending and the item is green (image
                           ' 1). This avoids queuing a second request while one is in flight.
                           If MainForm.tmp_aproID <> 0 OrElse sync_Apri <> 0 OrElse li Is Nothing OrElse li.ImageIndex <> 1 Then Return
                           MainForm.listMainTerm.SelectedItems.Clear()
                           li.Selected = True
                           Run("contexMenu_Lettori_ItemClicked", MainForm.contexMenu_Lettori, New ToolStripItemClickedEventArgs(Nothing))
                       End Sub)
                    Return False
                End Function, 30)
        ' Each opening from the menu is logged in LogsOp with the reader's id and its name.
        Assert.NotNull(Scalar("SELECT ID FROM LogsOp WHERE Log LIKE @p0", $"Comandata apertura lettore n.{id} 'R7 M4-PRO ({id})'"))

        TakeMessages()
        ' Called directly on the cv reader. The door reports one opening and is closed again, and
        ' the reader's cfg gets the remote ip:port.
        Run("AzionaLettore", cv)
        Dim door = Js("r7cv")("door")
        Assert.Equal({"1", "False"}, {CStr(door("opens")), CStr(door("isOpen"))})
        Assert.Equal("127.0.0.72:2000", CStr(Js("r7cv")("cfg")("remote")))
        ' An offline reader yields exactly one "Apertura fallita." message, and sync_Apri must be
        ' back to 0 afterwards.
        Run("AzionaLettore", off)
        Assert.Equal("Apertura fallita.", TakeMessages())
        Assert.Equal(0, sync_Apri)
    End Sub

    <Fact>
    Public Sub R8_FingerprintBackupFromAnI955_AndLockingTheReader()
        Dim g = Member("R8 Finger", "7180001", "")
        WriteReader("r8", "127.0.0.81")
        Dim id = NewReader("R8 i955", 6, "127.0.0.81", g(1))
        Pick(id)
        ' Before initialisation the backup button stays disabled.
        Assert.False(Ui(Function() MainForm.BackupFP.Enabled))
        ' TermSync runs InitTerm on the UI thread: the pin box is answered there while the click waits.
        MainForm.BeginInvoke(New MethodInvoker(Sub() Click(MainForm, "TermSync_Click")))
        Dim box As Form = Nothing
        WaitFor(Function()
                    ' The pin prompt is the only visible form whose exact type is Form, so forms
                    ' of derived types are skipped.
                    box = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.GetType Is GetType(Form) AndAlso x.Visible)
                    Return box IsNot Nothing
                End Function)
        box.Invoke(New MethodInvoker(Sub()
                                         box.Controls.OfType(Of TextBox).First.Text = "1111"
                                         box.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                                     End Sub))
        ' sync_Init returning to 0 shows InitTerm has released the semaphore before the test goes
        ' on.
        WaitFor(Function() CLng(Scalar("SELECT Sync FROM Lettori WHERE ID = @p0", id)) = 2 AndAlso sync_Init = 0)
        Assert.Equal("1111", CStr(Js("r8")("users")("999999")("pwd")))
        Answers.Enqueue("Yes")
        TakeMessages()
        Pick(id)
        ' The reader file is edited inside Exclusive, so the monitoring thread cannot read or
        ' write it while the user and templates are added.
        Exclusive(Sub()
                      Dim j = Js("r8")
                      j("users")(g(0).ToString) = JObject.Parse("{""card"": ""7180001""}")
                      j("fp") = New JObject From {{g(0) & "_0", Convert.ToBase64String(Template(5))}, {g(0) & "_1", Convert.ToBase64String(Template(13))}}
                      File.WriteAllText(Path.Combine(Dev, "reader_r8.json"), j.ToString)
                      Click(MainForm, "BackupFP_Click")
                      ' BackupFP only sets forzaBackupFP_Term to the reader id. The download run
                      ' below performs the backup and resets it to 0.
                      Assert.Equal(id, MainForm.forzaBackupFP_Term)
                      Assert.True(CBool(Run("scaricaAccessi", id)))
                  End Sub)
        Assert.Contains("Processo di backup avviato.", TakeMessages())
        ' The backup sets forzaBackupFP_Term back to 0 after it completes.
        Assert.Equal(0, Ui(Function() MainForm.forzaBackupFP_Term))
        Dim fp = Query("SELECT * FROM UtentiFP WHERE idUser = @p0", g(0))
        Assert.Equal(1, fp.Rows.Count)
        Assert.Equal({Digits(Template(5)), Digits(Template(13))}, {CStr(fp.Rows(0)("sData1")), CStr(fp.Rows(0)("sData2"))})
        ' nData2 stores the length of the second template, 512 bytes.
        Assert.Equal(512L, CLng(fp.Rows(0)("nData2")))

        ' "No" cancels the lock, so Sync stays 2. The following "Yes" locks it, which sets Sync to
        ' 0 and disables the reader buttons.
        Answers.Enqueue("No")
        Pick(id)
        Ui(Sub() Click(MainForm, "TermLock_Click"))
        Assert.Equal(2L, CLng(Scalar("SELECT Sync FROM Lettori WHERE ID = @p0", id)))
        Answers.Enqueue("Yes")
        Ui(Sub() Click(MainForm, "TermLock_Click"))
        Assert.Equal(0L, CLng(Scalar("SELECT Sync FROM Lettori WHERE ID = @p0", id)))
        Assert.Equal("NON INIZIALIZZATO", Ui(Function() MainForm.lTermStato.Text))
        Assert.False(Ui(Function() MainForm.TermLock.Enabled OrElse MainForm.BackupFP.Enabled))
        Assert.Equal(4, Icon(id))
        ' Setting Sync to 2 directly is enough to re-enable BackupFP when the reader is picked.
        Query("UPDATE Lettori SET Sync = 2 WHERE ID = @p0", id)
        Pick(id)
        Assert.True(Ui(Function() MainForm.BackupFP.Enabled))
    End Sub

    <Fact>
    Public Sub R9_NetworkSettingsOfAUsbReader()
        File.WriteAllText(Path.Combine(Dev, "reader_r9.json"), "{""online"": true, ""usb"": true, ""net"": {""ip"": ""10.0.0.9"", ""mask"": ""255.255.255.0"", ""gw"": ""10.0.0.1"", ""server"": ""10.0.0.2"", ""mac"": ""00-11-22-33-44-5A""}}")
        Dim id = NewReader("R9 M6-PRO usb", 9, "")
        ' A USB registration stores Mode 2 and Port 0.
        Assert.Equal({2L, 0L}, {CLng(Scalar("SELECT Mode FROM Lettori WHERE ID = @p0", id)), CLng(Scalar("SELECT Port FROM Lettori WHERE ID = @p0", id))})
        ' Opens the network form through BeginInvoke so the test thread can wait. It returns once
        ' the network panel is visible or a message shows a failed read, in which case the form
        ' may be Nothing.
        Dim net = Function() As frmDevice_AV_net
                      Pick(id)
                      MainForm.BeginInvoke(New MethodInvoker(Sub() Click(MainForm, "bu_usb_net_set_Click")))
                      Dim f As frmDevice_AV_net = Nothing
                      WaitFor(Function()
                                  f = Ui(Function() Application.OpenForms.OfType(Of frmDevice_AV_net).FirstOrDefault)
                                  Return Messages.Count > 0 OrElse f IsNot Nothing AndAlso Ui(Function() Ctl(Of Panel)(f, "pan_rete").Visible)
                              End Function)
                      Return f
                  End Function
        TakeMessages()
        Dim w = net()
        Assert.Equal({"10.0.0.9", "255.255.255.0", "10.0.0.1", "10.0.0.2", "00-11-22-33-44-5A"}, Ui(Function() {Ctl(Of TextBox)(w, "txIP").Text, Ctl(Of TextBox)(w, "txMask").Text, Ctl(Of TextBox)(w, "txGate").Text, Ctl(Of TextBox)(w, "txServer").Text, Ctl(Of TextBox)(w, "txMAC").Text}))
        Ui(Sub()
               ' Each set button validates its own field. The invalid IP and empty mask and port
               ' are refused with a message, and the reader file keeps the earlier value for those
               ' fields.
               Ctl(Of TextBox)(w, "txIP").Text = "300.1.2.3"
               Click(w, "setIP_Click")
               Ctl(Of TextBox)(w, "txIP").Text = "127.0.0.91"
               Click(w, "setIP_Click")
               Ctl(Of TextBox)(w, "txMask").Text = ""
               Click(w, "setMask_Click")
               Ctl(Of TextBox)(w, "txGate").Text = "127.0.0.1"
               Click(w, "setGate_Click")
               Ctl(Of TextBox)(w, "Tb_Port").Text = ""
               Click(w, "Bu_SetPort_Click")
               Ctl(Of TextBox)(w, "Tb_Port").Text = "5020"
               Click(w, "Bu_SetPort_Click")
               ' Choosing "Client" is expected to store mode "1" in the reader's net section.
               Ctl(Of ComboBox)(w, "Cb_ConnectionState").Text = "Client"
               Click(w, "Button1_Click_1")
               Click(w, "Chiudi_Click")
           End Sub)
        ' One message per action, in click order, joined by " | ".
        Assert.Equal("Indirizzo IP non valido | Nuovo IP: 127.0.0.91 | Subnet Mask non valido | Nuovo Gateway: 127.0.0.1 | Porta non valida | Port Set correctly", TakeMessages())
        Dim n = Js("r9")("net")
        Assert.Equal({"127.0.0.91", "255.255.255.0", "127.0.0.1", "5020", "1"}, {"ip", "mask", "gw", "port", "mode"}.Select(Function(k) CStr(n(k))).ToArray)
        ' The next part takes the form again, so it waits for sync_Init to be 0 first.
        WaitFor(Function() sync_Init = 0)

        ' Chiudi while other reader work runs: the form closes once the wait ends.
        sync_Bio = 1
        Try
            Pick(id)
            MainForm.BeginInvoke(New MethodInvoker(Sub() Click(MainForm, "bu_usb_net_set_Click")))
            ' While sync_Bio is held, the form shows a label starting with "ATTESA" instead of the
            ' network panel.
            WaitFor(Function() Ui(Function() Application.OpenForms.OfType(Of frmDevice_AV_net).Any(Function(f) Ctl(Of Label)(f, "la_wait").Text.StartsWith("ATTESA"))))
            Ui(Sub() Click(Application.OpenForms.OfType(Of frmDevice_AV_net).First, "Chiudi_Click"))
        Finally
            sync_Bio = 0
        End Try
        ' The form actually closes only after sync_Bio is released in the Finally above.
        WaitFor(Function() Ui(Function() Not Application.OpenForms.OfType(Of frmDevice_AV_net).Any))

        ' Without a net section the parameter read fails, and the form closes with that message.
        File.WriteAllText(Path.Combine(Dev, "reader_r9.json"), "{""online"": true, ""usb"": true}")
        net()
        WaitFor(Function() Ui(Function() Not Application.OpenForms.OfType(Of frmDevice_AV_net).Any))
        Assert.Contains("Lettura parametri di rete fallita!", TakeMessages())
        ' The file is removed so no other test sees this USB reader's data.
        File.Delete(Path.Combine(Dev, "reader_r9.json"))
    End Sub

    <Fact>
    Public Sub R10_UsbScannerPlugAndUnplugSwitchTheEnrolmentButtons()
        ' Saves the scanner file's current contents, if any, so it can be restored afterwards.
        Dim sc = Path.Combine(Dev, "scanner.json"), before = If(File.Exists(sc), File.ReadAllText(sc), Nothing)
        Dim buttons = Function() Ui(Function() {MainForm.User_regFP.Enabled, MainForm.User_regFP_2.Enabled})
        Try
            File.WriteAllText(sc, "{""plugged"": true, ""finger"": ""scanner.json""}")
            WaitFor(Function() buttons().All(Function(x) x))
            File.WriteAllText(sc, "{""plugged"": false}")
            WaitFor(Function() Not buttons().Any(Function(x) x))
            File.WriteAllText(sc, "{""plugged"": true, ""finger"": ""scanner.json""}")
            WaitFor(Function() buttons().All(Function(x) x))
        Finally
            ' Puts back the earlier scanner state, or removes the file if there was none, even
            ' when a wait times out.
            If before Is Nothing Then File.Delete(sc) Else File.WriteAllText(sc, before)
        End Try
    End Sub

End Class
