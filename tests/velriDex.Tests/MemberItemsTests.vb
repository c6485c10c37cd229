Imports System.Drawing
Imports System.Reflection
Imports System.Threading

' Jobs U10–U17: a member's certificates, enrolments, subscriptions (new, details, delete, card PDF),
' summary PDF and fingerprints.
<Collection("app")>
Public Class MemberItemsTests
    Private Shared ReadOnly rnd As New Random
    Private ReadOnly tag As String = "U2" & rnd.Next(100000, 999999).ToString & "x"
    Private Shared ReadOnly Data As String = Environment.GetEnvironmentVariable("VELRIDEX_DATA")
    Private err As Exception

    Public Sub New(f As AppFixture)
        Ui(Sub()
               MainForm.tabWellness.SelectedTab = MainForm.tabUtenti
               saveLogs = True
           End Sub)
        TakeMessages()
    End Sub

    Private Shared Function Ins(sql As String, ParamArray args() As Object) As Integer
        Return CInt(Scalar(sql & "; SELECT last_insert_rowid()", args))
    End Function

    Private Shared Function D(days As Integer) As Date
        Return Today.AddDays(days)
    End Function

    ' A member (surname tag & name) selected in the members list.
    Private Function Member(name As String) As Integer
        Dim id = Ins("INSERT INTO Utenti (Cognome, Nome, Nascita, Sesso, Card, Stato) VALUES (@p0, 'Anna', @p1, 'F', '', 1)", tag & name, New Date(1990, 3, 5))
        Pick(id)
        Return id
    End Function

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
            Ins("INSERT INTO Link_DiscAbb (idDisc, idAbb, Importo) VALUES (@p0, @p1, @p2)", ids.Last, ids(0), prices(i))
        Next
        Return ids.ToArray
    End Function

    Private Shared Function Link(user As Integer, plan As Integer, dal As Date, al As Date, Optional stato As Integer = 1, Optional maxGiorni As Integer = 0, Optional note As String = Nothing, Optional importo As Double = 50) As Integer
        Return Ins("INSERT INTO Link_UserAbb (idUser, idAbb, DataInizio, DataFine, MaxGiorni, MaxIngressi, Importo, Note, Stato, TimeZone) VALUES (@p0, @p1, @p2, @p3, @p4, 0, @p5, @p6, @p7, 2)", user, plan, dal, al, maxGiorni, importo, note, stato)
    End Function

    ' Runs act on the dialog of that type once it is open, from its own message loop, so that the
    ' message boxes it shows are answered; a failure closes the dialog and is thrown by Run.
    Private Sub OnDialog(name As String, act As Action(Of Form))
        OnForm(name) = Sub(f) f.BeginInvoke(New MethodInvoker(Sub()
                                                                 Try
                                                                     act(f)
                                                                 Catch ex As Exception
                                                                     err = ex
                                                                     f.Close()
                                                                 End Try
                                                             End Sub))
    End Sub

    Private Sub Run(handler As String, ParamArray replies() As String)
        For Each a In replies
            Answers.Enqueue(a)
        Next
        Ui(Sub() Click(MainForm, handler))
        If err IsNot Nothing Then Throw New Exception("in the dialog: " & err.Message, err)
    End Sub

    Private Shared Sub Answer(a As String)
        Answers.Enqueue(a)
    End Sub

    Private Shared Function Pdf(pattern As String) As String
        Dim f = Directory.GetFiles(Path.Combine(Data, "tmp"), pattern).Single
        Using p = Process.Start(New ProcessStartInfo("pdftotext", $"-layout ""{f}"" -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim s = p.StandardOutput.ReadToEnd
            p.WaitForExit()
            Return s
        End Using
    End Function

    Private Shared Function Logs(who As String) As String
        Return String.Join(" | ", Query("SELECT Log FROM LogsOp WHERE Log LIKE '%' || @p0 || '%' ORDER BY ID", who).Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString))
    End Function

    Private Shared Function Row(sql As String, ParamArray args() As Object) As Object()
        Return Query(sql, args).Rows.Cast(Of DataRow).Single.ItemArray
    End Function

    <Fact>
    Public Sub ZZ_Culture()
        Assert.Equal("x", Ui(Function() Thread.CurrentThread.CurrentCulture.Name & "/" & Thread.CurrentThread.ManagedThreadId & "/" & MainForm.InvokeRequired))
    End Sub

    <Fact>
    Public Sub U10_CertificateIsAddedEditedListedWithItsExpiryAndDeleted()
        Dim id = Member("Cert")
        Dim desc = "Agonistico " & tag
        OnDialog("frmCert_New", Sub(f)
                                    Ctl(Of ComboBox)(f, "cDescrizione").Text = " "
                                    Click(f, "Salva_Click")
                                    Ctl(Of ComboBox)(f, "cDescrizione").Text = desc
                                    Ctl(Of TextBox)(f, "txNote").Text = "Dott. Neri"
                                    Click(f, "Salva_Click")
                                End Sub)
        Run("UserCertAdd_Click")
        Assert.Equal("Compilare campo 'DESCRIZIONE'", TakeMessages())
        Dim fine = If(Today.AddYears(1).Day = Today.Day, Today.AddYears(1).AddDays(-1), Today.AddYears(1))
        Assert.Equal({desc, Today, fine, "Dott. Neri"}, Row("SELECT Descrizione, DataPresentazione, DataScadenza, Note FROM Certificati WHERE idUser = @p0", id))
        Assert.Equal("VALIDO", Ui(Function() MainForm.labUtente_certificato.Text))
        Ui(Sub() GetType(frmMain).GetMethod("linkCertNote_LinkClicked", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(MainForm, {Nothing, Nothing}))
        Assert.Equal($"{desc.ToUpper}{vbCrLf}{vbCrLf}Presentato il: {Today:dd/MM/yyyy}{vbCrLf}Scadenza: {fine:dd/MM/yyyy}{vbCrLf}{vbCrLf}Note:{vbCrLf}Dott. Neri", TakeMessages())

        OnDialog("frmCert_List", Sub(f)
                                     Dim lv = Ctl(Of ListView)(f, "listCert")
                                     lv.Items(0).Selected = True
                                     OnDialog("frmCert_New", Sub(g)
                                                                 Dim p = Ctl(Of DateTimePicker)(g, "datePresentazione"), s = Ctl(Of DateTimePicker)(g, "dateScadenza")
                                                                 p.Value = #2/29/2024#
                                                                 Assert.Equal(#2/28/2025#, s.Value.Date)
                                                                 p.Value = #3/15/2024#
                                                                 Assert.Equal(#3/14/2025#, s.Value.Date)
                                                                 s.Value = #3/10/2024#
                                                                 Answer("No")
                                                                 Click(g, "Salva_Click")
                                                                 Answer("Yes")
                                                                 Click(g, "Salva_Click")
                                                             End Sub)
                                     Click(f, "CertModifica_Click")
                                     Assert.True(lv.Items(0).Selected)
                                     Assert.Equal({"15/03/2024", "10/03/2024"}, {lv.Items(0).SubItems(1).Text, lv.Items(0).SubItems(2).Text})
                                     Assert.Equal(Color.Tomato, lv.Items(0).SubItems(2).BackColor)
                                     Answer("Yes")
                                     Click(f, "CertElimina_Click")
                                     Assert.Equal(0, lv.Items.Count)
                                     f.Close()
                                 End Sub)
        Run("UserCertList_Click")
        Assert.Equal(2, TakeMessages().Split("|"c).Count(Function(m) m.Contains("La scadenza inserita è antecedente alla data di presentazione")))
        Assert.Equal(0L, CLng(Scalar("SELECT COUNT(*) FROM Certificati WHERE idUser = @p0", id)))
        Assert.Matches($"^Nuovo certificato '{desc}' validità .* \| Modificato certificato n\.\d+ '{desc}' validità 15/03/2024 - 10/03/2024, iscritto .* \| Cancellato certificato n\.\d+ '{desc}' per iscritto {tag}Cert Anna \[{id}\]$", Logs(tag & "Cert"))
    End Sub

    <Fact>
    Public Sub U11_EnrolmentsAreAddedWithTheStructureFeeListedDeletedAndPaid()
        Dim id = Member("Iscr")
        Dim quota = CDec(If(Scalar("SELECT Quota FROM Strutture WHERE Stato = 1"), 0))
        Dim fine = If(Today.AddYears(1).Day = Today.Day, Today.AddYears(1).AddDays(-1), Today.AddYears(1))
        OnDialog("frmIscrizioni", Sub(f)
                                      Dim lv = Ctl(Of ListView)(f, "listIscrizioni")
                                      OnDialog("frmNuovaIscrizione", Sub(g)
                                                                         Dim q = Ctl(Of NumericUpDown)(g, "nQuota"), di = Ctl(Of DateTimePicker)(g, "dInizio"), df = Ctl(Of DateTimePicker)(g, "dFine")
                                                                         Assert.Equal(quota, q.Value)
                                                                         Assert.Equal(fine, df.Value.Date)
                                                                         df.Value = D(-3)
                                                                         Assert.Equal(D(-3), di.Value.Date)
                                                                         di.Value = Today
                                                                         q.Value = 0
                                                                         Answer("No")
                                                                         Click(g, "Salva_Click")
                                                                         q.Value = 60
                                                                         Click(g, "Salva_Click")
                                                                     End Sub)
                                      Click(f, "IscrNew_Click")
                                      OnDialog("frmNuovaIscrizione", Sub(g)
                                                                         Ctl(Of DateTimePicker)(g, "dInizio").Value = Today.AddYears(-1)
                                                                         Ctl(Of NumericUpDown)(g, "nQuota").Value = 45
                                                                         Click(g, "Salva_Click")
                                                                     End Sub)
                                      Click(f, "IscrNew_Click")
                                      Assert.Equal(2, lv.Items.Count)
                                      lv.Items.Cast(Of ListViewItem).Single(Function(i) i.SubItems(3).Text = Today.AddYears(-1).ToString("dd/MM/yyyy")).Selected = True
                                      Answer("Yes")
                                      Click(f, "IscrDel_Click")
                                      Assert.Equal(1, lv.Items.Count)
                                      lv.Items(0).Selected = True
                                      OnDialog("frmPagAdd", Sub(g)
                                                                Assert.Equal(60D, Ctl(Of NumericUpDown)(g, "nImporto").Value)
                                                                Ctl(Of NumericUpDown)(g, "nImporto").Value = 40
                                                                Click(g, "Salva_Click")
                                                            End Sub)
                                      Click(f, "IscrPag_Click")
                                      Assert.Equal("40,00 / 60,00", lv.Items(0).SubItems(5).Text)
                                      Assert.Equal(Color.SaddleBrown, lv.Items(0).SubItems(5).ForeColor)
                                      f.Close()
                                  End Sub)
        Run("UserIscrizioni_Click")
        Assert.Contains("Non è stato inserito alcun importo per la quota d'iscrizione!", TakeMessages())
        Dim rows = Query("SELECT DataInizio, DataFine, Importo, Stato FROM Iscrizioni WHERE idUser = @p0 ORDER BY ID", id).Rows
        Assert.Equal({Today, fine, 60.0, 1L}, rows(0).ItemArray)
        Assert.Equal({Today.AddYears(-1), Today.AddDays(-1), 45.0, 2L}, rows(1).ItemArray)
        Assert.Equal({2L, 40.0, 1L}, Row("SELECT CosaPag, Importo, Stato FROM Pagamenti WHERE idUser = @p0", id))
        Assert.Equal("VALIDA al " & fine.ToString("dd/MM/yyyy"), Ui(Function() MainForm.labUser_Iscr.Text))
        Assert.Matches($"^Nuova iscrizione: .* € 60 \| Nuova iscrizione: .* € 45 \| Eliminata iscrizione n\.\d+ per iscritto {tag}Iscr Anna \| Registrato pagamento: .* € 40 per Iscrizione n\.\d+: dal {Today:dd/MM/yyyy}", Logs(tag & "Iscr"))
    End Sub
End Class
