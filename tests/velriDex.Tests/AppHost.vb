Imports System.Reflection
Imports System.Threading

' Starts the program once per test run as its users do (My.Application → frmMain → trial dialog
' "Avvia Demo") on a fresh data folder, registry and device folder, and answers its message boxes.
Public Module AppHost
    Public ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "velridex-tests-" & Process.GetCurrentProcess().Id)
    Public MainForm As frmMain
    Private shown As Boolean
    Public ReadOnly Messages As New List(Of String)
    ' Answers for the next message boxes: "Yes", "No", "Ok", "Cancel", "Retry"...; empty → Ok, else No/Cancel.
    Public ReadOnly Answers As New Queue(Of String)
    ' Called once when a form of that type name opens (e.g. a dialog a handler shows modally).
    Public ReadOnly OnForm As New Dictionary(Of String, Action(Of Form))
    Public ReadOnly InputAnswers As New Queue(Of String)
    Private ReadOnly seen As New HashSet(Of Form)
    Private started As Boolean
    Private ReadOnly gate As New Object

    Public Sub Start()
        SyncLock gate
            If started Then Return
            started = True
            Directory.CreateDirectory(Root)
            Environment.SetEnvironmentVariable("VELRIDEX_DATA", Path.Combine(Root, "data") & Path.DirectorySeparatorChar)
            Environment.SetEnvironmentVariable("VELRIDEX_DEVICES", Path.Combine(Root, "devices"))
            Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(Root, "registry"))
            Dim t As New Thread(AddressOf RunApp)
            t.SetApartmentState(ApartmentState.STA)
            t.IsBackground = True
            t.Start()
            Dim limit = Now.AddMinutes(3)
            Do Until shown OrElse Now > limit OrElse (MainForm IsNot Nothing AndAlso GetType(frmMain).GetField("thCheckAll", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(MainForm) IsNot Nothing)
                Thread.Sleep(200)
            Loop
            If Now > limit Then Throw New TimeoutException("frmMain did not show: " & String.Join(" | ", Messages))
            Thread.Sleep(1500)
        End SyncLock
    End Sub

    Private Sub RunApp()
        Dim tm As New System.Windows.Forms.Timer With {.Interval = 150}
        AddHandler tm.Tick, AddressOf Watch
        tm.Start()
        Global.velriDex.My.MyProject.Application.Run(New String() {})
    End Sub

    Private Sub Watch(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            If seen.Contains(f) OrElse Not f.Visible Then Continue For
            Dim name = f.GetType.Name
            If name = "MessageBoxForm" Then
                seen.Add(f)
                Dim t = f.GetType
                SyncLock Messages
                    Messages.Add(CStr(t.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f)))
                End SyncLock
                Dim buttons = CType(t.GetField("msgbox_buttons", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), MessageBoxButtons)
                Dim answer = If(Answers.Count > 0, Answers.Dequeue, If(buttons = MessageBoxButtons.OK, "Ok", If(buttons = MessageBoxButtons.OKCancel OrElse buttons = MessageBoxButtons.RetryCancel, "Cancel", "No")))
                t.GetMethod(answer & "Click", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, {f, EventArgs.Empty})
            ElseIf TypeOf f Is frmMain Then
                MainForm = CType(f, frmMain)
                seen.Add(f)
                AddHandler f.Shown, Sub() shown = True
            ElseIf TypeOf f Is frmInit Then
                seen.Add(f)
                CType(f.Controls.Find("DemoStart", True)(0), Button).PerformClick()
            ElseIf OnForm.ContainsKey(name) Then
                seen.Add(f)
                Dim a = OnForm(name)
                OnForm.Remove(name)
                a(f)
            End If
        Next
    End Sub

    ' Runs code on the program's UI thread (where frmMain's default instance lives).
    Public Sub Ui(a As Action)
        Dim err As Exception = Nothing
        MainForm.Invoke(New MethodInvoker(Sub()
                                              ' Mono runs it in the caller's execution context, culture included: take the UI thread's (Load_Main_Sub).
                                              Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.GetCultureInfo("it-IT")
                                              Try
                                                  a()
                                              Catch ex As Exception
                                                  err = ex
                                              End Try
                                          End Sub))
        If err IsNot Nothing Then Throw New Exception("on the UI thread: " & err.Message, err)
    End Sub

    Public Function Ui(Of T)(f As Func(Of T)) As T
        Dim r As T
        Ui(Sub() r = f())
        Return r
    End Function

    ' Clears the recorded messages and returns what was recorded.
    Public Function TakeMessages() As String
        SyncLock Messages
            Dim s = String.Join(" | ", Messages)
            Messages.Clear()
            Return s
        End SyncLock
    End Function

    Public Function Query(sql As String, ParamArray args() As Object) As DataTable
        Using cn = NewCN()
            Using cmd As New SQLiteCommand(sql, cn)
                For i = 0 To args.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, args(i))
                Next
                Dim dt As New DataTable
                Using da As New SQLiteDataAdapter(cmd)
                    da.Fill(dt)
                End Using
                Return dt
            End Using
        End Using
    End Function

    Public Function Scalar(sql As String, ParamArray args() As Object) As Object
        Dim dt = Query(sql, args)
        Return If(dt.Rows.Count = 0, Nothing, dt.Rows(0)(0))
    End Function

    ' Inserts a row and returns its ID.
    Public Function Ins(sql As String, ParamArray args() As Object) As Integer
        Return CInt(Scalar(sql & "; SELECT last_insert_rowid()", args))
    End Function

    ' Waits until cond holds; past the time it throws with what.
    Public Sub Until(cond As Func(Of Boolean), what As String, Optional seconds As Integer = 15)
        Dim limit = Now.AddSeconds(seconds)
        Do Until cond()
            If Now > limit Then Throw New TimeoutException(what)
            Thread.Sleep(100)
        Loop
    End Sub

    ' Calls a routine of the main form by name (the overload with as many parameters) on the UI thread.
    Public Function Run(name As String, ParamArray args() As Object) As Object
        Dim m = GetType(frmMain).GetMethods(BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).First(Function(x) x.Name = name AndAlso x.GetParameters.Length = args.Length)
        Return Ui(Function() m.Invoke(MainForm, args))
    End Function

    ' Calls a Private/Friend handler of a form by name (as a click on its control would).
    Public Sub Click(target As Object, handler As String)
        target.GetType.GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(target, {target, EventArgs.Empty})
    End Sub

    Public Function Ctl(Of T As Control)(target As Control, name As String) As T
        Return CType(target.Controls.Find(name, True)(0), T)
    End Function
End Module

<CollectionDefinition("app")>
Public Class AppCollection
    Implements ICollectionFixture(Of AppFixture)
End Class

Public Class AppFixture
    Public Sub New()
        AppHost.Start()
    End Sub
End Class
