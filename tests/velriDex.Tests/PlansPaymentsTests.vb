Imports System.Reflection
Imports OfficeOpenXml

' Jobs A1–A5 and P1–P6: plans, disciplines, plan members; payments, receipts, exports, unpaid list.
<Collection("app")>
Public Class PlansPaymentsTests
    ''' <summary>
    ''' Shared by every instance of the class, so each test's tag is drawn from one generator rather
    ''' than from a new Random built per instance.
    ''' </summary>
    Private Shared ReadOnly rnd As New Random
    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own tag, e.g. "AP123456x".
    ''' Every surname, plan and discipline the tests insert starts with it, which lets LIKE queries,
    ''' log searches and list filters pick out only this test's rows.
    ''' </summary>
    Private ReadOnly tag As String = "AP" & rnd.Next(100000, 999999).ToString & "x"
    ''' <summary>
    ''' PdfText appends "tmp" directly to this value, so it is expected to end with a path
    ''' separator.
    ''' </summary>
    Private Shared ReadOnly Data As String = Environment.GetEnvironmentVariable("VELRIDEX_DATA")
    ''' <summary>
    ''' Holds an exception thrown inside a dialog callback, because that code runs inside the
    ''' dialog's loop and not in the test's own call. Run rethrows it once the click that opened the
    ''' dialog returns.
    ''' </summary>
    Private err As Exception

    ''' <summary>
    ''' Each test starts on the plans tab. Draining the messages already queued means a test's later
    ''' TakeMessages calls see only the texts its own actions raised.
    ''' </summary>
    Public Sub New(f As AppFixture)
        Ui(Sub() MainForm.tabWellness.SelectedTab = MainForm.tabAbbonamenti)
        TakeMessages()
    End Sub

    ' Runs act on the dialog of that type from its own message loop (so its message boxes get answered).
    Private Sub OnDialog(name As String, act As Action(Of Form))
        ' BeginInvoke posts act so that it runs once the dialog is up and pumping. If act throws,
        ' the exception is kept in err and the dialog is closed. Closing ends the modal loop, so
        ' the test does not hang waiting for ShowDialog to return.
        OnForm(name) = Sub(f) f.BeginInvoke(New MethodInvoker(Sub()
                                                                 Try
                                                                     act(f)
                                                                 Catch ex As Exception
                                                                     err = ex
                                                                     f.Close()
                                                                 End Try
                                                             End Sub))
    End Sub

    ''' <summary>
    ''' The replies are queued before the click so the message boxes the handler raises can take
    ''' them in turn. For example, Main("AbbCanc_Click", "Yes", "Ok") answers the first prompt Yes
    ''' and the second Ok. Any dialog failure saved in err surfaces here as a test failure.
    ''' </summary>
    Private Sub Run(target As Func(Of Object), handler As String, ParamArray replies() As String)
        For Each a In replies
            Answers.Enqueue(a)
        Next
        ' target is a function so that the control is fetched inside the Ui call, together with
        ' the click.
        Ui(Sub() Click(target(), handler))
        ' The dialog's exception is kept as the inner exception, so its stack trace is not lost.
        If err IsNot Nothing Then Throw New Exception("in the dialog: " & err.Message, err)
    End Sub

    ''' <summary>
    ''' Shorthand for clicking a handler of the main form with optional message-box replies.
    ''' </summary>
    Private Sub Main(handler As String, ParamArray replies() As String)
        Run(Function() MainForm, handler, replies)
    End Sub

    ''' <summary>
    ''' Calls a non-public mouse handler by reflection with a single left click at 0,0. The click
    ''' position carries nothing, so callers select the wanted list item before calling this.
    ''' </summary>
    Private Shared Sub Mouse(target As Object, handler As String)
        target.GetType.GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, {target, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
    End Sub

    ''' <summary>
    ''' Must be called before the click that opens the save dialog. The handler gets the dialog
    ''' object from the form's non-public "owner" field and types the path into FileDialog's
    ''' non-public file-name combo box. It then presses the form's accept button, so the export
    ''' writes to the given file with no user input.
    ''' </summary>
    Private Sub SaveAs(file As String)
        OnDialog("DialogForm", Sub(f)
                                   Dim dlg = f.GetType.GetField("owner", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f)
                                   CType(GetType(FileDialog).GetField("fileNameComboBox", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(dlg), ComboBox).Text = file
                                   CType(f.AcceptButton, Button).PerformClick()
                               End Sub)
    End Sub

    ''' <summary>
    ''' Converts the first column of the first row to Integer; used both for new IDs and for small
    ''' values such as Ico and Stato.
    ''' </summary>
    Private Shared Function Id(sql As String, ParamArray args() As Object) As Integer
        Return CInt(Scalar(sql, args))
    End Function

    ''' <summary>
    ''' Returns every LogsOp entry whose text contains who, in insertion order, joined by " | ". The
    ''' match is on a substring, so Logs(tag &amp; "Spin") also finds entries written for tag &amp;
    ''' "Spinning", which A5 relies on.
    ''' </summary>
    Private Shared Function Logs(who As String) As String
        Return String.Join(" | ", Query("SELECT Log FROM LogsOp WHERE Log LIKE '%' || @p0 || '%' ORDER BY ID", who).Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString))
    End Function

    ''' <summary>
    ''' Inserts an active member with surname tag &amp; name, first name Anna, birth date 4 May 1980
    ''' and address Via Po 3, 10100 Torino (TO). These are the values later asserted in the exports
    ''' and in the receipt PDF. The tax code is "CF" plus the surname. The highest ID with that
    ''' surname is returned, so calling it twice with one name yields the newer row.
    ''' </summary>
    Private Function Member(name As String) As Integer
        Query("INSERT INTO Utenti (Cognome, Nome, Nascita, Sesso, Indirizzo, Cap, Citta, Prov, CodFiscale, Stato) VALUES (@p0, 'Anna', @p1, 'F', 'Via Po 3', '10100', 'Torino', 'TO', 'CF' || @p0, 1)", tag & name, New Date(1980, 5, 4))
        Return Id("SELECT MAX(ID) FROM Utenti WHERE Cognome = @p0", tag & name)
    End Function

    ''' <summary>
    ''' Inserts a plan with the caller's description as given (callers add the tag themselves).
    ''' Val_misura is 2, the same code A1 sees saved for a "Mesi" period, and Val_qnt is 1. The
    ''' highest ID with that description is returned.
    ''' </summary>
    Private Shared Function Plan(desc As String) As Integer
        Query("INSERT INTO Abbonamenti (Descrizione, Val_misura, Val_qnt) VALUES (@p0, 2, 1)", desc)
        Return Id("SELECT MAX(ID) FROM Abbonamenti WHERE Descrizione = @p0", desc)
    End Function

    ''' <summary>
    ''' The subscription runs from Today+fromDay to Today+fromDay+30. With the default -5 it started
    ''' five days ago and ends in 25 days, matching the "del" date and the Scadenza asserted later.
    ''' With -60 it ended 30 days ago. The returned ID is the user's newest link of any plan, so it
    ''' is only correct right after this insert.
    ''' </summary>
    Private Shared Function Subscribe(user As Integer, abb As Integer, importo As Double, Optional stato As Integer = 1, Optional fromDay As Integer = -5) As Integer
        Query("INSERT INTO Link_UserAbb (idUser, idAbb, DataInizio, DataFine, Importo, Stato) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)", user, abb, Today.AddDays(fromDay), Today.AddDays(fromDay + 30), importo, stato)
        Return Id("SELECT MAX(ID) FROM Link_UserAbb WHERE idUser = @p0", user)
    End Function

    ''' <summary>
    ''' Records a cash payment, with note stored in Extra, plus a Ricevute row that has the same
    ''' date and the given number. A null num leaves the number to the program's automatic
    ''' numbering, as P5 shows. The payment ID is the maximum over the whole table, so it is the new
    ''' row only if nothing else inserts in between.
    ''' </summary>
    Private Shared Function Pay(user As Integer, ogg As Integer, importo As Double, Optional cosa As Integer = 1, Optional stato As Integer = 1, Optional day As Date = Nothing, Optional num As String = Nothing, Optional note As String = Nothing) As Integer
        ' A Date parameter cannot be null; an omitted day equals the zero Date value and is
        ' replaced by today, so that zero date itself can never be passed on purpose.
        If day = Nothing Then day = Today
        Query("INSERT INTO Pagamenti (idUser, idOggetto, CosaPag, DataPag, Importo, Metodo, Extra, Stato) VALUES (@p0, @p1, @p2, @p3, @p4, 'Contanti', @p5, @p6)", user, ogg, cosa, day, importo, note, stato)
        Dim p = Id("SELECT MAX(ID) FROM Pagamenti")
        Query("INSERT INTO Ricevute (idPag, DataPag, num) VALUES (@p0, @p1, @p2)", p, day, num)
        Return p
    End Function

    ''' <summary>
    ''' Calls the show-archived handler directly, leaving the checkbox's Checked value unchanged,
    ''' before looking the plan up. Items are keyed by the plan ID as text; after clearing the
    ''' selection, exactly that plan is selected, and a missing item throws.
    ''' </summary>
    Private Sub PickPlan(abb As Integer)
        Ui(Sub()
               Click(MainForm, "Cb_mostra_archiviati_CheckedChanged")
               MainForm.listAbbonamenti.SelectedItems.Clear()
               MainForm.listAbbonamenti.Items(abb.ToString).Selected = True
           End Sub)
    End Sub

    ''' <summary>
    ''' The columns come back in a fixed order, e.g. "APxxxTrimestre,2,3,0,0,2,1,0" is Val_misura 2,
    ''' Val_qnt 3, MaxGiorni 0, Ingressi 0, TimeZone 2, Stato 1, Bloccato 0. That is why tests check
    ''' state with EndsWith(",1,0") on the last two fields.
    ''' </summary>
    Private Function PlanRow(abb As Integer) As String
        Return String.Join(",", Query("SELECT Descrizione, Val_misura, Val_qnt, MaxGiorni, Ingressi, TimeZone, Stato, Bloccato FROM Abbonamenti WHERE ID = @p0", abb).Rows(0).ItemArray)
    End Function

    ''' <summary>
    ''' Skips the first two sub-items and joins the rest, e.g. "Blocco|0|1|Bloccato" for a plan with
    ''' no disciplines and one member. "-" means the plan is not in the list, as with a hidden
    ''' archived or deleted plan.
    ''' </summary>
    Private Function Listed(abb As Integer) As String
        Return Ui(Function()
                      Dim it = MainForm.listAbbonamenti.Items(abb.ToString)
                      Return If(it Is Nothing, "-", String.Join("|", it.SubItems.Cast(Of ListViewItem.ListViewSubItem).Skip(2).Select(Function(s) s.Text)))
                  End Function)
    End Function

    ''' <summary>
    ''' Takes the newest file in the data tmp folder that matches the pattern; it throws when there
    ''' is none. The raw bytes of page 1's content stream are mapped one to one to characters, so
    ''' text appears as PDF literal strings. That is why the assertions look for "(...)" and for
    ''' escaped brackets such as "\(TO\)".
    ''' </summary>
    Private Shared Function PdfText(pattern As String) As String
        Dim f = New DirectoryInfo(Data & "tmp").GetFiles(pattern).OrderBy(Function(x) x.LastWriteTimeUtc).Last.FullName
        Dim r As New iTextSharp.text.pdf.PdfReader(f)
        Return New String(r.GetPageContent(1).Select(Function(b) ChrW(b)).ToArray)
    End Function

    ''' <summary>
    ''' Reads the first worksheet up to its used range and returns its rows joined by NL, with cells
    ''' joined by ";". It uses each cell's displayed Text, so amounts and dates are compared as
    ''' formatted, e.g. "40,00" and "04/05/1980".
    ''' </summary>
    Private Shared Function Sheet(file As String) As String
        Using p As New ExcelPackage(New FileInfo(file))
            Dim ws = p.Workbook.Worksheets(1)
            Return String.Join(NL, Enumerable.Range(1, ws.Dimension.End.Row).Select(Function(r) String.Join(";", Enumerable.Range(1, ws.Dimension.End.Column).Select(Function(c) ws.Cells(r, c).Text))))
        End Using
    End Function

    <Fact>
    Public Sub A1_PlansAreCreatedWithTheirChecksListedAndEdited()
        ' Cancel runs before New so each attempt starts from a cleared editor, whatever the
        ' previous one left. The period is chosen by its text and the duration is fixed at 3. The
        ' returned messages are "" when the save raised no message.
        Dim make = Function(desc As String, periodo As String) As String
                       Ui(Sub()
                              Click(MainForm, "AbbAnnulla_Click")
                              Click(MainForm, "AbbNuovo_Click")
                              MainForm.txAbbDesc.Text = desc
                              MainForm.comboPeriodo.SelectedIndex = MainForm.comboPeriodo.Items.IndexOf(periodo)
                              MainForm.numDurata.Value = 3
                              Click(MainForm, "AbbSalva_Click")
                          End Sub)
                       Return TakeMessages()
                   End Function
        ' A description of spaces only is rejected as empty.
        Assert.Equal("Compilare campo 'DESCRIZIONE'!", make("   ", "Mesi"))
        Assert.Equal("Selezionare la durata dell'abbonamento.", make(tag & "Sett", "Settimane"))
        ' Neither rejected attempt may leave a row behind.
        Assert.Equal(0L, CLng(Scalar("SELECT COUNT(*) FROM Abbonamenti WHERE Descrizione LIKE @p0 || '%'", tag)))
        Assert.Equal("", make(tag & "Trimestre", "Mesi"))
        Assert.Equal("", make(tag & "Open", "Illimitata"))
        Dim tri = Id("SELECT ID FROM Abbonamenti WHERE Descrizione = @p0", tag & "Trimestre")
        Dim open = Id("SELECT ID FROM Abbonamenti WHERE Descrizione = @p0", tag & "Open")
        ' "Mesi" with duration 3 is stored as Val_misura 2, Val_qnt 3; "Illimitata" stores 0 and
        ' 0. Both get TimeZone 2, Stato 1 and Bloccato 0.
        Assert.Equal(tag & "Trimestre,2,3,0,0,2,1,0", PlanRow(tri))
        Assert.Equal(tag & "Open,0,0,0,0,2,1,0", PlanRow(open))
        Assert.Equal($"Nuovo abbonamento: '{tag}Trimestre' | Nuovo abbonamento: '{tag}Open'", Logs(tag))
        Assert.Equal(tag & "Trimestre|0|0|Attivo", Listed(tri))
        Assert.Equal(tag & "Open|0|0|Attivo", Listed(open))

        ' Once the plan is chosen, the editor title shows "ID: DESCRIPTION" in upper case and the
        ' period combo shows what was saved.
        PickPlan(tri)
        Ui(Sub()
               Assert.Equal($"{tri}: {tag.ToUpper}TRIMESTRE", MainForm.groupAbbonamento.Text)
               Assert.Equal("Mesi", MainForm.comboPeriodo.Text)
               MainForm.txAbbDesc.Text = tag & "Dieci"
               MainForm.comboPeriodo.Text = "Giorni"
               MainForm.numDurata.Value = 10
               MainForm.rb_abb_giorni_val.Checked = True
               MainForm.nud_abb_giorni.Value = 8
               MainForm.rb_abb_ingressi_val.Checked = True
               MainForm.nud_abb_ingressi.Value = 2
               MainForm.ckAbbSera.Checked = False
               MainForm.radioAbb_inattivo.Checked = True
               Click(MainForm, "AbbSalva_Click")
           End Sub)
        ' "Giorni" with 10 becomes 1,10. The day and entry limits 8 and 2 are stored. Clearing
        ' ckAbbSera changes TimeZone from 2 to 6. The inactive radio sets Bloccato to 1 while
        ' Stato stays 1, and the list then shows Bloccato.
        Assert.Equal(tag & "Dieci,1,10,8,2,6,1,1", PlanRow(tri))
        Assert.Equal(tag & "Dieci|0|0|Bloccato", Listed(tri))
        Assert.EndsWith($"Modifica abbonamento n.{tri}: '{tag}Dieci'", Logs(tag))
        ' The readers' tab reloads its list; back on the plans the plan is still the one chosen.
        Ui(Sub()
               MainForm.tabWellness.SelectedTab = MainForm.tabLettori
               MainForm.tabWellness.SelectedTab = MainForm.tabAbbonamenti
               ' Selection is compared by item Name, which is the plan ID.
               Assert.Equal({tri.ToString}, MainForm.listAbbonamenti.SelectedItems.Cast(Of ListViewItem).Select(Function(i) i.Name))
           End Sub)
    End Sub

    <Fact>
    Public Sub A1_ANewPlanDoesNotTakeTheDailyEntryLimitOfThePlanShownBefore()
        Dim abb = Plan(tag & "Limite")
        ' Set straight in the database, so that choosing the plan must turn on the entry-limit
        ' radio.
        Query("UPDATE Abbonamenti SET Ingressi = 2 WHERE ID = @p0", abb)
        PickPlan(abb)
        Ui(Sub()
               Assert.True(MainForm.rb_abb_ingressi_val.Checked)
               Click(MainForm, "AbbNuovo_Click")
               MainForm.txAbbDesc.Text = tag & "Nuovo"
               Click(MainForm, "AbbSalva_Click")
           End Sub)
        ' The new plan was saved without touching the limit controls, so it must not inherit the
        ' 2.
        Assert.Equal(0L, CLng(Scalar("SELECT Ingressi FROM Abbonamenti WHERE Descrizione = @p0", tag & "Nuovo")))
        ' Shown, its entry limit box offers the default, not the limit of the plan shown before.
        PickPlan(Id("SELECT ID FROM Abbonamenti WHERE Descrizione = @p0", tag & "Nuovo"))
        Assert.Equal(1D, Ui(Function() MainForm.nud_abb_ingressi.Value))
    End Sub

    <Fact>
    Public Sub A2_APlanIsBlockedArchivedAndDeletedAfterItsConfirmations()
        ' One subscriber makes the delete further down first warn that the plan is in use by 1
        ' member.
        Dim abb = Plan(tag & "Blocco")
        Subscribe(Member("Uno"), abb, 10)
        PickPlan(abb)
        ' Answering No leaves Bloccato at 0. Both the No and the Yes run show the same
        ' confirmation, hence the two identical texts below.
        Main("Bu_abb_blocca_Click", "No")
        Assert.EndsWith(",1,0", PlanRow(abb))
        Main("Bu_abb_blocca_Click", "Yes")
        Assert.Equal($"{tag}Blocco{NL}{NL}L'abbonamento verrà BLOCCATO e NON permetterà più l'accesso agli iscritti{NL}{NL}Continuare? | " &
                     $"{tag}Blocco{NL}{NL}L'abbonamento verrà BLOCCATO e NON permetterà più l'accesso agli iscritti{NL}{NL}Continuare?", TakeMessages())
        Assert.EndsWith(",1,1", PlanRow(abb))
        ' The third listed field counts the plan's members: 1 here, 0 for the plans in A1.
        Assert.Equal(tag & "Blocco|0|1|Bloccato", Listed(abb))
        Assert.Equal("Sblocca!", Ui(Function() MainForm.Bu_abb_blocca.Text))
        Main("Bu_abb_blocca_Click", "Yes")
        Assert.Contains("RIPRISTINATO", TakeMessages())
        Assert.EndsWith(",1,0", PlanRow(abb))

        ' Archiving asks nothing. It sets Stato to 0 and the plan drops out of the list while
        ' archived plans are hidden.
        Main("Bu_Abb_Archivia_Click")
        Assert.EndsWith(",0,0", PlanRow(abb))
        Assert.Equal("-", Listed(abb))
        Ui(Sub() MainForm.Cb_mostra_archiviati.Checked = True)
        ' With archived plans shown, the plan reappears with a different icon index and the button
        ' offers to unarchive it.
        Assert.Equal(15, Ui(Function() MainForm.listAbbonamenti.Items(abb.ToString).ImageIndex))
        PickPlan(abb)
        Assert.Equal("Disarchivia", Ui(Function() MainForm.Bu_Abb_Archivia.Text))
        Assert.StartsWith("[ARCHIVIATO]", Ui(Function() MainForm.groupAbbonamento.Text))
        Main("Bu_Abb_Archivia_Click")
        Assert.EndsWith(",1,0", PlanRow(abb))
        Assert.Equal($"Bloccato abbonamento n.{abb}: {tag}Blocco | Sbloccato abbonamento n.{abb}: {tag}Blocco | Archiviato abbonamento n.{abb}: {tag}Blocco | Ripristinato abbonamento n.{abb}: {tag}Blocco", Logs(tag & "Blocco"))

        ' Pending messages are cleared so the three delete attempts below can be counted exactly.
        PickPlan(abb)
        TakeMessages()
        Main("AbbCanc_Click", "No")
        ' Yes to the in-use warning followed by Cancel on the final confirmation still keeps the
        ' plan.
        Main("AbbCanc_Click", "Yes", "Cancel")
        Assert.EndsWith(",1,0", PlanRow(abb))
        Main("AbbCanc_Click", "Yes", "Ok")
        Dim m = TakeMessages().Split({" | "}, StringSplitOptions.None)
        ' The five messages are 1 from the No run, 2 from the Yes/Cancel run and 2 from the Yes/Ok
        ' run. The first is the in-use warning and the last is the final confirmation.
        Assert.Equal(5, m.Length)
        Assert.StartsWith("Questo abbonamento è attualmente in uso da 1 iscritti.", m(0))
        Assert.Equal($"{tag.ToUpper}BLOCCO{NL}{NL}L'abbonamento selezionato sta per essere eliminato.{NL}{NL}Continuare?", m(4))
        ' Deleting sets Stato to 2 and keeps the row, so the plan is gone from the list but still
        ' readable here.
        Assert.EndsWith(",2,0", PlanRow(abb))
        Assert.Equal("-", Listed(abb))
        Assert.EndsWith($"Cancellato abbonamento n.{abb}: {tag}Blocco", Logs(tag & "Blocco"))
        ' Puts the archived view back off so later tests see the default list.
        Ui(Sub() MainForm.Cb_mostra_archiviati.Checked = False)
    End Sub

    <Fact>
    Public Sub A3_APlansDisciplinesAreChosenAndPricedAndTheTotalFollows()
        Dim abb = Plan(tag & "Corsi")
        ' Three tagged disciplines with icon 4; their IDs are kept in d in the order Yoga,
        ' Pilates, Boxe.
        Dim d = {tag & "Yoga", tag & "Pilates", tag & "Boxe"}.Select(Function(n)
                                                                     Query("INSERT INTO Discipline (Descrizione, Ico) VALUES (@p0, 4)", n)
                                                                     Return Id("SELECT MAX(ID) FROM Discipline WHERE Descrizione = @p0", n)
                                                                 End Function).ToArray
        PickPlan(abb)
        ' Registers a handler that ticks exactly the wanted disciplines and saves, then opens the
        ' dialog. Calling it twice shows that unticking Boxe on the second call removes its link.
        Dim choose = Sub(want As Integer())
                         OnDialog("frmAbb_Discipline", Sub(f)
                                                           Dim l = Ctl(Of ListView)(f, "listElencoDisc")
                                                           For Each x In d
                                                               l.Items(x.ToString).Checked = want.Contains(x)
                                                           Next
                                                           Click(f, "Salva_Click")
                                                       End Sub)
                         Main("AbbDiscipline_Click")
                     End Sub
        choose({d(0), d(1), d(2)})
        choose({d(0), d(1)})
        Assert.Equal($"{d(0)},{d(1)}", String.Join(",", Query("SELECT idDisc FROM Link_DiscAbb WHERE idAbb = @p0 ORDER BY idDisc", abb).Rows.Cast(Of DataRow).Select(Function(r) r(0))))
        ' The second listed field is the number of linked disciplines, here 2.
        Assert.Equal(tag & "Corsi|2|0|Attivo", Listed(abb))
        ' Selects the link row by its Link_DiscAbb ID, which is the item key, and saves an amount
        ' for it.
        Dim price = Sub(disc As Integer, v As Decimal)
                        Ui(Sub()
                               Dim link = Scalar("SELECT ID FROM Link_DiscAbb WHERE idAbb = @p0 AND idDisc = @p1", abb, disc).ToString
                               MainForm.listAbb_discipline.SelectedItems.Clear()
                               MainForm.listAbb_discipline.Items(link).Selected = True
                               MainForm.numDiscImporto.Value = v
                               Click(MainForm, "AbbSalvaDisc_Click")
                           End Sub)
                    End Sub
        ' The discipline list is ordered by name, so Pilates comes before Yoga.
        Ui(Sub() Assert.Equal($"{tag}Pilates,{tag}Yoga", String.Join(",", MainForm.listAbb_discipline.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))))
        price(d(0), 30.5D)
        price(d(1), 1234.567D)
        ' 1234.567 is stored rounded to two decimals as 1234.57.
        Assert.Equal("30.5,1234.57", String.Join(",", Query("SELECT Importo FROM Link_DiscAbb WHERE idAbb = @p0 ORDER BY idDisc", abb).Rows.Cast(Of DataRow).Select(Function(r) CDbl(r(0)).ToString(Globalization.CultureInfo.InvariantCulture))))
        ' Total 30.50 + 1234.57 = 1265.07, shown with a comma decimal separator.
        Assert.Equal("€ 1265,07", Ui(Function() MainForm.labAbb_totImporto.Text))
        Assert.Contains($"Modificate discipline su abbonamento n.{abb}: {tag}Corsi", Logs(tag))
        Dim lk = Function(x As Integer) Scalar("SELECT ID FROM Link_DiscAbb WHERE idAbb = @p0 AND idDisc = @p1", abb, x)
        Assert.Equal($"Importo modificato per disci. n.{lk(d(0))} su abbonamento n.{abb}: € 30.5 | Importo modificato per disci. n.{lk(d(1))} su abbonamento n.{abb}: € 1234.57", Logs($"su abbonamento n.{abb}: €"))
        ' Stato 2 marks a deleted discipline (see A5). Once reloaded, Pilates no longer counts:
        ' the total falls to 30,50 and the count to 1.
        Query("UPDATE Discipline SET Stato = 2 WHERE ID = @p0", d(1))
        PickPlan(abb)
        Assert.Equal("€ 30,50", Ui(Function() MainForm.labAbb_totImporto.Text))
        Assert.Equal("1", Ui(Function() MainForm.labAbb_nDisc.Text))
    End Sub

    <Fact>
    Public Sub A4_APlansMembersAreListedByStateWithChosenColumnsAndExported()
        Dim abb = Plan(tag & "Soci")
        ' a has a current subscription. s has one that ended 30 days ago with Stato 0. b has both
        ' an ended one and a current one with Stato 3. fut's subscription starts in five days.
        Dim a = Member("Attivo"), s = Member("Scaduto"), b = Member("Entrambi"), fut = Member("Futuro")
        Subscribe(a, abb, 10)
        Subscribe(s, abb, 10, 0, -60)
        Subscribe(b, abb, 10, 0, -60)
        Subscribe(b, abb, 10, 3)
        Subscribe(fut, abb, 10, 1, 5)
        ' An access today at 09:30 on a's subscription; it shows later as the last access in the
        ' export.
        Query("INSERT INTO Accessi (idUser, idAbb, DataOra, idTerm, Stato) VALUES (@p0, @p1, @p2, 0, 1)", a, Id("SELECT ID FROM Link_UserAbb WHERE idUser = @p0", a), Today.AddHours(9.5))
        Dim xlsx = Path.Combine(Root, tag & "soci.xlsx")
        Dim shown As New List(Of String)
        ' Reads the name column of the list with the tag removed, e.g. "Scaduto Anna".
        Dim names = Function(f As Form) String.Join(",", Ctl(Of ListView)(f, "listUtenti").Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(2).Text.Replace(tag, "")))
        ' The column-settings dialog opens with Ok disabled. Clearing ckPsw and ckMail is what the
        ' Settings check after the dialog sees as 0,0.
        OnDialog("frmUserList_set", Sub(f)
                                        Assert.False(Ctl(Of Button)(f, "Ok").Enabled)
                                        Ctl(Of CheckBox)(f, "ckPsw").Checked = False
                                        Ctl(Of CheckBox)(f, "ckMail").Checked = False
                                        Click(f, "Ok_Click")
                                    End Sub)
        ' One dialog pass records the title and the names under the default, expired and all
        ' filters. It checks the search box and the column headers, and exports to xlsx. SaveAs is
        ' registered before Export_Click opens the save dialog.
        OnDialog("frmUserList", Sub(f)
                                    shown.Add(f.Text)
                                    shown.Add(names(f))
                                    Ctl(Of RadioButton)(f, "rScaduti").Checked = True
                                    shown.Add(names(f))
                                    Ctl(Of RadioButton)(f, "rTutti").Checked = True
                                    shown.Add(names(f))
                                    Ctl(Of TextBox)(f, "txUtenti_Cerca").Text = "scad"
                                    Assert.Equal("Scaduto Anna", names(f))
                                    Ctl(Of TextBox)(f, "txUtenti_Cerca").Text = ""
                                    Click(f, "SetColonne_Click")
                                    shown.Add(String.Join(",", Ctl(Of ListView)(f, "listUtenti").Columns.Cast(Of ColumnHeader).Select(Function(c) c.Text)))
                                    SaveAs(xlsx)
                                    Click(f, "Export_Click")
                                    f.Close()
                                End Sub)
        PickPlan(abb)
        Main("AbbIscritti_Click")
        ' Read before the next line restores both values, so the assertion below sees what the
        ' column dialog stored.
        Dim st = Query("SELECT * FROM Settings WHERE Cod = 2").Rows(0)
        Query("UPDATE Settings SET Val2 = '1', Val3 = '1' WHERE Cod = 2")
        ' The default filter lists Attivo and Entrambi, the expired filter lists Scaduto, and all
        ' lists the three. fut is listed under none of them. The first column header has empty
        ' text.
        Assert.Equal({$"UTENTI ISCRITTI A {tag.ToUpper}SOCI", "Attivo Anna,Entrambi Anna", "Scaduto Anna", "Attivo Anna,Entrambi Anna,Scaduto Anna",
                      ",ID,Utente,Card,Telefono (Mobile),Telefono (Fisso),Data di nascita,Stato,Ultimo accesso,Scadenza"}, shown.ToArray)
        Assert.Equal("0,0", $"{st("Val2")},{st("Val3")}")
        Dim rows = Sheet(xlsx).Split({NL}, StringSplitOptions.None)
        Assert.Equal("ID;Utente;Card;Telefono (Mobile);Telefono (Fisso);Data di nascita;Stato;Ultimo accesso;Scadenza", rows(0))
        ' Row 1 is a, with birth date, last access 09:30 today and expiry Today+25. Row 2 is b,
        ' and row 3 is s, whose expiry is Today-30.
        Assert.Equal($"{a};{tag}Attivo Anna;;;;04/05/1980;Attivo;{Today:dd/MM/yyyy} 09:30;{Today.AddDays(25):dd/MM/yyyy}", rows(1))
        Assert.Equal($"{s};{tag}Scaduto Anna;;;;04/05/1980;Scaduto;;{Today.AddDays(-30):dd/MM/yyyy}", rows(3))
        Assert.Contains(xlsx & vbCrLf & vbCrLf & "Esportazione completata!", TakeMessages())

        ' Registered in case the list dialog opens for the empty plan; the only message expected
        ' is the empty-list one.
        OnDialog("frmUserList", Sub(f)
                                    Click(f, "Export_Click")
                                    f.Close()
                                End Sub)
        PickPlan(Plan(tag & "Vuoto"))
        Main("AbbIscritti_Click")
        Assert.Equal("Nessun utente in elenco!", TakeMessages())
    End Sub

    <Fact>
    Public Sub A5_DisciplinesAreCreatedWithAnIconEditedShowTheirLinksAndAreDeleted()
        Ui(Sub() MainForm.tabWellness.SelectedTab = MainForm.tabDiscipline)
        ' Calls the icon handler with picture box pIcoN as the sender, which is how the icon
        ' number is chosen.
        Dim pick = Sub(n As Integer) MainForm.pictDisc_Click(MainForm.groupDiscIco.Controls("pIco" & n), EventArgs.Empty)
        Ui(Sub()
               Click(MainForm, "discAnnulla_Click")
               Click(MainForm, "DiscNuovo_Click")
               MainForm.txDiscDesc.Text = " "
               Click(MainForm, "discSalva_Click")
               MainForm.txDiscDesc.Text = tag & "Spinning"
               ' Icon 11 is saved as Ico 11 and later shown as ImageIndex 11.
               pick(11)
               Click(MainForm, "discSalva_Click")
           End Sub)
        Assert.Equal("Compilare campo 'DESCRIZIONE'!", TakeMessages())
        Dim disc = Id("SELECT ID FROM Discipline WHERE Descrizione = @p0", tag & "Spinning")
        Assert.Equal(11, Id("SELECT Ico FROM Discipline WHERE ID = @p0", disc))
        Dim abb = Plan(tag & "Bici")
        Dim u = Member("Ciclista"), gone = Member("Scaduta")
        ' Links the discipline to the plan and to two members. gone's subscription ended 30 days
        ' ago, though its Stato is 1.
        Query("INSERT INTO Link_DiscAbb (idDisc, idAbb) VALUES (@p0, @p1)", disc, abb)
        Query("INSERT INTO Link_UserDisc (idDisc, idUser, idUserAbb) VALUES (@p0, @p1, @p2)", disc, u, Subscribe(u, abb, 10))
        Query("INSERT INTO Link_UserDisc (idDisc, idUser, idUserAbb) VALUES (@p0, @p1, @p2)", disc, gone, Subscribe(gone, abb, 10, 1, -60))
        Ui(Sub()
               ' Calling the tab handler directly reloads the discipline lists, so the rows
               ' inserted above appear.
               Click(MainForm, "tabWellness_SelectedIndexChanged")
               MainForm.listDiscipline.Items(disc.ToString).Selected = True
               Assert.Equal(tag & "Spinning", MainForm.listDiscipline.Items(disc.ToString).Text)
               Assert.Equal(11, MainForm.listDiscipline.Items(disc.ToString).ImageIndex)
               Assert.Equal(tag & "Bici", String.Join(",", MainForm.listDiscAbb.Items.Cast(Of ListViewItem).Select(Function(i) i.Text)))
               ' Only the member whose subscription is still running is listed and counted; gone
               ' is left out.
               Assert.Equal(tag & "Ciclista Anna", String.Join(",", MainForm.listDiscUtenti.Items.Cast(Of ListViewItem).Select(Function(i) i.Text)))
               Assert.Equal("Abbonamenti: 1|Iscritti: 1", MainForm.labDisc_nAbb.Text & "|" & MainForm.labDisc_nIscritti.Text)
               MainForm.txDiscDesc.Text = tag & "Spin"
               pick(22)
               Click(MainForm, "discSalva_Click")
           End Sub)
        Assert.Equal(tag & "Spin,22,1", String.Join(",", Query("SELECT Descrizione, Ico, Stato FROM Discipline WHERE ID = @p0", disc).Rows(0).ItemArray))
        ' Both entries match because "Spinning" contains "Spin".
        Assert.Equal($"Nuova disciplina: {tag}Spinning | Modifica disciplina n.{disc}: {tag}Spin", Logs(tag & "Spin"))

        Ui(Sub() MainForm.listDiscipline.Items(disc.ToString).Selected = True)
        ' No keeps the discipline with Stato 1; the prompt reports the number of linked plans.
        Main("discCanc_Click", "No")
        Assert.Equal($"Piani d'abbonamento associati: 1{NL}{NL}Eliminare la disciplina selezionata?", TakeMessages())
        Assert.Equal(1, Id("SELECT Stato FROM Discipline WHERE ID = @p0", disc))
        ' Clicking a linked plan switches to the plans tab with that plan selected. The test then
        ' goes back and reselects the discipline for the real delete.
        Ui(Sub()
               MainForm.listDiscAbb.Items(0).Selected = True
               Mouse(MainForm, "listDiscAbb_MouseClick")
               Assert.Same(MainForm.tabAbbonamenti, MainForm.tabWellness.SelectedTab)
               Assert.Equal(abb.ToString, MainForm.listAbbonamenti.SelectedItems(0).Name)
               MainForm.tabWellness.SelectedTab = MainForm.tabDiscipline
               MainForm.listDiscipline.Items(disc.ToString).Selected = True
           End Sub)
        ' Yes sets Stato to 2 and removes the discipline from the list; the row stays in the
        ' table.
        Main("discCanc_Click", "Yes")
        Assert.Equal(2, Id("SELECT Stato FROM Discipline WHERE ID = @p0", disc))
        Assert.Null(Ui(Function() MainForm.listDiscipline.Items(disc.ToString)))
        Assert.EndsWith($"Eliminata disciplina n.{disc}: {tag}Spin", Logs(tag & "Spin"))
        ' Returns to the plans tab, where the constructor leaves other tests.
        Ui(Sub() MainForm.tabWellness.SelectedTab = MainForm.tabAbbonamenti)
    End Sub

    <Fact>
    Public Sub P1_APaymentIsRecordedWithItsChecksAndReceiptNumberAutomaticOrManual()
        Dim u = Member("Pagante")
        Dim link = Subscribe(u, Plan(tag & "Mensile"), 100)
        ' An unpaid enrolment of 50 that started yesterday, so the payment dialog offers it next
        ' to the subscription.
        Query("INSERT INTO Iscrizioni (idUser, DataInizio, DataFine, Importo, Stato) VALUES (@p0, @p1, @p2, 50, 1)", u, Today.AddDays(-1), Today.AddDays(364))
        Dim iscr = Id("SELECT ID FROM Iscrizioni WHERE idUser = @p0", u)
        Dim objects As New List(Of String)
        ' Opens the payment dialog on the member, typed as "ID: name", and records the object
        ' list. It then runs act and closes the dialog if it is still showing.
        Dim pay = Sub(act As Action(Of frmPagAdd))
                      OnDialog("frmPagAdd", Sub(f)
                                                Dim p = CType(f, frmPagAdd)
                                                p.cUser.Text = $"{u}: {tag}Pagante Anna"
                                                objects.Add(String.Join(",", p.cOgg.Items.Cast(Of Object)))
                                                act(p)
                                                If p.Visible Then p.Close()
                                            End Sub)
                      Main("RegPag_Click")
                  End Sub
        pay(Sub(p)
                ' listOgg and cOgg are indexed alike; the first entry is Nothing, matching the
                ' "Selezionare oggetto.." placeholder.
                p.cOgg.SelectedIndex = p.listOgg.FindIndex(Function(o) o IsNot Nothing AndAlso o.tipo = cosa_paga.abbonamento)
                ' Choosing the subscription presets the amount to its price, 100.
                Assert.Equal(100D, p.nImporto.Value)
                ' The three failing saves raise, in order, the method, amount and receipt-number
                ' messages. The fourth save succeeds with 60 and manual receipt number tag & "R1".
                p.cMetodo.Text = " "
                Click(p, "Salva_Click")
                p.cMetodo.Text = "Bancomat"
                p.nImporto.Value = 0
                Click(p, "Salva_Click")
                p.nImporto.Value = 60
                p.checkRicevuta.Checked = True
                p.rRicNumMan.Checked = True
                Click(p, "Salva_Click")
                p.txNumRic.Text = tag & "R1"
                p.txNote.Text = "acconto"
                Click(p, "Salva_Click")
            End Sub)
        Assert.Equal("Selezionare o digitare il metodo di pagamento! | Digitare un importo per il pagamento! | " &
                     "Digitare un numero per la ricevuta o selezionare la numerazione automatica! | Registrazione pagamento avvenuta con successo!", TakeMessages())
        Dim p1 = Id("SELECT MAX(ID) FROM Pagamenti WHERE idUser = @p0", u)
        ' CosaPag 1 marks a subscription payment; the note goes into Extra and the manual number
        ' into Ricevute.
        Assert.Equal($"{u},{link},1,{Today:yyyy-MM-dd},60,Bancomat,acconto,1,{tag}R1", String.Join(",", Query("SELECT p.idUser, p.idOggetto, p.CosaPag, date(p.DataPag), p.Importo, p.Metodo, p.Extra, p.Stato, r.num FROM Pagamenti p JOIN Ricevute r ON r.idPag = p.ID WHERE p.ID = @p0", p1).Rows(0).ItemArray))
        Assert.Equal($"Registrato pagamento: iscritto '{tag}Pagante Anna [{u}]', importo € 60 per Abbonamento {tag}Mensile [{link}] del {Today.AddDays(-5):dd/MM/yyyy}", Logs(tag & "Pagante"))
        ' The manual-number receipt is written as r{paymentID}_*.pdf in the data tmp folder.
        Assert.Contains($"(Ricevuta di Pagamento n.{tag}R1 del {Today:dd/MM/yyyy})", PdfText($"r{p1}_*.pdf"))

        pay(Sub(p)
                p.cOgg.SelectedIndex = p.listOgg.FindIndex(Function(o) o IsNot Nothing AndAlso o.tipo = cosa_paga.iscrizione)
                Assert.Equal(50D, p.nImporto.Value)
                ' Switching back to automatic numbering after typing a number discards it: num
                ' stays empty and no receipt PDF is written for this payment.
                p.rRicNumMan.Checked = True
                p.txNumRic.Text = "ignorato"
                p.rRicNumAuto.Checked = True
                Click(p, "Salva_Click")
            End Sub)
        Dim p2 = Id("SELECT MAX(ID) FROM Pagamenti WHERE idUser = @p0", u)
        ' CosaPag 2 marks the enrolment payment.
        Assert.Equal($"{iscr},2,50,", String.Join(",", Query("SELECT p.idOggetto, p.CosaPag, p.Importo, r.num FROM Pagamenti p JOIN Ricevute r ON r.idPag = p.ID WHERE p.ID = @p0", p2).Rows(0).ItemArray))
        Assert.Empty(New DirectoryInfo(Data & "tmp").GetFiles($"r{p2}_*.pdf"))
        ' The enrolment is now paid in full, so the wrapper and act both see only the
        ' subscription. Ticking checkPagati brings the enrolment back, and choosing it presets 0.
        ' Nothing is saved, so the count stays 2.
        pay(Sub(p)
                objects.Add(String.Join(",", p.cOgg.Items.Cast(Of Object)))
                p.checkPagati.Checked = True
                objects.Add(String.Join(",", p.cOgg.Items.Cast(Of Object)))
                p.cOgg.SelectedIndex = 1
                Assert.Equal(0D, p.nImporto.Value)
            End Sub)
        Dim sub1 = $"Abbonamento {tag}Mensile [{link}] del {Today.AddDays(-5):dd/MM/yyyy}"
        Dim isc1 = $"Iscrizione n.{iscr}: dal {Today.AddDays(-1):dd/MM/yyyy} al {Today.AddDays(364):dd/MM/yyyy}"
        Assert.Equal({$"Selezionare oggetto..,{isc1},{sub1}", $"Selezionare oggetto..,{isc1},{sub1}", $"Selezionare oggetto..,{sub1}", $"Selezionare oggetto..,{sub1}", $"Selezionare oggetto..,{isc1},{sub1}"}, objects.ToArray)
        Assert.Equal(2L, CLng(Scalar("SELECT COUNT(*) FROM Pagamenti WHERE idUser = @p0", u)))

        ' Paying from the enrolment list presets the enrolment; choosing the subscription instead books it there.
        OnDialog("frmIscrizioni", Sub(f)
                                      ' The nested handler is registered before IscrPag_Click
                                      ' opens the payment dialog. Choosing the subscription there
                                      ' books the 40 against the link with CosaPag 1.
                                      Dim l = CType(f, frmIscrizioni)
                                      l.listIscrizioni.Items(iscr.ToString).Selected = True
                                      OnDialog("frmPagAdd", Sub(g)
                                                                Dim p = CType(g, frmPagAdd)
                                                                p.cOgg.SelectedIndex = p.listOgg.FindIndex(Function(o) o IsNot Nothing AndAlso o.tipo = cosa_paga.abbonamento)
                                                                p.nImporto.Value = 40
                                                                Click(p, "Salva_Click")
                                                            End Sub)
                                      Click(l, "IscrPag_Click")
                                      l.Close()
                                  End Sub)
        Main("MostraIscritti_Click")
        Assert.Equal($"{link},1,40", String.Join(",", Query("SELECT idOggetto, CosaPag, Importo FROM Pagamenti WHERE idUser = @p0 ORDER BY ID DESC LIMIT 1", u).Rows(0).ItemArray))
    End Sub

    ' Opens the payment list (Elenco pagamenti) on one member and runs act on it.
    Private Sub PagList(u As Integer, name As String, act As Action(Of frmPagList))
        ' Unlike the payment dialog, this list takes the member typed as "name Anna [ID]".
        OnDialog("frmPagList", Sub(f)
                                   Dim l = CType(f, frmPagList)
                                   l.cUser.Text = $"{tag}{name} Anna [{u}]"
                                   act(l)
                                   l.Close()
                               End Sub)
        Main("ListPag_Click")
    End Sub

    Private Shared Function Shown(l As frmPagList) As String
        ' Rows are ordered by item Name, the payment ID, which makes the result independent of the
        ' list's own sort. Fields from the second sub-item on are joined by "|" and rows by " / ".
        Return String.Join(" / ", l.listPagamenti.Items.Cast(Of ListViewItem).OrderBy(Function(i) CInt(i.Name)).Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Skip(1).Select(Function(s) s.Text))))
    End Function

    ''' <summary>
    ''' Throws if any ID is not in the list; the selection is replaced, not extended.
    ''' </summary>
    Private Shared Sub Sel(l As frmPagList, ParamArray ids() As Integer)
        l.listPagamenti.SelectedItems.Clear()
        For Each i In ids
            l.listPagamenti.Items(i.ToString).Selected = True
        Next
    End Sub

    <Fact>
    Public Sub P2_ThePaymentListBrowsesVoidsRestoresAndDeletes()
        Dim u = Member("Storico")
        Dim link = Subscribe(u, Plan(tag & "Annuale"), 300)
        ' Fixed 2024 dates, which the list shows as "Iscrizione dal 01/01/2024 al 31/12/2024".
        Query("INSERT INTO Iscrizioni (idUser, DataInizio, DataFine, Importo, Stato) VALUES (@p0, @p1, @p2, 50, 1)", u, New Date(2024, 1, 1), New Date(2024, 12, 31))
        Dim iscr = Id("SELECT ID FROM Iscrizioni WHERE idUser = @p0", u)
        Dim p1 = Pay(u, link, 100, num:="S1", note:="prima rata"), p2 = Pay(u, link, 80, num:="S2"), p3 = Pay(u, iscr, 50, 2, num:="S3")
        Dim inizio = Today.AddDays(-5).ToString("dd/MM/yyyy"), oggi = Today.ToString("dd/MM/yyyy")
        Dim seen As New List(Of String)
        PagList(u, "Storico", Sub(l)
                                  seen.Add(Shown(l))
                                  ' Filtering to the subscription hides S3, the enrolment payment.
                                  l.cOgg.SelectedIndex = l.listOgg.FindIndex(Function(o) o IsNot Nothing AndAlso o.tipo = cosa_paga.abbonamento)
                                  seen.Add(Shown(l))
                                  Sel(l, p1)
                                  ' A valid payment offers only void; once voided it offers only
                                  ' restore.
                                  Assert.True(l.PagAnnulla.Enabled And Not l.PagRipristina.Enabled)
                                  Click(l, "PagAnnulla_Click")
                                  seen.Add(Shown(l))
                                  Sel(l, p1)
                                  Assert.True(l.PagRipristina.Enabled And Not l.PagAnnulla.Enabled)
                                  Click(l, "PagRipristina_Click")
                                  Sel(l, p1, p2)
                                  ' Printing is disabled while two payments are selected.
                                  Assert.False(l.PagStampa.Enabled)
                                  ' The reply is queued by hand because the click runs inside the
                                  ' dialog, not through Run. No keeps both; Yes deletes them.
                                  Answers.Enqueue("No")
                                  Click(l, "PagDel_Click")
                                  Sel(l, p1, p2)
                                  Answers.Enqueue("Yes")
                                  Click(l, "PagDel_Click")
                                  ' Back on the placeholder entry, only S3 is left, since p1 and
                                  ' p2 are deleted.
                                  l.cOgg.SelectedIndex = 0
                                  seen.Add(Shown(l))
                              End Sub)
        Dim r1 = $"S1|{tag}Storico Anna|{tag}Annuale del {inizio}|100,00|{oggi}|Contanti|"
        Assert.Equal($"{r1}Valido / S2|{tag}Storico Anna|{tag}Annuale del {inizio}|80,00|{oggi}|Contanti|Valido / S3|{tag}Storico Anna|Iscrizione dal 01/01/2024 al 31/12/2024|50,00|{oggi}|Contanti|Valido", seen(0))
        Assert.DoesNotContain("S3", seen(1))
        Assert.StartsWith(r1 & "Annullato / S2", seen(2))
        Assert.StartsWith("S3|", seen(3))
        Assert.Equal($"Oggetti selezionati: 2{NL}{NL}I pagamenti selezionati verranno eliminati dal gestionale.{NL}{NL}Continuare? | Oggetti selezionati: 2{NL}{NL}I pagamenti selezionati verranno eliminati dal gestionale.{NL}{NL}Continuare?", TakeMessages())
        ' Deleted payments keep their rows with Stato 2 and their notes.
        Assert.Equal("2,prima rata|2,", String.Join("|", Query("SELECT Stato, Extra FROM Pagamenti WHERE ID IN (@p0, @p1) ORDER BY ID", p1, p2).Rows.Cast(Of DataRow).Select(Function(r) $"{r(0)},{r(1)}")))
        Dim l1 = $"iscritto: '{tag}Storico Anna', importo € 100 del {oggi} per '{tag}Annuale del {inizio}'"
        Assert.Equal($"Annullato pagamento n.{p1}: {l1} | Ripristinato pagamento n.{p1}: {l1} | Cancellato pagamento n.{p1}: {l1} | Cancellato pagamento n.{p2}: iscritto: '{tag}Storico Anna', importo € 80 del {oggi} per '{tag}Annuale del {inizio}'", Logs(tag & "Storico"))
    End Sub

    <Fact>
    Public Sub P3_AReceiptPdfIsPrintedFromThePaymentList()
        Dim u = Member("Ricevuta")
        ' Paid 45.5 against a plan of 90 with manual number tag & "N7"; the PDF is expected to
        ' show it as 45,50.
        Dim p = Pay(u, Subscribe(u, Plan(tag & "Pesi"), 90), 45.5, num:=tag & "N7")
        PagList(u, "Ricevuta", Sub(l)
                                   Sel(l, p)
                                   ' Double-clicking the selected payment prints its receipt PDF.
                                   Click(l, "listPagamenti_DoubleClick")
                               End Sub)
        Dim t = PdfText($"r{p}_*.pdf")
        For Each s In {$"(Ricevuta di Pagamento n.{tag}N7 del {Today:dd/MM/yyyy})", $"({tag}Ricevuta Anna)", "(Via Po 3", "(10100 Torino \(TO\))", "(04/05/1980)", $"(CF{tag}Ricevuta)",
                       $"(Abbonamento {tag}Pesi del {Today.AddDays(-5):dd/MM/yyyy})", "(Contanti)", "(Importo pagato:)", "(" & ChrW(128) & " 45,50)"}
            Assert.Contains(s, t)
        Next
    End Sub

    <Fact>
    Public Sub P4_PaymentsAreExportedToExcel()
        Dim u = Member("Export"), none = Member("Nessuno")
        Dim link = Subscribe(u, Plan(tag & "Danza"), 90)
        Pay(u, link, 40, num:="E1")
        ' Stato 0 shows as "Annullato" in the export, and the earlier day changes only the Data
        ' column.
        Pay(u, link, 50, stato:=0, num:="E2", day:=Today.AddDays(-1))
        Dim xlsx = Path.Combine(Root, tag & "pagamenti.xlsx")
        PagList(u, "Export", Sub(l)
                                 SaveAs(xlsx)
                                 Click(l, "Export_Click")
                             End Sub)
        ' A member with no payments yields "Nessun elemento in elenco!" rather than a file.
        PagList(none, "Nessuno", Sub(l) Click(l, "Export_Click"))
        Assert.Equal($"{xlsx}{vbCrLf}{vbCrLf}Esportazione completata! | Nessun elemento in elenco!", TakeMessages())
        Assert.Equal($"Numero;Nome;Oggetto del pagamento;Importo €;Data;Metodo;Stato{NL}" &
                     $"E1;{tag}Export Anna;{tag}Danza del {Today.AddDays(-5):dd/MM/yyyy};40,00;{Today:dd/MM/yyyy};Contanti;Valido{NL}" &
                     $"E2;{tag}Export Anna;{tag}Danza del {Today.AddDays(-5):dd/MM/yyyy};50,00;{Today.AddDays(-1):dd/MM/yyyy};Contanti;Annullato", Sheet(xlsx))
    End Sub

    <Fact>
    Public Sub P5_ReceiptNumbersAreContinuousOrYearlyAsSet()
        Dim u = Member("Numeri")
        Dim link = Subscribe(u, Plan(tag & "Nuoto"), 500)
        Dim y As New Date(1999, 3, 1)
        ' Two automatic receipts in 1999, one manual "M-1", and one automatic in 2000.
        Dim p1 = Pay(u, link, 10, day:=y), p2 = Pay(u, link, 20, day:=y.AddDays(1)), p3 = Pay(u, link, 30, day:=y.AddDays(2), num:="M-1"), p4 = Pay(u, link, 40, day:=New Date(2000, 1, 1))
        ' The numbering setting is reached from the payment dialog's receipt button, which opens
        ' the settings on the receipt tab. Both handlers are registered before RegPag_Click opens
        ' the payment dialog.
        Dim setNum = Sub(annual As Boolean)
                         OnDialog("frmSettings", Sub(f)
                                                     Dim s = CType(f, frmSettings)
                                                     Assert.Same(s.tRicevuta, s.tSettings.SelectedTab)
                                                     If annual Then s.Rb_ricevute_annuali.Checked = True Else s.Rb_ricevute_continue.Checked = True
                                                     Click(s, "Salva_Click")
                                                 End Sub)
                         OnDialog("frmPagAdd", Sub(f)
                                                   Dim p = CType(f, frmPagAdd)
                                                   p.cUser.Text = $"{u}: {tag}Numeri Anna"
                                                   p.cOgg.SelectedIndex = 1
                                                   Click(p, "Bu_Ricevuta_Config_Click")
                                                   p.Close()
                                               End Sub)
                         Main("RegPag_Click")
                     End Sub
        ' Lists the receipt number column for the member's payments in payment-ID order.
        Dim numbers = Function() As String
                          Dim r = ""
                          PagList(u, "Numeri", Sub(l) r = String.Join(",", l.listPagamenti.Items.Cast(Of ListViewItem).OrderBy(Function(i) CInt(i.Name)).Select(Function(i) i.SubItems(1).Text)))
                          Return r
                      End Function
        setNum(False)
        Assert.Equal("1", Scalar("SELECT Val1 FROM Settings WHERE Cod = 10").ToString)
        Dim ric = Function(p As Integer) Scalar("SELECT ID FROM Ricevute WHERE idPag = @p0", p).ToString
        ' Continuous numbering (Val1 1) shows each automatic receipt's Ricevute ID, while the
        ' manual number stays as typed.
        Assert.Equal($"{ric(p1)},{ric(p2)},M-1,{ric(p4)}", numbers())
        setNum(True)
        Assert.Equal("2", Scalar("SELECT Val1 FROM Settings WHERE Cod = 10").ToString)
        ' Yearly numbering (Val1 2) gives yy/six-digit counters: the two 1999 receipts are
        ' 99/000001 and 99/000002, and 2000 restarts at 00/000001. M-1 is kept.
        Assert.Equal("99/000001,99/000002,M-1,00/000001", numbers())
        PagList(u, "Numeri", Sub(l)
                                 Sel(l, p2)
                                 Click(l, "PagStampa_Click")
                             End Sub)
        ' The printed receipt uses the yearly number and the payment date, 2 March 1999.
        Assert.Contains("(Ricevuta di Pagamento n.99/000002 del 02/03/1999)", PdfText($"r{p2}_*.pdf"))
    End Sub

    <Fact>
    Public Sub P6_TheDashboardListsUnpaidItemsOnlyWhenTheSettingIsOn()
        Dim u = Member("Debitore")
        Dim abb = Plan(tag & "Sosp")
        ' due (80, with 30 paid) leaves 50 open. voided (60, ended 10 days ago) has only a voided
        ' payment, so all 60 stays open. paid (30, Stato 0) is settled. The zero-priced
        ' subscription owes nothing.
        Dim due = Subscribe(u, abb, 80), voided = Subscribe(u, abb, 60, 1, -40), paid = Subscribe(u, abb, 30, 0, -90)
        Subscribe(u, abb, 0)
        Pay(u, voided, 60, stato:=0)
        Pay(u, due, 30)
        Pay(u, paid, 30)
        Query("INSERT INTO Iscrizioni (idUser, DataInizio, DataFine, Importo, Stato) VALUES (@p0, @p1, @p2, 25, 1)", u, Today, Today.AddDays(364))
        ' Waits until forzaRefresh_Pag is cleared and then pauses briefly. It calls the non-public
        ' parameterless aggiornaPag, which must return True, and returns the list's enabled flag
        ' plus this test's rows.
        Dim refresh = Function() As String
                          Do While MainForm.forzaRefresh_Pag
                              Threading.Thread.Sleep(100)
                          Loop
                          Threading.Thread.Sleep(500)
                          Return Ui(Function()
                                        Assert.True(CBool(MainForm.GetType.GetMethod("aggiornaPag", BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, Type.EmptyTypes, Nothing).Invoke(MainForm, Nothing)))
                                        Return MainForm.listPagSosp.Enabled & ":" & String.Join(" / ", MainForm.listPagSosp.Items.Cast(Of ListViewItem).Where(Function(i) i.SubItems(1).Text.StartsWith(tag)).Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Skip(1).Select(Function(s) s.Text))))
                                    End Function)
                      End Function
        Dim who = $"{tag}Debitore Anna ({u})"
        ' Listed are the unpaid enrolment 25, voided 60 of 60 and due 80 with 50 left. Each
        ' subscription is labelled with its end date: Today-10 and Today+25.
        Assert.Equal($"True:{who}|Iscrizione dal {Today:dd/MM/yyyy} al {Today.AddDays(364):dd/MM/yyyy}|25,00|25,00 / " &
                     $"{who}|Abbonam. '{tag}Sosp' del {Today.AddDays(-10):dd/MM/yyyy}|60,00|60,00 / {who}|Abbonam. '{tag}Sosp' del {Today.AddDays(25):dd/MM/yyyy}|80,00|50,00", refresh())
        Dim objs As New List(Of String)
        OnDialog("frmPagList", Sub(f)
                                   Dim l = CType(f, frmPagList)
                                   objs.Add(l.cUser.Text & "|" & l.cOgg.Text & "|" & l.listPagamenti.Items.Count)
                                   l.Close()
                               End Sub)
        Ui(Sub()
               MainForm.listPagSosp.SelectedItems.Clear()
               ' The last row for the member is the due subscription; clicking it opens the
               ' payment list on that member and object.
               MainForm.listPagSosp.Items.Cast(Of ListViewItem).Last(Function(i) i.SubItems(1).Text = who).Selected = True
               Mouse(MainForm, "listPagSosp_MouseClick")
           End Sub)
        ' The list is preset to the due subscription and shows its single 30 payment.
        Assert.Equal($"{tag}Debitore Anna [{u}]|Abbonamento n.{due}: {tag}Sosp [{due}] del {Today.AddDays(-5):dd/MM/yyyy}|1", objs.Single)
        ' With setting Cod 6 off and reloaded, the list is disabled and empty. Finally turns it
        ' back on even if the assertion fails, so later tests find it on.
        Query("UPDATE Settings SET Val1 = '0' WHERE Cod = 6")
        Ui(Sub() APP.Settings.Load())
        Try
            Assert.Equal("False:", refresh())
        Finally
            Query("UPDATE Settings SET Val1 = '1' WHERE Cod = 6")
            Ui(Sub() APP.Settings.Load())
        End Try
    End Sub
End Class
