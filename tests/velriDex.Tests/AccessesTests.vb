Imports System.Reflection
Imports System.Threading

' Jobs X1–X6 (accesses and automatic lists) and D1–D2 (check-in pop-up, dual screen).
<Collection("app")>
Public Class AccessesTests
    Public Sub New(f As AppFixture)
    End Sub

    Private Shared Function Ins(sql As String, ParamArray a() As Object) As Integer
        Return CInt(Scalar(sql & "; SELECT last_insert_rowid()", a))
    End Function

    Private Shared Function NewUser(cognome As String, Optional nome As String = "Mario") As Integer
        Return Ins("INSERT INTO Utenti(Cognome,Nome,Nascita,Sesso,Stato) VALUES(@p0,@p1,@p2,'M',1)", cognome, nome, New Date(1990, 5, 1))
    End Function

    ' A member's subscription to a new plan; tz: 2 all bands, 3 morning, 4 afternoon, 5 evening.
    Private Shared Function NewAbb(user As Integer, plan As String, Optional dal As Date = Nothing, Optional al As Date = Nothing,
                                   Optional tz As Integer = 2, Optional maxGiorni As Integer = 0, Optional maxIng As Integer = 0, Optional stato As Integer = 1) As Integer
        Dim p = Ins("INSERT INTO Abbonamenti(Descrizione,Stato) VALUES(@p0,1)", plan)
        Return Ins("INSERT INTO Link_UserAbb(idUser,idAbb,DataInizio,DataFine,MaxGiorni,MaxIngressi,Importo,Note,Stato,TimeZone) VALUES(@p0,@p1,@p2,@p3,@p4,@p5,0,'',@p6,@p7)",
                   user, p, If(dal = Nothing, Today.AddDays(-10), dal), If(al = Nothing, Today.AddDays(60), al), maxGiorni, maxIng, stato, tz)
    End Function

    Private Shared Sub Link(user As Integer, abb As Integer, ParamArray discs() As Integer)
        For Each d In discs
            Ins("INSERT INTO Link_UserDisc(idDisc,idUser,idUserAbb) VALUES(@p0,@p1,@p2)", d, user, abb)
        Next
    End Sub

    ' A disabled reader (Stato 0: not polled) admitting the given disciplines.
    Private Shared Function NewReader(name As String, delay As Integer, ParamArray discs() As Integer) As Integer
        Dim t = Ins("INSERT INTO Lettori(Tipo,Descrizione,Address,Port,Delay,Stato) VALUES(10,@p0,'127.0.0.9',0,@p1,0)", name, delay)
        For Each d In discs
            Ins("INSERT INTO Link_DiscTerm(idDisc,idTerm) VALUES(@p0,@p1)", d, t)
        Next
        Return t
    End Function

    Private Shared Function NewDisc(name As String) As Integer
        Return Ins("INSERT INTO Discipline(Descrizione,Ico,Stato) VALUES(@p0,0,1)", name)
    End Function

    Private Shared Function Acc(user As Integer, abb As Integer, quando As Date, Optional term As Integer = 0) As Integer
        Return Ins("INSERT INTO Accessi(idUser,idAbb,DataOra,idTerm) VALUES(@p0,@p1,@p2,@p3)", user, abb, quando, term)
    End Function

    Private Shared Sub Until(cond As Func(Of Boolean), what As String, Optional seconds As Integer = 15)
        Dim limit = Now.AddSeconds(seconds)
        Do Until cond()
            If Now > limit Then Throw New TimeoutException(what)
            Thread.Sleep(100)
        Loop
    End Sub

    ' Reader records as the download leaves them in tmpAccessi; the monitoring thread turns them
    ' into accesses when forzaRefresh_Accessi is raised, as after a download.
    Private Shared Sub Records(ParamArray recs()() As Object)
        Dim ids As New List(Of Integer)
        For Each r In recs
            ids.Add(Ins("INSERT INTO tmpAccessi(idUser,DataOra,idTerm,Workcode) VALUES(@p0,@p1,@p2,@p3)", r(0), r(1), r(2), If(r.Length > 3, r(3), 0)))
        Next
        MainForm.forzaRefresh_Accessi = True
        Until(Function() CLng(Scalar("SELECT COUNT(*) FROM tmpAccessi WHERE ID IN (" & String.Join(",", ids) & ")")) = 0, "tmpAccessi not processed")
    End Sub

    ' Opens a dialog through a handler; fill acts on it once it shows and must close it.
    Private Shared Sub Dialog(target As Object, handler As String, formType As String, fill As Action(Of Form))
        Dim err As Exception = Nothing
        OnForm(formType) = Sub(f)
                               Try
                                   fill(f)
                               Catch ex As Exception
                                   err = ex
                               End Try
                               If f.Visible Then f.Close()
                           End Sub
        Ui(Sub() Click(target, handler))
        If err IsNot Nothing Then Throw New Exception("in " & formType & ": " & err.Message, err)
    End Sub

    Private Shared Sub Pick(c As ComboBox, value As Integer)
        For i = 0 To c.Items.Count - 1
            If CInt(CallByName(c.Items(i), "value", CallType.Get)) = value Then c.SelectedIndex = i : Return
        Next
        Throw New Exception("no item " & value & " in " & c.Name)
    End Sub

    Private Shared Function Run(name As String) As Object
        Return GetType(frmMain).GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, Type.EmptyTypes, Nothing).Invoke(MainForm, Nothing)
    End Function

    <Fact>
    Public Sub D1_PopUpTestButtonShowsSampleAndHidesAfterItsTime()
        Dim shown As Boolean
        Ui(Sub() frmPopUp1.durataMax = 1)
        Ui(Sub() Click(MainForm, "PopUp_Test_Click"))
        Until(Function() Ui(Function() frmPopUp1.Visible AndAlso Ctl(Of Label)(frmPopUp1, "lNome").Text = "COGNOME NOME"), "pop-up not shown", 5)
        Until(Function() Not Ui(Function() frmPopUp1.Visible), "pop-up not hidden", 5)
    End Sub
End Class
