Imports System.Reflection
Imports System.Threading

' Jobs X1–X6 (accesses and automatic lists) and D1–D2 (check-in pop-up, dual screen).
<Collection("app")>
Public Class AccessesTests
    ''' <summary>
    ''' xUnit puts every test in the "app" collection on one shared AppFixture, whose constructor
    ''' calls AppHost.Start. Taking it here makes the program run before any test, and tests in one
    ''' collection never run in parallel.
    ''' </summary>
    Public Sub New(f As AppFixture)
    End Sub

    ''' <summary>
    ''' Each call adds an active (Stato 1) male member with a fixed birth date. Ins appends
    ''' last_insert_rowid, so the new member's ID comes back.
    ''' </summary>
    Private Shared Function NewUser(cognome As String, Optional nome As String = "Mario") As Integer
        Return Ins("INSERT INTO Utenti(Cognome,Nome,Nascita,Sesso,Stato) VALUES(@p0,@p1,@p2,'M',1)", cognome, nome, New Date(1990, 5, 1))
    End Function

    ' A member's subscription to a new plan; tz: 2 all bands, 3 morning, 4 afternoon, 5 evening.
    Private Shared Function NewAbb(user As Integer, plan As String, Optional dal As Date = Nothing, Optional al As Date = Nothing,
                                   Optional tz As Integer = 2, Optional maxGiorni As Integer = 0, Optional maxIng As Integer = 0, Optional stato As Integer = 1) As Integer
        ' A fresh Abbonamenti row is made on each call. Its Descrizione is the plan text that
        ' lists show, such as "X3 Primo" in X3.
        Dim p = Ins("INSERT INTO Abbonamenti(Descrizione,Stato) VALUES(@p0,1)", plan)
        ' Returns the Link_UserAbb ID, which the tests use as idAbb in Accessi. Nothing for a Date
        ' is its minimum value, so an omitted date is caught here. The default window runs from 10
        ' days back to 60 days ahead, so the subscription is current today.
        Return Ins("INSERT INTO Link_UserAbb(idUser,idAbb,DataInizio,DataFine,MaxGiorni,MaxIngressi,Importo,Note,Stato,TimeZone) VALUES(@p0,@p1,@p2,@p3,@p4,@p5,0,'',@p6,@p7)",
                   user, p, If(dal = Nothing, Today.AddDays(-10), dal), If(al = Nothing, Today.AddDays(60), al), maxGiorni, maxIng, stato, tz)
    End Function

    ''' <summary>
    ''' Adds one Link_UserDisc row per discipline for this member's subscription. With no
    ''' disciplines it adds nothing.
    ''' </summary>
    Private Shared Sub Link(user As Integer, abb As Integer, ParamArray discs() As Integer)
        For Each d In discs
            Ins("INSERT INTO Link_UserDisc(idDisc,idUser,idUserAbb) VALUES(@p0,@p1,@p2)", d, user, abb)
        Next
    End Sub

    ' A disabled reader (Stato 0: not polled) admitting the given disciplines.
    Private Shared Function NewReader(name As String, delay As Integer, ParamArray discs() As Integer) As Integer
        ' Address, port and Tipo are fixed for every test reader, and Delay is stored as given.
        ' Each discipline passed gets a Link_DiscTerm row that ties it to this reader.
        Dim t = Ins("INSERT INTO Lettori(Tipo,Descrizione,Address,Port,Delay,Stato) VALUES(10,@p0,'127.0.0.9',0,@p1,0)", name, delay)
        For Each d In discs
            Ins("INSERT INTO Link_DiscTerm(idDisc,idTerm) VALUES(@p0,@p1)", d, t)
        Next
        Return t
    End Function

    ''' <summary>
    ''' Makes an active discipline with no icon and returns its ID.
    ''' </summary>
    Private Shared Function NewDisc(name As String) As Integer
        Return Ins("INSERT INTO Discipline(Descrizione,Ico,Stato) VALUES(@p0,0,1)", name)
    End Function

    ''' <summary>
    ''' Writes an access straight into Accessi, skipping reader processing. A term of 0 is what X1
    ''' counts as a manual access.
    ''' </summary>
    Private Shared Function Acc(user As Integer, abb As Integer, quando As Date, Optional term As Integer = 0) As Integer
        Return Ins("INSERT INTO Accessi(idUser,idAbb,DataOra,idTerm) VALUES(@p0,@p1,@p2,@p3)", user, abb, quando, term)
    End Function

    ' Reader records as the download leaves them in tmpAccessi; the monitoring thread turns them
    ' into accesses when forzaRefresh_Accessi is raised, as after a download.
    Private Shared Sub Records(ParamArray recs()() As Object)
        ' Only the IDs inserted here are watched, so leftover rows from other tests cannot end the
        ' wait early or hold it back.
        Dim ids As New List(Of Integer)
        For Each r In recs
            ' A record given with three fields gets Workcode 0.
            ids.Add(Ins("INSERT INTO tmpAccessi(idUser,DataOra,idTerm,Workcode) VALUES(@p0,@p1,@p2,@p3)", r(0), r(1), r(2), If(r.Length > 3, r(3), 0)))
        Next
        MainForm.forzaRefresh_Accessi = True
        ' Blocks, for Until's default 15 seconds at most, until the monitoring thread has removed
        ' every one of these rows from tmpAccessi.
        Until(Function() CLng(Scalar("SELECT COUNT(*) FROM tmpAccessi WHERE ID IN (" & String.Join(",", ids) & ")")) = 0, "tmpAccessi not processed")
    End Sub

    ' Opens a form with open(); fill acts on it from its own message loop once it shows (so the
    ' message boxes it raises are answered), and closes it if left open.
    Private Shared Sub Dialog(formType As String, open As Action, fill As Action(Of Form))
        ' err and shown are written on the UI thread and read after open() returns. For a modal
        ' form, open() returns only once the form has closed, so fill has finished by then.
        Dim err As Exception = Nothing, shown As Boolean
        ' This entry is registered before open() so that it is in place when AppHost's watcher
        ' sees the form. The watcher removes the entry before calling it, so it fires for one form
        ' only. That is why nested Dialog calls can register the same form type again.
        OnForm(formType) = Sub(f) f.BeginInvoke(New MethodInvoker(
            Sub()
                shown = True
                Try
                    fill(f)
                Catch ex As Exception
                    err = ex
                End Try
                ' A form that fill closed, or that set a DialogResult (as a successful Salva
                ' does), is left alone.
                If f.Visible AndAlso f.DialogResult = DialogResult.None Then f.Close()
            End Sub))
        open()
        ' Assertion failures inside fill end up here as well, so they fail the test on its own
        ' thread with the form type named.
        If err IsNot Nothing Then Throw New Exception("in " & formType & ": " & err.Message, err)
        ' shown stays False when no visible form of that type was seen before open() returned.
        Assert.True(shown, formType & " did not open")
    End Sub

    ''' <summary>
    ''' Selects the first item whose comboElement.value matches. Setting SelectedIndex raises the
    ''' combo's change events, just as a user's choice does.
    ''' </summary>
    Private Shared Sub Pick(c As ComboBox, value As Integer)
        For i = 0 To c.Items.Count - 1
            If CType(c.Items(i), comboElement).value = value Then c.SelectedIndex = i : Return
        Next
        Throw New Exception("no item " & value & " in " & c.Name)
    End Sub

    ''' <summary>
    ''' Items are named by their row ID, as the tests' CStr(id) comparisons show. The list keeps
    ''' display order.
    ''' </summary>
    Private Shared Function Ids(l As ListView) As List(Of String)
        Return l.Items.Cast(Of ListViewItem).Select(Function(i) i.Name).ToList
    End Function

    ''' <summary>
    ''' The table name is concatenated into the SQL, and callers pass only literal table names.
    ''' </summary>
    Private Shared Function Stato(table As String, id As Integer) As Integer
        Return CInt(Scalar("SELECT Stato FROM " & table & " WHERE ID = @p0", id))
    End Function

    ''' <summary>
    ''' Requires an exact match of the whole log text.
    ''' </summary>
    Private Shared Function Logged(text As String) As Boolean
        Return CLng(Scalar("SELECT COUNT(*) FROM LogsOp WHERE Log = @p0", text)) > 0
    End Function

    <Fact>
    Public Sub X1_ManualAccessIsRecordedAndASecondOneTheSameDayAsksFirst()
        Dim u = NewUser("Manuali")
        Dim a = NewAbb(u, "X1 Open")
        ' Starting as True means the False check below proves that fill really read the button.
        Dim enabledEarly As Boolean = True
        ' Drops messages left by earlier tests, so the checks below see only this test's messages.
        TakeMessages()
        Dialog("frmNuovoAccesso", Sub() Ui(Sub() Click(MainForm, "RegAccesso_Click")),
               Sub(f)
                   Dim n = CType(f, frmNuovoAccesso)
                   Pick(n.cUtenti, u)
                   ' Salva is read after the member is chosen but before the subscription is. At
                   ' that point it must still be disabled.
                   enabledEarly = n.Salva.Enabled
                   Pick(n.cAbbonamenti, a)
                   Click(n, "Salva_Click")
               End Sub)
        ' Manual accesses carry idTerm 0. The lambda queries again on each call.
        Dim count = Function() CLng(Scalar("SELECT COUNT(*) FROM Accessi WHERE idUser = @p0 AND idAbb = @p1 AND idTerm = 0 AND Stato = 1", u, a))
        Assert.False(enabledEarly)
        Assert.Equal(1L, count())
        ' Opens "Registra accesso" with the member and the subscription chosen, then acts on it.
        Dim manual = Sub(act As Action(Of frmNuovoAccesso))
                         Dialog("frmNuovoAccesso", Sub() Ui(Sub() Click(MainForm, "RegAccesso_Click")),
                                Sub(f)
                                    Dim n = CType(f, frmNuovoAccesso)
                                    Pick(n.cUtenti, u)
                                    Pick(n.cAbbonamenti, a)
                                    act(n)
                                End Sub)
                     End Sub
        ' The member already has an access today, so Salva asks first. "No" stores nothing and
        ' leaves the dialog open, and "Yes" on the second Salva stores the access.
        manual(Sub(n)
                   Answers.Enqueue("No")
                   Click(n, "Salva_Click")
                   Assert.Equal(1L, count())
                   Answers.Enqueue("Yes")
                   Click(n, "Salva_Click")
               End Sub)
        Assert.Equal(2L, count())
        Dim msgs = TakeMessages()
        Assert.Contains("Sono già presenti degli accessi per l'utente, abbonamento e giorno selezionato.", msgs)
        ' Splitting on the text and subtracting one counts how often it occurred. The first access
        ' and the confirmed second one give two.
        Assert.Equal(2, msgs.Split({"Accesso memorizzato correttamente!"}, StringSplitOptions.None).Length - 1)
        Assert.True(CLng(Scalar("SELECT COUNT(*) FROM LogsOp WHERE Log LIKE @p0", $"Accesso registrato per iscritto n.{u} su abbonamento n.{a}:%")) = 2)

        ' A save the database refuses is reported, the dialog stays, and the next Salva stores the access once.
        Query($"CREATE TRIGGER x1_rifiuta BEFORE INSERT ON Accessi WHEN NEW.idUser = {u} BEGIN SELECT RAISE(ABORT, 'rifiutato'); END")
        ' While the trigger is in place the insert aborts. "Yes" is queued because today's
        ' accesses still trigger the duplicate prompt.
        manual(Sub(n)
                   Answers.Enqueue("Yes")
                   Click(n, "Salva_Click")
                   ' A DialogResult of None means the failed save did not close the dialog.
                   Assert.Equal(DialogResult.None, n.DialogResult)
                   ' Dropping the trigger while the dialog is still open lets the retry in the
                   ' same dialog succeed.
                   Query("DROP TRIGGER x1_rifiuta")
                   Answers.Enqueue("Yes")
                   Click(n, "Salva_Click")
               End Sub)
        ' The refused attempt added nothing, so three accesses means the retry stored exactly one.
        Assert.Equal(3L, count())
        msgs = TakeMessages()
        Assert.Contains("Operazione fallita!", msgs)
        ' TakeMessages cleared the earlier messages, so exactly one confirmation shows only the
        ' retry was confirmed.
        Assert.Equal(1, msgs.Split({"Accesso memorizzato correttamente!"}, StringSplitOptions.None).Length - 1)
        ' A failed insert gives 0, not the id of the connection's last insert.
        Using cn = NewCN()
            Dim d = ScriviQueryReturnLastInsertId("INSERT INTO Discipline (Descrizione) VALUES ('X1')", cn)
            Assert.Equal(0L, ScriviQueryReturnLastInsertId("INSERT INTO Discipline (ID, Descrizione) VALUES (@id, 'X1 bis')", cn, d))
        End Using
    End Sub

    <Fact>
    Public Sub X2_HistoryBrowsesByPeriodMovesAnAccessToAnotherSubscriptionAndDeletesOne()
        Dim u = NewUser("Storici")
        Dim a1 = NewAbb(u, "X2 Primo", stato:=3)
        Dim a2 = NewAbb(u, "X2 Secondo")
        Dim mattina = Acc(u, a1, Today.AddHours(9))
        Dim sera = Acc(u, a1, Today.AddHours(19))
        Dim vecchio = Acc(u, a1, Today.AddDays(-200).AddHours(9))
        Dim altri = NewUser("Altri")
        Dim ab = NewAbb(altri, "X2 Altro")
        Dim altro1 = Acc(altri, ab, Today.AddHours(10))
        Dim altro2 = Acc(altri, ab, Today.AddHours(11))
        Dialog("frmAccessi", Sub() Ui(Sub() Click(MainForm, "ListAccessi_Click")),
               Sub(f)
                   Dim h = CType(f, frmAccessi)
                   Pick(h.cUtenti, u)
                   ' By default only today's two accesses of the member are listed, newest first.
                   ' The one from 200 days ago is left out.
                   Assert.Equal({CStr(sera), CStr(mattina)}, Ids(h.listAccessi))
                   ' Period entry 6 reaches back far enough to take in the old access as well,
                   ' making three rows.
                   h.cPeriodo.SelectedIndex = 6
                   Assert.Equal(3, h.listAccessi.Items.Count)
                   ' Date-range mode: the window from 210 to 190 days back brackets only the old
                   ' access.
                   h.rData.Checked = True
                   h.dDal.Value = Today.AddDays(-210)
                   h.dAl.Value = Today.AddDays(-190)
                   Assert.Equal({CStr(vecchio)}, Ids(h.listAccessi))
                   ' Back to period mode on entry 0, which lists today's accesses again.
                   h.rPeriodo.Checked = True
                   h.cPeriodo.SelectedIndex = 0
                   h.listAccessi.Items(CStr(mattina)).Selected = True
                   ' In edit mode the member cannot be changed, and only the subscription can be.
                   Dialog("frmNuovoAccesso", Sub() Click(h, "ModificaToolStripMenuItem_Click"),
                          Sub(g)
                              Dim n = CType(g, frmNuovoAccesso)
                              Assert.False(n.cUtenti.Enabled)
                              Pick(n.cAbbonamenti, a2)
                              ' A change the database refuses is reported and the dialog stays.
                              Query($"CREATE TRIGGER x2_rifiuta BEFORE UPDATE ON Accessi WHEN OLD.ID = {mattina} BEGIN SELECT RAISE(ABORT, 'rifiutato'); END")
                              ' Answers the confirmation that Salva raises before it writes the
                              ' change.
                              Answers.Enqueue("Yes")
                              Click(n, "Salva_Click")
                              Query("DROP TRIGGER x2_rifiuta")
                              Assert.Equal(DialogResult.None, n.DialogResult)
                              Assert.Contains("Operazione fallita!", TakeMessages())
                              Answers.Enqueue("Yes")
                              Click(n, "Salva_Click")
                          End Sub)
                   ' Puts a1 back to state 3 before the deletions. The checks at the end expect 1
                   ' for it.
                   Scalar("UPDATE Link_UserAbb SET Stato = 3 WHERE ID = @p0", a1)
                   h.listAccessi.Items(CStr(sera)).Selected = True
                   Answers.Enqueue("Yes")
                   ' Deletes the evening access from the list's menu, with "Yes" confirming.
                   Click(h, "EliminaToolStripMenuItem_Click")
                   ' Only the morning access, now on a2, is left in today's list.
                   Assert.Equal({CStr(mattina)}, Ids(h.listAccessi))
                   h.listAccessi.Items(CStr(mattina)).Selected = True
                   ' Deletes the last one from inside the edit dialog instead of from the menu.
                   Dialog("frmNuovoAccesso", Sub() Click(h, "ModificaToolStripMenuItem_Click"),
                          Sub(g)
                              Answers.Enqueue("Yes")
                              Click(g, "Canc_Click")
                          End Sub)
                   Assert.Empty(h.listAccessi.Items)
                   ' With the member combo back on its first entry, the list shows the other
                   ' member's accesses. Deleting one of them must leave the other listed.
                   h.cUtenti.SelectedIndex = 0
                   h.listAccessi.Items(CStr(altro1)).Selected = True
                   Answers.Enqueue("Yes")
                   Click(h, "EliminaToolStripMenuItem_Click")
                   Assert.Contains(CStr(altro2), Ids(h.listAccessi))
               End Sub)
        ' Both deletions are logged, whichever way they were made.
        Assert.True(Logged($"Eliminato accesso n.{sera} per iscritto n.{u}") AndAlso Logged($"Eliminato accesso n.{mattina} per iscritto n.{u}"))
        Assert.Equal(a2, CInt(Scalar("SELECT idAbb FROM Accessi WHERE ID = @p0", mattina)))
        ' A deleted access keeps its row with Stato 2, while the old access keeps Stato 1.
        Assert.Equal(2, Stato("Accessi", sera))
        Assert.Equal(1, Stato("Accessi", vecchio))
        Assert.Equal(1, Stato("Link_UserAbb", a1))
        Assert.Equal(1, Stato("Link_UserAbb", a2))
        ' The edit log names the original and the applied subscription, with the access time as
        ' dd/MM/yyyy HH:mm.
        Assert.True(Logged($"Accesso modificato: iscritto n.{u}, abb.originale: {a1}, abb.applicato: {a2}, data/ora: {Today:dd/MM/yyyy} 09:00"))
    End Sub

    <Fact>
    Public Sub X3_MultiSubscriptionAccessesAreReviewedMarkedHandledAndReassigned()
        Dim u = NewUser("Multipli")
        Dim a1 = NewAbb(u, "X3 Primo")
        Dim a2 = NewAbb(u, "X3 Secondo")
        Dim oggi = Acc(u, a1, Today.AddHours(10))
        Dim ieri = Acc(u, a1, Today.AddDays(-1).AddHours(10))
        ' Both accesses are queued for review as multi-subscription cases.
        For Each id In {oggi, ieri}
            Ins("INSERT INTO Accessi_multiAbb(idLog) VALUES(@p0)", id)
        Next
        Dialog("frmAccessi_MultiAbb", Sub() Ui(Sub() Click(MainForm, "strAccessi_Show_Click")),
               Sub(f)
                   Dim m = CType(f, frmAccessi_MultiAbb)
                   ' The review list opens on today, so yesterday's access is not shown yet.
                   Assert.DoesNotContain(CStr(ieri), Ids(m.lwAccessi))
                   Dim it = m.lwAccessi.Items(CStr(oggi))
                   ' The columns are time, surname and name, plan text and handling state.
                   Assert.Equal({"10:00", "Multipli Mario", "X3 Primo", "Non Gestito"}, it.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))
                   it.Selected = True
                   Assert.True(m.Edit.Visible)
                   ' Ok marks the selected access as handled in the list.
                   Click(m, "Ok_Click")
                   Assert.Equal("Gestito", m.lwAccessi.Items(CStr(oggi)).SubItems(3).Text)
                   ' Steps the review list back one day.
                   Click(m, "giornoMeno_Click")
                   m.lwAccessi.Items(CStr(ieri)).Selected = True
                   Dialog("frmNuovoAccesso", Sub() Click(m, "Edit_Click"),
                          Sub(g)
                              Pick(CType(g, frmNuovoAccesso).cAbbonamenti, a2)
                              Answers.Enqueue("Yes")
                              Click(g, "Salva_Click")
                          End Sub)
                   ' The reassigned plan shows at once in the review list.
                   Assert.Equal("X3 Secondo", m.lwAccessi.Items(CStr(ieri)).SubItems(2).Text)
               End Sub)
        ' Both rows end as handled: one through Ok, the other through reassignment.
        Assert.Equal(1L, CLng(Scalar("SELECT Stato FROM Accessi_multiAbb WHERE idLog = @p0", oggi)))
        Assert.Equal(1L, CLng(Scalar("SELECT Stato FROM Accessi_multiAbb WHERE idLog = @p0", ieri)))
        Assert.Equal(a2, CInt(Scalar("SELECT idAbb FROM Accessi WHERE ID = @p0", ieri)))
    End Sub

    ''' <summary>
    ''' Settings row 8 gets a seven-character closed-days string and four fixed band times. The
    ''' default string has no closed day.
    ''' </summary>
    Private Shared Sub DefaultBands(Optional closed As String = "0000000")
        Scalar("UPDATE Settings SET Val1 = @p0, Val2 = '08:00', Val3 = '12:00', Val4 = '19:00', Val5 = '22:00' WHERE Cod = 8", closed)
    End Sub

    <Fact>
    Public Sub X4_ReaderRecordsBecomeAccessesByTimeBandWithAnomaliesAndSeveralSubscriptions()
        DefaultBands()
        Dim d = NewDisc("X4 Sala")
        ' A 60-second delay on this reader means a repeat within that time is not counted again.
        Dim t = NewReader("X4 Tornello", 60, d)
        Dim u = NewUser("Lettori")
        Dim tutto = NewAbb(u, "X4 Open", maxIng:=5)
        Dim mattino = NewAbb(u, "X4 Mattino", tz:=3)
        Link(u, tutto, d)
        Link(u, mattino, d)
        Dim v = NewUser("Sconosciuti")
        ' The five records are: 10:00, a repeat 30 seconds later, 20:00, 15:00 with Workcode -1,
        ' and one at 10:05 from a member with no subscription.
        Records({u, Today.AddHours(10), t}, {u, Today.AddHours(10).AddSeconds(30), t}, {u, Today.AddHours(20), t},
                {u, Today.AddHours(15), t, -1}, {v, Today.AddHours(10).AddMinutes(5), t})
        Dim acc = Query("SELECT ID, idAbb, strftime('%H:%M', DataOra) AS h FROM Accessi WHERE idUser = @p0 AND idTerm = @p1 ORDER BY DataOra", u, t)
        ' Only 10:00 and 20:00 become accesses. The 15:00 record with Workcode -1 yields neither
        ' an access nor a dbgAccessi row.
        Assert.Equal({"10:00", "20:00"}, acc.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("h"))))
        ' At 10:00 both subscriptions apply. The morning one is chosen, and the access is queued
        ' for review with Stato 0.
        Assert.Equal(mattino, CInt(acc.Rows(0)("idAbb")))
        ' At 20:00 only the all-bands subscription applies, so nothing is queued for review.
        Assert.Equal(tutto, CInt(acc.Rows(1)("idAbb")))
        Assert.Equal(1L, CLng(Scalar("SELECT COUNT(*) FROM Accessi_multiAbb WHERE idLog = @p0 AND Stato = 0", acc.Rows(0)("ID"))))
        Assert.Equal(0L, CLng(Scalar("SELECT COUNT(*) FROM Accessi_multiAbb WHERE idLog = @p0", acc.Rows(1)("ID"))))
        Dim dbg = Query("SELECT idUser, strftime('%H:%M:%S', DataOra) AS h FROM dbgAccessi WHERE idTerm = @p0 ORDER BY DataOra", t)
        ' The repeat within the reader delay and the record of the member without a subscription
        ' both land in dbgAccessi.
        Assert.Equal({$"{u} 10:00:30", $"{v} 10:05:00"}, dbg.Rows.Cast(Of DataRow).Select(Function(r) $"{r("idUser")} {r("h")}"))
        Assert.True(CBool(Run("aggiornaOggi")))
        ' The today list names each entry "Surname Name (HH:mm)" and shows the newest first.
        Assert.Equal({"Lettori Mario (20:00)", "Lettori Mario (10:00)"}, Ui(Function() MainForm.listOggi.Items.Cast(Of ListViewItem).Where(Function(i) i.Name = CStr(u)).Select(Function(i) i.Text).ToList))
    End Sub

    <Fact>
    Public Sub X4_SubscriptionChoiceRules_TwoDisciplinesOneSubscription_ClosedDay_DailyCap()
        DefaultBands()
        Dim d1 = NewDisc("X4 Pesi")
        Dim d2 = NewDisc("X4 Corsi")
        ' With Delay 0 the two later records are not held back as repeats by the reader delay.
        Dim t = NewReader("X4 Porta", 0, d1, d2)
        Dim w = NewUser("Doppi")
        Dim duo = NewAbb(w, "X4 Duo", tz:=3, maxIng:=1)
        Link(w, duo, d1, d2)
        Records({w, Today.AddHours(9), t})
        Dim id = CInt(Scalar("SELECT ID FROM Accessi WHERE idUser = @p0 AND idAbb = @p1", w, duo))
        ' One subscription linked to two disciplines still counts as a single choice, so no review
        ' row is made.
        Assert.Equal(0L, CLng(Scalar("SELECT COUNT(*) FROM Accessi_multiAbb WHERE idLog = @p0", id)))
        ' MaxIngressi 1 is already used by the 09:00 access, so this 11:00 record is refused.
        Records({w, Today.AddHours(11), t})
        ' DayOfWeek counts from Sunday as 0, and +6 mod 7 makes Monday 0 and Sunday 6. On a
        ' Wednesday (3) this gives index 2, so the string is "0010000".
        Dim closed = New String("0"c, 7).Remove((CInt(Today.DayOfWeek) + 6) Mod 7, 1).Insert((CInt(Today.DayOfWeek) + 6) Mod 7, "1")
        ' Stato 2, the state a deletion sets in X2, takes the 09:00 access out, so the daily cap
        ' is not what stops the next record.
        Scalar("UPDATE Accessi SET Stato = 2 WHERE ID = @p0", id)
        DefaultBands(closed)
        ' The Finally restores the open days even if the wait times out, so later tests never see
        ' a closed day.
        Try
            Records({w, Today.AddHours(10), t})
        Finally
            DefaultBands()
        End Try
        ' Neither refused record became an active access.
        Assert.Equal(0L, CLng(Scalar("SELECT COUNT(*) FROM Accessi WHERE idUser = @p0 AND Stato = 1", w)))
        ' Both refused records are in dbgAccessi, in the order they were processed.
        Assert.Equal({"11:00", "10:00"}, Query("SELECT strftime('%H:%M', DataOra) AS h FROM dbgAccessi WHERE idUser = @p0 ORDER BY ID", w).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("h"))))
    End Sub

    ' "id:colour" of a dashboard list's items.
    Private Shared Function Names(l As Func(Of ListView)) As String
        ' The leading and trailing commas let callers match ",id:" as a whole ID. ForeColor.Name
        ' gives the colour name, such as "Crimson".
        Return "," & Ui(Function() String.Join(",", l().Items.Cast(Of ListViewItem).Select(Function(i) i.Name & ":" & i.ForeColor.Name))) & ","
    End Function

    <Fact>
    Public Sub X5_SubscriptionStatesExpireRunOutAndComeBackAndExpiringOnesAreListed()
        ' Settings row 3 holds the values these expiry checks run with.
        Scalar("UPDATE Settings SET Val1 = '1', Val3 = '15', Val5 = '3' WHERE Cod = 3")
        Dim p = NewUser("Scadenze")
        ' Ended yesterday, so expected state 0.
        Dim scaduto = NewAbb(p, "X5 Scaduto", Today.AddDays(-40), Today.AddDays(-1))
        ' The two allowed days were used on two earlier days, so expected state 0.
        Dim giorni = NewAbb(p, "X5 Due giorni", maxGiorni:=2)
        Acc(p, giorni, Today.AddDays(-3).AddHours(9))
        Acc(p, giorni, Today.AddDays(-2).AddHours(9))
        ' The single daily entry is used today, so expected state 3.
        Dim esaurito = NewAbb(p, "X5 Uno al giorno", maxIng:=1)
        Acc(p, esaurito, Today.AddHours(8))
        ' Starts at state 3 with yesterday's entry. A new day brings it back to state 1.
        Dim rientra = NewAbb(p, "X5 Di nuovo", maxIng:=1, stato:=3)
        Acc(p, rientra, Today.AddDays(-1).AddHours(8))
        Dim q = NewUser("Inscadenza")
        NewAbb(q, "X5 Breve", al:=Today.AddDays(5))
        Dim r = NewUser("Residui")
        ' Three of five days used, so it stays active but is listed as running low.
        Dim pochi = NewAbb(r, "X5 Cinque", maxGiorni:=5)
        For i = 1 To 3
            Acc(r, pochi, Today.AddDays(-i).AddHours(9))
        Next
        Dim states = Function() String.Join(",", {scaduto, giorni, esaurito, rientra, pochi}.Select(Function(i) Stato("Link_UserAbb", i)))
        Assert.True(CBool(Run("aggiornaAbb")))
        ' The states come out in the order scaduto, giorni, esaurito, rientra, pochi.
        Assert.Equal("0,0,3,1,1", states())
        Dim listed = Names(Function() MainForm.listAbbScadenza)
        Assert.Contains($",{q}:", listed)
        Assert.Contains($",{r}:", listed)
        ' The member whose subscriptions have ended or run out is not in the expiring list.
        Assert.DoesNotContain($",{p}:", listed)
        ' A second run still leaves a single LogsScadenze row for each of the two ended
        ' subscriptions, so an ending is logged only once.
        Assert.True(CBool(Run("aggiornaAbb")))
        Assert.Equal("1,1,0,0,0", String.Join(",", {scaduto, giorni, esaurito, rientra, pochi}.Select(Function(i) Scalar("SELECT COUNT(*) FROM LogsScadenze WHERE idAbb = @p0", i))))
    End Sub

    <Fact>
    Public Sub X6_EnrolmentAndCertificateWarningsAreListedAndAClickOpensTheMember()
        Scalar("UPDATE Settings SET Val1 = '1', Val3 = '15' WHERE Cod IN (4, 5)")
        Dim c = {NewUser("Avvisi", "Uno"), NewUser("Avvisi", "Due"), NewUser("Avvisi", "Tre"), NewUser("Avvisi", "Quattro")}
        ' These are the end dates for the four members: none, three days ago, in five days, and in
        ' 200 days. The first member gets no certificate or enrolment.
        Dim fine = {Nothing, Today.AddDays(-3), Today.AddDays(5), Today.AddDays(200)}
        For i = 0 To 3
            NewAbb(c(i), "X6 Open " & i)
            If i = 0 Then Continue For
            Ins("INSERT INTO Certificati(idUser,Descrizione,DataPresentazione,DataScadenza,Note) VALUES(@p0,'Non agonistico',@p1,@p2,'')", c(i), Today.AddYears(-1), fine(i))
            Ins("INSERT INTO Iscrizioni(idUser,DataInizio,DataFine,Importo,Stato) VALUES(@p0,@p1,@p2,0,1)", c(i), Today.AddYears(-1), fine(i))
        Next
        ' A missing or expired record shows in Crimson, one expiring soon in SaddleBrown, and the
        ' one 200 days away is not listed.
        Dim expected = $"{c(0)}:Crimson,{c(1)}:Crimson,{c(2)}:SaddleBrown"
        ' Keeps only this test's items, sorted by numeric ID. The empty piece before the leading
        ' comma never matches an ID.
        Dim mine = Function(l As Func(Of ListView)) String.Join(",", Names(l).Split(","c).Where(Function(x) c.Any(Function(id) x.StartsWith(id & ":"))).OrderBy(Function(x) CInt(x.Split(":"c)(0))))
        ' And rather than AndAlso makes both routines run even if the first returns False.
        Assert.True(CBool(Run("aggiornaAbb")) And CBool(Run("aggiornaCert")))
        Assert.Equal(expected, mine(Function() MainForm.listCertScadenza))
        Assert.Equal(expected, mine(Function() MainForm.listUserScad))
        Ui(Sub()
               MainForm.listCertScadenza.Items(CStr(c(1))).Selected = True
               ' Calls the private mouse handler with a left click, as a click on the selected
               ' certificate row would.
               GetType(frmMain).GetMethod("Utenti_MouseClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(MainForm, {MainForm.listCertScadenza, New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
           End Sub)
        Assert.Equal(c(1), Ui(Function() MainForm.SEL_Utente.id))
        Assert.Equal("tabUtenti", Ui(Function() MainForm.tabWellness.SelectedTab.Name))
        ' Returns to the main tab so later tests start where they expect.
        Ui(Sub() MainForm.tabWellness.SelectedTab = MainForm.tabPrincipale)
    End Sub

    <Fact>
    Public Sub D1_CheckInPopUpShowsTheMemberWithinTheDelayAndItsSettingsApply()
        ' Clearing ckPopUp_iscr should hide the enrolment line. A duration of 1 lets the pop-up
        ' hide quickly.
        Dialog("frmSettings", Sub() Ui(Sub() Click(MainForm, "PopUp_Conf_Click")),
               Sub(f)
                   Dim s = CType(f, frmSettings)
                   s.ckPopUp_iscr.Checked = False
                   s.nPopupDurata.Value = 1
                   Click(s, "Salva_Click")
               End Sub)
        ' Only one of the seven stored values is 0, and that comes from the cleared checkbox.
        Assert.Equal("1,1,1,0,1,1,1", String.Join(",", Query("SELECT Val1,Val2,Val3,Val4,Val5,Val6,Val8 FROM Settings WHERE Cod = 1").Rows(0).ItemArray))
        Dim d = NewDisc("D1 Sala")
        Dim t = NewReader("D1 Ingresso", 0, d)
        Dim m = NewUser("Popup")
        Dim a = NewAbb(m, "D1 Open", al:=Today.AddDays(30))
        Link(m, a, d)
        ' Drops the fraction of a second; for example, 10:15:42.7 becomes 10:15:42.
        Dim adesso = Now.AddTicks(-(Now.Ticks Mod TimeSpan.TicksPerSecond))
        ' A record an hour old must not raise the pop-up, which half a second later is still
        ' hidden.
        Records({m, adesso.AddHours(-1), t})
        Thread.Sleep(500)
        Assert.False(Ui(Function() frmPopUp1.Visible))
        Records({m, adesso, t})
        Until(Function() Ui(Function() frmPopUp1.Visible), "pop-up not shown", 5)
        Dim shown = Ui(Function() String.Join("|", {"lNome", "lAbb", "lAbbData", "lTerm"}.Select(Function(n) Ctl(Of Label)(frmPopUp1, n).Text)) & "|" & Ctl(Of Label)(frmPopUp1, "lIscr").Visible)
        ' The name is shown in capitals, and lIscr stays hidden as configured.
        Assert.Equal($"POPUP MARIO|Abbonamento 'D1 Open'|valido fino al {Today.AddDays(30):dd/MM/yyyy}|Accesso su D1 INGRESSO|False", shown)
        Until(Function() Not Ui(Function() frmPopUp1.Visible), "pop-up not hidden", 5)
        ' The test button shows placeholder text, which also hides after the set duration.
        Ui(Sub() Click(MainForm, "PopUp_Test_Click"))
        Until(Function() Ui(Function() frmPopUp1.Visible AndAlso Ctl(Of Label)(frmPopUp1, "lNome").Text = "COGNOME NOME"), "test pop-up not shown", 5)
        Until(Function() Not Ui(Function() frmPopUp1.Visible), "test pop-up not hidden", 5)
    End Sub

    <Fact>
    Public Sub D2_DualScreenGreetsOnTheMainReaderOnlyWithItsSettingsLogoAndColour()
        ' The logo file is named after the selected facility, so one must exist.
        If Ui(Function() MainForm.SEL_Strut_ID) = 0 Then
            Ins("INSERT INTO Strutture(Descrizione,Email,Quota,Stato) VALUES('D2 Palestra','d2@example.com',0,1)")
            Ui(Sub() MainForm.popolaStrutture())
        End If
        Using b As New Drawing.Bitmap(37, 23)
            ' The 37×23 image is later seen as the loaded logo. Backslashes are swapped so the
            ' path also works where the separator is "/".
            b.Save((Folder.Img & Ui(Function() MainForm.SEL_Strut_ID) & ".jpg").Replace("\", Path.DirectorySeparatorChar), Drawing.Imaging.ImageFormat.Jpeg)
        End Using
        Dim d = NewDisc("D2 Sala")
        Dim main = NewReader("D2 Ingresso", 0, d)
        Dim other = NewReader("D2 Retro", 0, d)
        Dim colourErr As String = Nothing
        Dialog("frmSettings", Sub() Ui(Sub() Click(MainForm, "Screen_Conf_Click")),
               Sub(f)
                   Dim s = CType(f, frmSettings)
                   ' Reader entries are listed as "ID.Description".
                   s.cScreen_lettore.SelectedIndex = s.cScreen_lettore.Items.IndexOf($"{main}.D2 Ingresso")
                   s.txScreenMsgUser.Text = "Ciao, <nome> <cognome>!"
                   s.ckScreen_custom.Checked = True
                   s.txScreenCustom.Text = "Buon allenamento"
                   s.nScreenDelay.Value = 1
                   s.ckScreen_logo.Checked = True
                   ' "G" is not a hex digit, so the error label shows. A valid value hides it
                   ' again.
                   s.txColor.Text = "12345G"
                   colourErr = If(s.lColorErr.Visible, s.lColorErr.Text, "")
                   s.txColor.Text = "1E90FF"
                   Assert.False(s.lColorErr.Visible)
                   Click(s, "Salva_Click")
               End Sub)
        Assert.Equal("colore inserito non valido!", colourErr)
        ' The first seven characters of Val1 are "1111111", and Val3 is the main reader's ID.
        Assert.Equal($"1111111|1|{main}|Ciao, <nome> <cognome>!|Buon allenamento|1E90FF", String.Join("|", Query("SELECT substr(Val1, 1, 7), Val2, Val3, Val4, Val5, Val6 FROM Settings WHERE Cod = 7").Rows(0).ItemArray))
        ' A width of 37 proves the saved image was loaded, and the back colour is the entered hex
        ' with full alpha.
        Assert.Equal("37 FF1E90FF", Ui(Function() $"{frmScreen1.pictCopri.BackgroundImage.Width} {frmScreen1.pictCopri.BackColor.ToArgb:X}"))
        Dim u = NewUser("Schermo")
        Dim a = NewAbb(u, "D2 Open", al:=Today.AddDays(90))
        Link(u, a, d)
        Ui(Sub() Click(MainForm, "Screen_OnOff_Click"))
        Assert.True(Ui(Function() frmScreen1.Visible))
        Dim before = Ui(Function() frmScreen1.lNome.Text)
        ' A record on the other reader leaves the screen unchanged.
        Records({u, Today.AddHours(7), other})
        Thread.Sleep(300)
        Assert.Equal(before, Ui(Function() frmScreen1.lNome.Text))
        Records({u, Today.AddHours(7).AddMinutes(1), main})
        ' <nome> and <cognome> are replaced by the member's name and surname. The cover picture is
        ' hidden while the greeting shows.
        Until(Function() Ui(Function() frmScreen1.lNome.Text = "Ciao, Mario Schermo!" AndAlso Not frmScreen1.pictCopri.Visible), "screen not filled", 5)
        Assert.Equal($"Abbonamento VALIDO fino al {Today.AddDays(90):dd/MM/yyyy}|Buon allenamento", Ui(Function() frmScreen1.lAbbScad.Text & "|" & frmScreen1.lCustom.Text))
        ' After the one-second delay the logo cover comes back.
        Until(Function() Ui(Function() frmScreen1.pictCopri.Visible), "logo not back", 5)
        ' Turns the dual screen off, which hides frmScreen1.
        Ui(Sub() Click(MainForm, "DualScreen_Click"))
        Assert.False(Ui(Function() frmScreen1.Visible))
    End Sub
End Class
