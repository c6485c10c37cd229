Imports System.Drawing
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports System.Threading

' Jobs U10–U17: a member's certificates, enrolments, subscriptions (new, details, delete, card PDF),
' summary PDF and fingerprints.
<Collection("app")>
Public Class MemberItemsTests
    ''' <summary>
    ''' One generator, shared by every instance of the class, supplies the random digits in each
    ''' instance's tag.
    ''' </summary>
    Private Shared ReadOnly rnd As New Random
    ''' <summary>
    ''' The tag starts every surname, plan and discipline name that a test creates, so this run's
    ''' rows can be told apart from others in the same database. Logs and the LIKE queries find them
    ''' by it. For example, the tag "U2" &amp; 123456 &amp; "x" gives the member surname
    ''' "U2123456xCert".
    ''' </summary>
    Private ReadOnly tag As String = "U2" & rnd.Next(100000, 999999).ToString & "x"
    ''' <summary>
    ''' This is the application's data folder. Pdf reads new PDFs from its tmp subfolder, and U16
    ''' reads report\exports.ini under it.
    ''' </summary>
    Private Shared ReadOnly Data As String = Environment.GetEnvironmentVariable("VELRIDEX_DATA")
    ''' <summary>
    ''' OnDialog's handler sets this when the dialog action throws, and Run rethrows it on the test
    ''' thread after the click returns.
    ''' </summary>
    Private err As Exception

    ''' <summary>
    ''' Each test gets a fresh instance. The constructor selects the members tab and turns on
    ''' saveLogs, so operations write the LogsOp rows that Logs reads back. It then drains leftover
    ''' messages, so each test's TakeMessages sees only its own.
    ''' </summary>
    Public Sub New(f As AppFixture)
        Ui(Sub()
               MainForm.tabWellness.SelectedTab = MainForm.tabUtenti
               saveLogs = True
           End Sub)
        TakeMessages()
    End Sub

    ''' <summary>
    ''' Gives a date relative to today with no time part, so comparisons with stored dates are
    ''' exact. For example, D(-3) is three days ago.
    ''' </summary>
    Private Shared Function D(days As Integer) As Date
        Return Today.AddDays(days)
    End Function

    ' A member (surname tag & name) selected in the members list.
    Private Function Member(name As String) As Integer
        Dim id = Ins("INSERT INTO Utenti (Cognome, Nome, Nascita, Sesso, Card, Stato) VALUES (@p0, 'Anna', @p1, 'F', '', 1)", tag & name, New Date(1990, 3, 5))
        Pick(id)
        Return id
    End Function

    ''' <summary>
    ''' Clearing the search box first means the repopulated list is not filtered, so the new
    ''' member's item exists. Items in listUtenti are keyed by the member ID as text.
    ''' </summary>
    Private Shared Sub Pick(id As Integer)
        Ui(Sub()
               MainForm.txUtenti_Cerca.Text = ""
               MainForm.popolaUtenti()
               MainForm.listUtenti.Items(id.ToString).Selected = True
           End Sub)
    End Sub

    ' A plan with one discipline per price (named <plan> D1, D2...); returns {plan, disciplines...}.
    Private Function Plan(name As String, misura As Integer, qnt As Integer, ingressi As Integer, tz As Integer, ParamArray prices() As Double) As Integer()
        Dim ids As New List(Of Integer) From {Ins("INSERT INTO Abbonamenti (Descrizione, Val_misura, Val_qnt, Ingressi, TimeZone, Stato) VALUES (@p0, @p1, @p2, @p3, @p4, 1)", tag & name, misura, qnt, ingressi, tz)}
        For i = 0 To prices.Length - 1
            ids.Add(Ins("INSERT INTO Discipline (Descrizione, Ico, Stato) VALUES (@p0, @p1, 1)", $"{tag}{name} D{i + 1}", i))
            ' ids.Last is the discipline just inserted and ids(0) is the plan, so each price links
            ' one discipline to this plan.
            Ins("INSERT INTO Link_DiscAbb (idDisc, idAbb, Importo) VALUES (@p0, @p1, @p2)", ids.Last, ids(0), prices(i))
        Next
        Return ids.ToArray
    End Function

    ''' <summary>
    ''' Inserts a subscription row directly, without the dialog. MaxIngressi is 0 and TimeZone is 2,
    ''' and by default the row is active (Stato 1) and costs 50. Returns the new Link_UserAbb ID.
    ''' </summary>
    Private Shared Function Link(user As Integer, plan As Integer, dal As Date, al As Date, Optional stato As Integer = 1, Optional maxGiorni As Integer = 0, Optional note As String = Nothing, Optional importo As Double = 50) As Integer
        Return Ins("INSERT INTO Link_UserAbb (idUser, idAbb, DataInizio, DataFine, MaxGiorni, MaxIngressi, Importo, Note, Stato, TimeZone) VALUES (@p0, @p1, @p2, @p3, @p4, 0, @p5, @p6, @p7, 2)", user, plan, dal, al, maxGiorni, importo, note, stato)
    End Function

    ' Runs act on the dialog of that type once it is open, from its own message loop, so that the
    ' message boxes it shows are answered; a failure closes the dialog and is thrown by Run.
    Private Sub OnDialog(name As String, act As Action(Of Form))
        ' BeginInvoke queues the action on the dialog's thread, so the form finishes opening
        ' before act touches it. A dialog action can call OnDialog itself to register the handler
        ' for a child dialog before the click that opens it.
        OnForm(name) = Sub(f) f.BeginInvoke(New MethodInvoker(
            Sub()
                Try
                    act(f)
                Catch ex As Exception
                    ' Keeping the exception and closing the dialog lets the modal call started by
                    ' Run return. The failure then surfaces as a test error instead of leaving the
                    ' dialog open.
                    err = ex
                    f.Close()
                End Try
            End Sub))
    End Sub

    ''' <summary>
    ''' Replies are queued before the click because the message boxes raised while the handler runs
    ''' take their answers from Answers in order. The click returns only once the handler, and any
    ''' modal dialogs it opened, have finished.
    ''' </summary>
    Private Sub Run(handler As String, ParamArray replies() As String)
        For Each a In replies
            Answers.Enqueue(a)
        Next
        Ui(Sub() Click(MainForm, handler))
        If err IsNot Nothing Then Throw New Exception("in the dialog: " & err.Message, err)
    End Sub

    Private Shared Function Pdf(pattern As String) As String
        ' Takes the newest file matching the pattern by last write time, so an earlier PDF for the
        ' same object is ignored. Last throws when nothing matches.
        Dim f = New DirectoryInfo(Path.Combine(Data, "tmp")).GetFiles(pattern).OrderBy(Function(x) x.LastWriteTimeUtc).Last.FullName
        ' -layout keeps the PDF's columns on shared lines. The callers' regexes rely on that,
        ' using " +" and "\s+" between a label and its value.
        Using p = Process.Start(New ProcessStartInfo("pdftotext", $"-layout ""{f}"" -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Return p.StandardOutput.ReadToEnd
        End Using
    End Function

    Private Shared Function Logs(who As String) As String
        ' Returns every LogsOp entry containing the text, oldest first and joined by " | ".
        ' Callers pass tag-based text so that only this test's entries match.
        Return String.Join(" | ", Query("SELECT Log FROM LogsOp WHERE Log LIKE '%' || @p0 || '%' ORDER BY ID", who).Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString))
    End Function

    ' The rows' values, integers as Long (SQLite gives Int32 or Int64 by the column's declared type).
    Private Shared Function Rows(sql As String, ParamArray args() As Object) As Object()()
        Return Query(sql, args).Rows.Cast(Of DataRow).Select(Function(r) r.ItemArray.Select(Function(v) If(TypeOf v Is Integer, CLng(v), v)).ToArray).ToArray
    End Function

    ''' <summary>
    ''' Single throws unless exactly one row matches, so a duplicate or missing row fails the
    ''' assertion early.
    ''' </summary>
    Private Shared Function Row(sql As String, ParamArray args() As Object) As Object()
        Return Rows(sql, args).Single
    End Function

    <Fact>
    Public Sub U10_CertificateIsAddedEditedListedWithItsExpiryAndDeleted()
        Dim id = Member("Cert")
        Dim desc = "Agonistico " & tag
        ' The first Save with a blank description must be refused and leave the dialog open. The
        ' second Save, with a real description and note, stores the certificate.
        OnDialog("frmCert_New", Sub(f)
            Ctl(Of ComboBox)(f, "cDescrizione").Text = " "
            Click(f, "Salva_Click")
            Ctl(Of ComboBox)(f, "cDescrizione").Text = desc
            Ctl(Of TextBox)(f, "txNote").Text = "Dott. Neri"
            Click(f, "Salva_Click")
        End Sub)
        Run("UserCertAdd_Click")
        Assert.Equal("Compilare campo 'DESCRIZIONE'", TakeMessages())
        ' The expected expiry is one year later minus one day. When adding a year changes the day
        ' of the month, as from a leap day, the date from AddYears is used as it is. The
        ' date-picker checks in the edit dialog below follow the same rule.
        Dim fine = If(Today.AddYears(1).Day = Today.Day, Today.AddYears(1).AddDays(-1), Today.AddYears(1))
        Assert.Equal({desc, Today, fine, "Dott. Neri"}, Row("SELECT Descrizione, DataPresentazione, DataScadenza, Note FROM Certificati WHERE idUser = @p0", id))
        Assert.Equal("VALIDO", Ui(Function() MainForm.labUtente_certificato.Text))
        ' The link handler is private and takes link-click arguments, so it is called by
        ' reflection with both arguments Nothing. It shows the certificate's details as one
        ' message.
        Ui(Sub() GetType(frmMain).GetMethod("linkCertNote_LinkClicked", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(MainForm, {Nothing, Nothing}))
        Assert.Equal($"{desc.ToUpper}{vbCrLf}{vbCrLf}Presentato il: {Today:dd/MM/yyyy}{vbCrLf}Scadenza: {fine:dd/MM/yyyy}{vbCrLf}{vbCrLf}Note:{vbCrLf}Dott. Neri", TakeMessages())

        OnDialog("frmCert_List", Sub(f)
            Dim lv = Ctl(Of ListView)(f, "listCert")
            ' Selecting the first row makes CertModifica open that certificate in frmCert_New for
            ' editing.
            lv.Items(0).Selected = True
            OnDialog("frmCert_New", Sub(g)
                Dim p = Ctl(Of DateTimePicker)(g, "datePresentazione"), s = Ctl(Of DateTimePicker)(g, "dateScadenza")
                ' Changing the presentation date recomputes the expiry. A leap-day start expires
                ' on the last day of February a year on, and any other start expires the day
                ' before its anniversary.
                p.Value = #2/29/2024#
                Assert.Equal(#2/28/2025#, s.Value.Date)
                p.Value = #3/15/2024#
                Assert.Equal(#3/14/2025#, s.Value.Date)
                ' An expiry before the presentation date brings up a warning. The first Save is
                ' answered No and nothing is stored. The second is answered Yes and saves anyway,
                ' so the warning is counted twice afterwards.
                s.Value = #3/10/2024#
                Answers.Enqueue("No")
                Click(g, "Salva_Click")
                Answers.Enqueue("Yes")
                Click(g, "Salva_Click")
            End Sub)
            Click(f, "CertModifica_Click")
            ' After the edit the row stays selected. Its expiry column shows the new date, painted
            ' Tomato because that date has passed.
            Assert.True(lv.Items(0).Selected)
            Assert.Equal({"15/03/2024", "10/03/2024"}, {lv.Items(0).SubItems(1).Text, lv.Items(0).SubItems(2).Text})
            Assert.Equal(Color.Tomato, lv.Items(0).SubItems(2).BackColor)
            ' Yes confirms the deletion, and the list then empties.
            Answers.Enqueue("Yes")
            Click(f, "CertElimina_Click")
            Assert.Equal(0, lv.Items.Count)
            f.Close()
        End Sub)
        Run("UserCertList_Click")
        Assert.Equal(2, TakeMessages().Split("|"c).Count(Function(m) m.Contains("La scadenza inserita è antecedente alla data di presentazione")))
        Assert.Equal(0L, CLng(Scalar("SELECT COUNT(*) FROM Certificati WHERE idUser = @p0", id)))
        ' The log must hold exactly three entries for the member, in order: the new certificate,
        ' its edit with both dates, and its deletion naming the member and its ID.
        Assert.Matches($"^Nuovo certificato '{desc}' validità .* \| Modificato certificato n\.\d+ '{desc}' validità 15/03/2024 - 10/03/2024, iscritto .* \| Cancellato certificato n\.\d+ '{desc}' per iscritto {tag}Cert Anna \[{id}\]$", Logs(tag & "Cert"))
    End Sub

    <Fact>
    Public Sub U11_EnrolmentsAreAddedWithTheStructureFeeListedDeletedAndPaid()
        Dim id = Member("Iscr")
        ' The expected default fee comes from the active structure, or 0 when there is none. It is
        ' made Decimal to match NumericUpDown.Value.
        Dim quota = CDec(If(Scalar("SELECT Quota FROM Strutture WHERE Stato = 1"), 0))
        Dim fine = If(Today.AddYears(1).Day = Today.Day, Today.AddYears(1).AddDays(-1), Today.AddYears(1))
        OnDialog("frmIscrizioni", Sub(f)
            Dim lv = Ctl(Of ListView)(f, "listIscrizioni")
            OnDialog("frmNuovaIscrizione", Sub(g)
                Dim q = Ctl(Of NumericUpDown)(g, "nQuota"), di = Ctl(Of DateTimePicker)(g, "dInizio"), df = Ctl(Of DateTimePicker)(g, "dFine")
                Assert.Equal({quota, fine}, {q.Value, df.Value.Date})
                ' Moving the end before the start pulls the start back to the same day. The start
                ' is then set to today again before saving.
                df.Value = D(-3)
                Assert.Equal(D(-3), di.Value.Date)
                di.Value = Today
                ' A zero fee brings up a question. No keeps the dialog open and saves nothing,
                ' then 60 is entered and saved.
                q.Value = 0
                Answers.Enqueue("No")
                Click(g, "Salva_Click")
                q.Value = 60
                Click(g, "Salva_Click")
            End Sub)
            Click(f, "IscrNew_Click")
            OnDialog("frmNuovaIscrizione", Sub(g)
                ' Changing only the start to a year ago recomputes the end. The later Rows
                ' assertion expects this enrolment to end yesterday.
                Ctl(Of DateTimePicker)(g, "dInizio").Value = Today.AddYears(-1)
                Ctl(Of NumericUpDown)(g, "nQuota").Value = 45
                Click(g, "Salva_Click")
            End Sub)
            Click(f, "IscrNew_Click")
            Assert.Equal(2, lv.Items.Count)
            ' The enrolment is found by its start-date column (SubItems(3)), not by position. Once
            ' deleted, its row stays in Iscrizioni with Stato 2.
            lv.Items.Cast(Of ListViewItem).Single(Function(i) i.SubItems(3).Text = Today.AddYears(-1).ToString("dd/MM/yyyy")).Selected = True
            Answers.Enqueue("Yes")
            Click(f, "IscrDel_Click")
            Assert.Equal(1, lv.Items.Count)
            lv.Items(0).Selected = True
            ' The payment dialog defaults to the 60 still owed. Paying 40 leaves the column at
            ' "40,00 / 60,00", shown in SaddleBrown.
            OnDialog("frmPagAdd", Sub(g)
                Dim n = Ctl(Of NumericUpDown)(g, "nImporto")
                Assert.Equal(60D, n.Value)
                n.Value = 40
                Click(g, "Salva_Click")
            End Sub)
            Click(f, "IscrPag_Click")
            Assert.Equal("40,00 / 60,00", lv.Items(0).SubItems(5).Text)
            Assert.Equal(Color.SaddleBrown, lv.Items(0).SubItems(5).ForeColor)
            f.Close()
        End Sub)
        Run("UserIscrizioni_Click")
        Assert.Contains("Non è stato inserito alcun importo per la quota d'iscrizione!", TakeMessages())
        Dim r = Rows("SELECT DataInizio, DataFine, Importo, Stato FROM Iscrizioni WHERE idUser = @p0 ORDER BY ID", id)
        Assert.Equal({Today, fine, 60.0, 1L}, r(0))
        Assert.Equal({Today.AddYears(-1), D(-1), 45.0, 2L}, r(1))
        ' Enrolment payments are stored with CosaPag 2, and subscription payments (U12) with
        ' CosaPag 1.
        Assert.Equal({2L, 40.0, 1L}, Row("SELECT CosaPag, Importo, Stato FROM Pagamenti WHERE idUser = @p0", id))
        Assert.Equal("VALIDA al " & fine.ToString("dd/MM/yyyy"), Ui(Function() MainForm.labUser_Iscr.Text))
        Assert.Matches($"^Nuova iscrizione: .* € 60 \| Nuova iscrizione: .* € 45 \| Eliminata iscrizione n\.\d+ per iscritto {tag}Iscr Anna \| Registrato pagamento: .* € 40 per Iscrizione n\.\d+: dal {Today:dd/MM/yyyy}", Logs(tag & "Iscr"))
    End Sub

    <Fact>
    Public Sub U12_SubscribeToAPlanWithDisciplinesAmountPaymentAndCard()
        Dim id = Member("Abb")
        ' The monthly plan has misura 2, qnt 1, two entries and TimeZone 6. Its disciplines cost
        ' 30, 15 and 0.
        Dim p = Plan("Mensile", 2, 1, 2, 6, 30, 15, 0)
        Dim fine = If(Today.AddMonths(1).Day = Today.Day, Today.AddMonths(1).AddDays(-1), Today.AddMonths(1))
        OnDialog("frmUserAbb", Sub(f)
            Ctl(Of ListView)(f, "listAbb").Items(p(0).ToString).Selected = True
            Dim tot = Ctl(Of NumericUpDown)(f, "nTotale")
            ' The discipline cost label and the default total both sum the three prices (30 + 15 +
            ' 0 = 45). The default end follows the same one-month-minus-a-day rule as fine.
            Assert.Equal({$"{valuta.Selected} 45,00", "45", fine.ToString}, {Ctl(Of Label)(f, "labCostoDiscipline").Text, tot.Value.ToString, Ctl(Of DateTimePicker)(f, "dateFine").Value.Date.ToString})
            ' Unchecking the second discipline (15) drops the total to 30, which is the amount
            ' stored.
            Ctl(Of ListView)(f, "listDisc").Items(1).Checked = False
            Assert.Equal(30D, tot.Value)
            Ctl(Of TextBox)(f, "txNote").Text = " Promo "
            ' Ticking checkPaga opens frmPagAdd after saving, and its handler is registered below.
            ' checkRicevuta produces the card PDF named s<ID>_*.pdf.
            Ctl(Of CheckBox)(f, "checkPaga").Checked = True
            Ctl(Of CheckBox)(f, "checkRicevuta").Checked = True
            Click(f, "Salva_Click")
        End Sub)
        OnDialog("frmPagAdd", Sub(g) Click(g, "Salva_Click"))
        Run("UserAbbAdd_Click")
        Assert.Equal($"Registrazione pagamento avvenuta con successo! | Nessuna iscrizione valida per l'utente selezionato!{NL}{NL}Registrarla ora?", TakeMessages())
        Dim r = Row("SELECT ID, idAbb, DataInizio, DataFine, Importo, Note, MaxGiorni, MaxIngressi, TimeZone, Stato FROM Link_UserAbb WHERE idUser = @p0", id)
        ' Skip(1) drops the generated ID. MaxIngressi 2 and TimeZone 6 come from the plan, and the
        ' note is stored trimmed.
        Assert.Equal({CLng(p(0)), Today, fine, 30.0, "Promo", 0L, 2L, 6L, 1L}, r.Skip(1))
        ' Only the checked disciplines are linked: D1 and D3. D3 is linked even though its price
        ' is 0.
        Assert.Equal({p(1), p(3)}, Query("SELECT idDisc FROM Link_UserDisc WHERE idUserAbb = @p0 ORDER BY idDisc", r(0)).Rows.Cast(Of DataRow).Select(Function(x) CInt(x(0))))
        Assert.Equal({1L, 30.0, 1L}, Row("SELECT CosaPag, Importo, Stato FROM Pagamenti WHERE idOggetto = @p0 AND CosaPag = 1", r(0)))
        Assert.Contains($"Scheda Abbonamento n.{r(0)}", Pdf($"s{r(0)}_*.pdf"))
        Assert.Equal("30,00 / 30,00", Ui(Function() MainForm.listUser_Abb.Items(r(0).ToString).SubItems(6).Text))
        Assert.Contains($"Nuovo abbonamento {tag}Mensile per iscritto {tag}Abb Anna [{id}] valido dal {Today:dd/MM/yyyy} al {fine:dd/MM/yyyy}, importo {valuta.Selected} 30,00", Logs(tag & "Abb"))
    End Sub

    <Fact>
    Public Sub U12_DayPlansCountTheFirstDayAndBadDatesOrNoAmountAreChecked()
        Dim id = Member("Giorni")
        ' A valid enrolment is inserted first so the save does not stop to ask about a missing
        ' one.
        Ins("INSERT INTO Iscrizioni (idUser, DataInizio, DataFine, Importo, Stato) VALUES (@p0, @p1, @p2, 0, 1)", id, D(-1), D(300))
        ' With misura 1 and qnt 10 the plan lasts ten days, counting the first. Starting today it
        ' ends on D(9), and starting on D(5) it ends on D(14).
        Dim p = Plan("Carnet", 1, 10, 0, 2, 0)
        ' The plan's MaxGiorni of 8 is copied into the new subscription row.
        Query("UPDATE Abbonamenti SET MaxGiorni = 8 WHERE ID = @p0", p(0))
        Pick(id)
        OnDialog("frmUserAbb", Sub(f)
            Ctl(Of ListView)(f, "listAbb").Items(p(0).ToString).Selected = True
            Dim dal = Ctl(Of DateTimePicker)(f, "dateInizio"), al = Ctl(Of DateTimePicker)(f, "dateFine")
            Assert.Equal(D(9), al.Value.Date)
            dal.Value = D(5)
            Assert.Equal(D(14), al.Value.Date)
            Assert.True(Ctl(Of RadioButton)(f, "rb_abb_ingressi_illimitati").Checked AndAlso Ctl(Of RadioButton)(f, "rb_abb_giorni_val").Checked)
            ' An end before the start is refused with a message and the dialog stays open. An end
            ' equal to the start is accepted.
            al.Value = D(4)
            Click(f, "Salva_Click")
            al.Value = D(5)
            Ctl(Of CheckBox)(f, "checkPaga").Checked = True
            ' A zero amount asks whether to continue. No leaves no row, and Yes saves the one-day
            ' subscription.
            Answers.Enqueue("No")
            Click(f, "Salva_Click")
            Assert.Equal(0L, CLng(Scalar("SELECT COUNT(*) FROM Link_UserAbb WHERE idUser = @p0", id)))
            Answers.Enqueue("Yes")
            Click(f, "Salva_Click")
        End Sub)
        Run("UserAbbAdd_Click")
        Dim zero = $"Nessun importo inserito per l'abbonamento selezionato.{NL}{NL}Continuare?"
        Assert.Equal($"La data di termine dell'abbonamento è antecedente a quella di inizio.{NL}{NL}Correggere le date! | {zero} | {zero}", TakeMessages())
        Assert.Equal({D(5), D(5), 0.0, 8L, 0L, 2L}, Row("SELECT DataInizio, DataFine, Importo, MaxGiorni, MaxIngressi, TimeZone FROM Link_UserAbb WHERE idUser = @p0", id))
    End Sub

    <Fact>
    Public Sub U13_DetailsShowTheAccessesAndSaveDatesLimitsBandsAndDisciplines()
        Dim id = Member("Dett")
        Dim p = Plan("Open", 2, 1, 0, 2, 10, 20)
        ' This subscription is inactive (Stato 0), ended ten days ago, has a 10-day limit and a
        ' note. Only D1 is linked to it below.
        Dim l = Link(id, p(0), D(-40), D(-10), stato:=0, maxGiorni:=10, note:="vecchia")
        Ins("INSERT INTO Link_UserDisc (idDisc, idUser, idUserAbb) VALUES (@p0, @p1, @p2)", p(1), id, l)
        ' There are three accesses: a manual one (idTerm 0), one from reader 3, and one with Stato
        ' 2. The details list is expected to show only the first two, labelled by source.
        Ins("INSERT INTO Accessi (idUser, idAbb, DataOra, idTerm, Stato) VALUES (@p0, @p1, @p2, 0, 1), (@p0, @p1, @p3, 3, 1), (@p0, @p1, @p4, 0, 2)", id, l, D(-20).AddHours(9), D(-15).AddHours(18), D(-12))
        ' The expiry log row is removed when the details are saved, as asserted after Run.
        Ins("INSERT INTO LogsScadenze (idAbb, DataOra) VALUES (@p0, @p1)", l, D(-9))
        Pick(id)
        OnDialog("frmUserAbb_Dettagli", Sub(f)
            Assert.Equal("Scaduto", Ctl(Of Label)(f, "labScaduto").Text)
            Assert.Equal({$"{D(-20):dd/MM/yyyy} (reg. manuale)", $"{D(-15):dd/MM/yyyy} (lettore n.3)"}, Ctl(Of ListView)(f, "listAccessi").Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
            ' Save starts disabled while nothing has been edited.
            Assert.False(Ctl(Of Button)(f, "Salva").Enabled)
            Assert.Equal(10D, Ctl(Of NumericUpDown)(f, "nud_abb_giorni").Value)
            ' A start after the end gives "Date non valide!" and nothing is saved.
            Ctl(Of DateTimePicker)(f, "dInizio").Value = D(2)
            Ctl(Of DateTimePicker)(f, "dFine").Value = D(1)
            Click(f, "Salva_Click")
            Ctl(Of DateTimePicker)(f, "dFine").Value = D(30)
            ' With unlimited days and two entries the row gets MaxGiorni 0 and MaxIngressi 2.
            ' Unticking ckAbbSera changes TimeZone from 2 to 6, as asserted after Run.
            Ctl(Of RadioButton)(f, "rb_abb_giorni_illimitati").Checked = True
            Ctl(Of RadioButton)(f, "rb_abb_ingressi_val").Checked = True
            Ctl(Of NumericUpDown)(f, "nud_abb_ingressi").Value = 2
            Ctl(Of CheckBox)(f, "ckAbbSera").Checked = False
            For Each i As ListViewItem In Ctl(Of ListView)(f, "listElencoDisc").Items
                i.Checked = i.Name = p(2).ToString
            Next
            ' A blank note is stored as NULL.
            Ctl(Of TextBox)(f, "txNote").Text = "  "
            ' The confirmation is answered No first, leaving the row untouched (still Stato 0).
            ' Yes then saves, and the new future end makes it active again.
            Answers.Enqueue("No")
            Click(f, "Salva_Click")
            Assert.Equal(0, CInt(Scalar("SELECT Stato FROM Link_UserAbb WHERE ID = @p0", l)))
            Answers.Enqueue("Yes")
            Click(f, "Salva_Click")
        End Sub)
        Ui(Sub() MainForm.listUser_Abb.Items(l.ToString).Selected = True)
        Run("UserAbbDettagli_Click")
        Assert.Equal("Date non valide! | Modificare l'abbonamento esistente? | Modificare l'abbonamento esistente?", TakeMessages())
        Assert.Equal({D(2), D(30), 0L, 2L, DBNull.Value, 6L, 1L}, Row("SELECT DataInizio, DataFine, MaxGiorni, MaxIngressi, Note, TimeZone, Stato FROM Link_UserAbb WHERE ID = @p0", l))
        Assert.Equal(0L, CLng(Scalar("SELECT COUNT(*) FROM LogsScadenze WHERE idAbb = @p0", l)))
        Assert.Equal(p(2).ToString, Scalar("SELECT group_concat(idDisc) FROM Link_UserDisc WHERE idUserAbb = @p0", l).ToString)
        Assert.Contains($"Aggiornato abb. {tag}Open [{l}], validità aggiornata: {D(2):dd/MM/yyyy} - {D(30):dd/MM/yyyy}", Logs($"{tag}Open [{l}]"))
    End Sub

    <Fact>
    Public Sub U14_DeleteASubscriptionWithItsPaymentsAndOptionallyItsAccesses()
        Dim id = Member("Canc")
        Dim p = Plan("Canc", 2, 1, 0, 2, 10)
        ' Two subscriptions, a and b, each get two accesses and one subscription payment of 20.
        Dim a = Link(id, p(0), D(-5), D(20)), b = Link(id, p(0), D(-5), D(40))
        For Each l In {a, b}
            Ins("INSERT INTO Accessi (idUser, idAbb, DataOra, idTerm, Stato) VALUES (@p0, @p1, @p2, 0, 1), (@p0, @p1, @p3, 0, 1)", id, l, D(-2), D(-1))
            Ins("INSERT INTO Pagamenti (idUser, idOggetto, CosaPag, DataPag, Importo, Stato) VALUES (@p0, @p1, 1, @p2, 20, 1)", id, l, D(-5))
        Next
        Pick(id)
        ' Per subscription: its Stato / its accesses' Stato / its payment's Stato.
        Dim state = Function() String.Join(",", Query("SELECT l.Stato || '/' || (SELECT group_concat(Stato) FROM Accessi WHERE idAbb = l.ID) || '/' || (SELECT Stato FROM Pagamenti WHERE idOggetto = l.ID AND CosaPag = 1) FROM Link_UserAbb l WHERE idUser = @p0 ORDER BY l.ID", id).Rows.Cast(Of DataRow).Select(Function(r) r(0)))
        Dim del = Sub(l As Integer, replies() As String)
                      Ui(Sub() MainForm.listUser_Abb.Items(l.ToString).Selected = True)
                      Run("UserAbbCanc_Click", replies)
                  End Sub
        ' The first question decides the deletion and the second the accesses. No at the first, or
        ' Yes then Cancel, changes nothing.
        del(a, {"No"})
        del(a, {"Yes", "Cancel"})
        Assert.Equal("1/1,1/1,1/1,1/1", state())
        ' Yes then No marks the subscription and its payment Stato 2 but keeps the accesses at 1.
        del(a, {"Yes", "No"})
        Assert.Equal("2/1,1/2,1/1,1/1", state())
        ' Yes then Yes also marks the accesses Stato 2 and adds a "Pulizia accessi" log entry
        ' after the deletion entry.
        del(b, {"Yes", "Yes"})
        Assert.Equal("2/1,1/2,2/2,2/2", state())
        Assert.Equal(0, Ui(Function() MainForm.listUser_Abb.Items.Count))
        Dim who = $"{tag}Canc Anna [{id}]"
        Assert.Equal($"Eliminato abbonamento {tag}Canc [{a}] per iscritto {who} | Eliminato abbonamento {tag}Canc [{b}] per iscritto {who} | Pulizia accessi per abbonamento {tag}Canc [{b}] per iscritto {who}", Logs(who))
    End Sub

    <Fact>
    Public Sub U15_SubscriptionCardPdfListsMemberPlanDatesAmountNoteAndActiveDisciplines()
        Dim id = Member("Scheda")
        ' The plan has four disciplines, priced 1 to 4, and all of them are linked to the
        ' subscription.
        Dim p = Plan("Scheda", 2, 1, 0, 2, 1, 2, 3, 4)
        Dim l = Link(id, p(0), D(-3), D(27), note:="Nota " & tag, importo:=45.5)
        For Each x In p.Skip(1)
            Ins("INSERT INTO Link_UserDisc (idDisc, idUser, idUserAbb) VALUES (@p0, @p1, @p2)", x, id, l)
        Next
        ' D4 is set to Stato 2, so the card must leave it out even though it stays linked.
        Query("UPDATE Discipline SET Stato = 2 WHERE ID = @p0", p(4))
        Pick(id)
        Ui(Sub() MainForm.listUser_Abb.Items(l.ToString).Selected = True)
        Run("UserAbbScheda_Click")
        Dim t = Pdf($"s{l}_*.pdf")
        ' " +" and "\s+" absorb the layout spacing. The last pattern expects D1 and D2 side by
        ' side on one line, with D3 on the next.
        For Each s In {$"Scheda Abbonamento n.{l}", $"Iscritto: +{tag}Scheda Anna", $"Tipologia: +{tag}Scheda\s", $"Inizio validità: +{D(-3):dd/MM/yyyy}", $"Fine validità: +{D(27):dd/MM/yyyy}", $"Importo: +{valuta.Selected} 45,50", "NOTE\s+Nota " & tag, $"{tag}Scheda D1 +{tag}Scheda D2\s+{tag}Scheda D3\s"}
            Assert.Matches(s, t)
        Next
        Assert.DoesNotContain($"{tag}Scheda D4", t)
    End Sub

    <Fact>
    Public Sub U16_MemberSummaryPdfPrintsTheChosenSectionsAndRemembersTheChoice()
        Dim id = Member("Riep")
        Query("UPDATE Utenti SET Indirizzo = 'Via Po 3', Citta = 'Torino' WHERE ID = @p0", id)
        Ins("INSERT INTO Iscrizioni (idUser, DataInizio, DataFine, Importo, Stato) VALUES (@p0, @p1, @p2, 50, 1)", id, D(-10), D(355))
        ' Both certificates are in the member's history. The summary shows the one presented last
        ' ('Ultimo', expired yesterday) as Scaduto, even though 'Vecchio' is still in date.
        Ins("INSERT INTO Certificati (idUser, Descrizione, DataPresentazione, DataScadenza, Note) VALUES (@p0, 'Vecchio', @p1, @p2, ''), (@p0, 'Ultimo', @p3, @p4, '')", id, D(-800), D(400), D(-30), D(-1))
        Dim p = Plan("Riep", 2, 1, 0, 2, 10, 20)
        Dim l = Link(id, p(0), D(-3), D(27))
        ' An inactive older subscription is added. The summary lists only the active one, which is
        ' why "Inizio validità" occurs exactly once. The enrolment's heading has a capital V and
        ' does not match.
        Link(id, p(0), D(-90), D(-60), stato:=0)
        ' The parameters are p0 = D1, p1 = D2, p2 = the member and p3 = the subscription.
        Ins("INSERT INTO Link_UserDisc (idDisc, idUser, idUserAbb) VALUES (@p0, @p2, @p3), (@p1, @p2, @p3)", p(1), p(2), id, l)
        Pick(id)
        OnDialog("dlgExportAnagrafiche", Sub(f)
            ' The unticked certificate section is left out of the PDF. The choice is written to
            ' exports.ini, so the next dialog opens with it still unticked.
            Ctl(Of CheckBox)(f, "ckb_certificato").Checked = False
            Click(f, "Conferma_Click")
        End Sub)
        Run("Btn_iscritto_pdf_Click")
        Dim t = Pdf($"r{id}_*.pdf")
        For Each s In {$"Iscritto n. {id} - Riepilogo informazioni", $"Cognome: +{tag}Riep +Indirizzo: +Via Po 3", "Nascita: +05-03-1990", "Stato: +Attivo", $"Inizio Validità: +{D(-10):dd-MM-yyyy}\s+Fine Validità: +{D(355):dd-MM-yyyy}\s+Stato: +Valida", $"Descrizione: +{tag}Riep +{tag}Riep D1 +{tag}Riep D2\s+Inizio validità: +{D(-3):dd-MM-yyyy}"}
            Assert.Matches(s, t)
        Next
        Assert.DoesNotContain("Certificato Medico", t)
        Assert.Single(Regex.Matches(t, "Inizio validità"))
        Assert.Contains("Certificato=False", File.ReadAllText(Path.Combine(Data, "report", "exports.ini")))

        OnDialog("dlgExportAnagrafiche", Sub(f)
            Assert.Equal({True, False, True}, {"ckb_iscrizione", "ckb_certificato", "ckb_abbonamenti"}.Select(Function(n) Ctl(Of CheckBox)(f, n).Checked))
            Ctl(Of CheckBox)(f, "ckb_certificato").Checked = True
            Ctl(Of CheckBox)(f, "ckb_abbonamenti").Checked = False
            Click(f, "Conferma_Click")
        End Sub)
        Run("Btn_iscritto_pdf_Click")
        t = Pdf($"r{id}_*.pdf")
        Assert.Matches($"Certificato Medico\s+Inizio Validità: +{D(-30):dd-MM-yyyy}\s+Fine Validità: +{D(-1):dd-MM-yyyy}\s+Stato: +Scaduto", t)
        Assert.DoesNotContain("Riepilogo Abbonamenti", t)

        ' On its last day the certificate is still valid.
        Query("UPDATE Certificati SET DataScadenza = @p1 WHERE idUser = @p0 AND Descrizione = 'Ultimo'", id, D(0))
        OnDialog("dlgExportAnagrafiche", Sub(f) Click(f, "Conferma_Click"))
        Run("Btn_iscritto_pdf_Click")
        Assert.Matches($"Fine Validità: +{D(0):dd-MM-yyyy}\s+Stato: +Valido", Pdf($"r{id}_*.pdf"))
    End Sub

    <Fact>
    Public Sub U17_FingerprintsAreEnrolledFromTheUsbScannerIntoTheirSlotsAndDeleted()
        Dim id = Member("Fp")
        ' The devices folder stands in for the hardware. scanner.json says the scanner is plugged
        ' in and which template file the finger produces.
        Dim dev = Environment.GetEnvironmentVariable("VELRIDEX_DEVICES")
        Directory.CreateDirectory(dev)
        File.WriteAllBytes(Path.Combine(dev, tag & "a.bin"), {1, 2, 3})
        File.WriteAllBytes(Path.Combine(dev, tag & "b.bin"), {4, 5, 6})
        ' The doubled braces are literal braces in the interpolated JSON.
        Dim finger = Sub(n As String) File.WriteAllText(Path.Combine(dev, "scanner.json"), $"{{""plugged"": true, ""finger"": ""{tag}{n}.bin""}}")
        ' A fingerprint reader (Tipo 6) and a card-only one (Tipo 10), each with the member's row.
        Dim readers = {6, 10}.Select(Function(k) Ins("INSERT INTO Lettori (Tipo, Descrizione, Address, Port, Mode, Sync, Stato) VALUES (@p0, @p1, '127.0.0.250', 5010, 1, 0, 1)", k, tag & k)).ToArray
        ' Recreates each reader's Rdr<ID>_term table holding just this member with card '1234'.
        ' After an enrolment the fingerprint reader's row reads "x" while the card-only reader
        ' keeps 1234, which cards shows as "x,1234".
        Dim reset = Sub()
                        For Each r In readers
                            Query($"CREATE TABLE IF NOT EXISTS Rdr{r}_term ([idUser] Integer, [Card] TEXT(10), [Psw] TEXT(6), [Tz] SHORT); DELETE FROM Rdr{r}_term; INSERT INTO Rdr{r}_term VALUES (@p0, '1234', '', 2)", id)
                        Next
                    End Sub
        Dim cards = Function() String.Join(",", readers.Select(Function(r) Scalar($"SELECT Card FROM Rdr{r}_term")))
        ' The nData columns become 1 or 0, and the sData columns give each slot's stored template.
        Dim fp = Function() Row("SELECT nData1 > 0, sData1, nData2 > 0, sData2 FROM UtentiFP WHERE idUser = @p0", id)
        Dim slots = Function() Ui(Function() MainForm.la_fp1.Text & "|" & MainForm.la_fp2.Text)
        Try
            reset()
            finger("a")
            ' The first enrolment fills slot 1 only. Slot 2 stays NULL and its label reads "- non
            ' registrata -".
            Enrol()
            Dim one = fp()
            Assert.Equal({1L, DBNull.Value}, {one(0), one(3)})
            Assert.Equal({"x,1234", "Presente|- non registrata -"}, {cards(), slots()})
            reset()
            finger("b")
            ' With slot 1 taken, the next enrolment goes to slot 2. Slot 1's data is unchanged and
            ' slot 2's data differs from it.
            Enrol()
            Dim two = fp()
            Assert.Equal({1L, one(1), 1L}, two.Take(3))
            Assert.NotEqual(two(1), two(3))
            Assert.Equal({"x,1234", "Presente|Presente"}, {cards(), slots()})
            ' With both slots full, enrolling asks to overwrite slot 1. The answer No leaves both
            ' slots as they were.
            Enrol("No")
            Assert.Equal(two, fp())
            Assert.Equal($"Esiste già l'impronta 1 memorizzata per questo utente.{NL}{NL}Sovrascrivere?", TakeMessages())
            reset()
            For Each a In {"No", "Yes"}
                Answers.Enqueue(a)
                ' The private handler serves both delete buttons and is called with bu_del_fp2 as
                ' sender, so slot 2 is the target. No keeps it, and Yes clears its columns to
                ' NULL.
                Ui(Sub() GetType(frmMain).GetMethod("bu_del_fp_Click", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(MainForm, {MainForm.bu_del_fp2, EventArgs.Empty}))
                If a = "No" Then Assert.Equal(two, fp())
            Next
            Assert.Equal({1L, two(1), DBNull.Value, DBNull.Value}, fp())
            Assert.Equal({"x,1234", "Presente|- non registrata -"}, {cards(), slots()})
            Assert.Equal("L'impronta 2 verrà cancellata. Procedere ? | L'impronta 2 verrà cancellata. Procedere ?", TakeMessages())
        Finally
            File.Delete(Path.Combine(dev, "scanner.json"))
            ' The two readers are marked Stato 2, as the other tables do for deleted rows, and the
            ' scanner file is removed, even when an assertion failed.
            Query($"UPDATE Lettori SET Stato = 2 WHERE ID IN ({String.Join(",", readers)})")
        End Try
    End Sub

    ' Enrols through "Registra impronta" and frm_AV_Scanner as a person does: start the scan, capture
    ' once the preview shows, save (answering the overwrite question), close.
    Private Sub Enrol(ParamArray replies() As String)
        Dim fail As Exception = Nothing
        ' Polls the condition on the UI thread every 100 ms. After 15 seconds it returns even if
        ' the condition is still false, and the next step acts on whatever state the form is in.
        Dim until = Sub(c As Func(Of Boolean))
                        Dim limit = Now.AddSeconds(15)
                        Do Until Ui(Function() c()) OrElse Now > limit
                            Thread.Sleep(100)
                        Loop
                    End Sub
        ' The scanner form is driven from its own background thread, so these waits never block
        ' the UI thread the form needs to show its preview. IsBackground keeps a stuck thread from
        ' holding the process open.
        OnForm("frm_AV_Scanner") = Sub(f) Call New Thread(
            Sub()
                Try
                    ' The first bu_scan click starts scanning. The second, once the preview image
                    ' exists, captures and enables the save panel.
                    Ui(Sub() Click(f, "bu_scan_Click"))
                    until(Function() Ctl(Of PictureBox)(f, "pb_keymap").Image IsNot Nothing)
                    Ui(Sub() Click(f, "bu_scan_Click"))
                    until(Function() Ctl(Of Panel)(f, "pa_save").Enabled)
                    ' The replies are queued only now, so they answer the overwrite question that
                    ' bu_save may raise and nothing earlier.
                    For Each a In replies
                        Answers.Enqueue(a)
                    Next
                    Ui(Sub() Click(f, "bu_save_Click"))
                Catch ex As Exception
                    fail = ex
                End Try
                ' Closing the form, if it is still open, lets the click that opened it return even
                ' after a failure.
                Ui(Sub() If f.Visible Then f.Close())
            End Sub) With {.IsBackground = True}.Start()
        ' This click returns only when frm_AV_Scanner has closed, so fail is final when it is
        ' checked.
        Ui(Sub() Click(MainForm, "User_regFP_Click"))
        If fail IsNot Nothing Then Throw New Exception("scanner: " & fail.Message, fail)
    End Sub
End Class
