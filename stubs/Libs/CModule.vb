' Stand-in for the maker's library CModule (its non-device part), which can't be had. Written
' from the program's call sites; only the members the program uses,
' each doing real work. The device part (CModule.Devices, CKT_AV_Bio, USB) is in Devices*.vb.
Imports System.Collections.Concurrent
Imports System.Runtime.InteropServices
Imports System.Threading

Namespace CModule

    ''' <summary>Library-wide state, set up by the program at start.</summary>
    Public Module tsglobal
        Public logger As LogWriter
        Public async_logs As ConcurrentBag(Of AsyncOperationLog)
        Public Iapp As tscore.ITS_Application
        ''' <summary>Connection of the application database for the library's own use.</summary>
        Public sqlite As New DbConnectionInfo

        ''' <summary>Diagnostic line: to the console and, when started, to the library logger.</summary>
        Public Sub WriteLog(text As String, Optional b As Boolean = False)
            Console.WriteLine(text)
            If logger IsNot Nothing Then logger.WriteLine(text)
        End Sub
    End Module

    Public Class DbConnectionInfo
        Public Property ConnectionString As String = ""
    End Class

    ''' <summary>One logged step of an asynchronous operation.</summary>
    Public Class AsyncOperationLog
        Public Time As Date = Now
        Public Operation As String
        Public Text As String
    End Class

    ''' <summary>
    ''' Asynchronous line logger: WriteLine queues a line, a background thread hands each line to
    ''' the sink given to Start. CloseExecuted = True writes what is queued and stops.
    ''' </summary>
    Public Class LogWriter
        Private ReadOnly queue As New BlockingCollection(Of String)
        Private sink As Action(Of String)
        Private onError As Action(Of Exception)
        Private worker As Thread
        Private _closed As Boolean

        Public Sub New()
        End Sub

        Public Sub Start(callback As Action(Of String), Optional errorCallback As Action(Of Exception) = Nothing)
            sink = callback
            onError = errorCallback
            worker = New Thread(AddressOf Run) With {.IsBackground = True, .Name = "LogWriter"}
            worker.Start()
        End Sub

        Public Sub WriteLine(text As String)
            If _closed Then Return
            Try
                queue.Add(text)
            Catch ex As InvalidOperationException
                ' Closed meanwhile: the line is dropped.
            End Try
        End Sub

        Public Property CloseExecuted As Boolean
            Get
                Return _closed
            End Get
            Set(value As Boolean)
                If value AndAlso Not _closed Then
                    _closed = True
                    queue.CompleteAdding()
                    If worker IsNot Nothing Then worker.Join(3000)
                End If
            End Set
        End Property

        Private Sub Run()
            For Each line In queue.GetConsumingEnumerable()
                Try
                    If sink IsNot Nothing Then sink(line)
                Catch ex As Exception
                    If onError IsNot Nothing Then onError(ex) Else Console.WriteLine("LogWriter: " & ex.Message)
                End Try
            Next
        End Sub
    End Class

    ''' <summary>
    ''' Base data folders, each ending with a path separator. VELRIDEX_DATA (machine-wide) and
    ''' VELRIDEX_USERDATA (per user) override the defaults, e.g. to run on a fresh empty folder.
    ''' </summary>
    Public NotInheritable Class WorkWithGuid
        Private Const Product As String = "velriDex"

        Public Shared ReadOnly Property AllUsersDataFolder As String
            Get
                Return Folder("VELRIDEX_DATA", Environment.SpecialFolder.CommonApplicationData)
            End Get
        End Property

        Public Shared ReadOnly Property UserRoamingDataFolder As String
            Get
                Return Folder("VELRIDEX_USERDATA", Environment.SpecialFolder.ApplicationData)
            End Get
        End Property

        Private Shared Function Folder(envVar As String, special As Environment.SpecialFolder) As String
            Dim p = Environment.GetEnvironmentVariable(envVar)
            If String.IsNullOrWhiteSpace(p) Then p = IO.Path.Combine(Environment.GetFolderPath(special), Product)
            If Not p.EndsWith(IO.Path.DirectorySeparatorChar) AndAlso Not p.EndsWith(IO.Path.AltDirectorySeparatorChar) Then p &= IO.Path.DirectorySeparatorChar
            Return p
        End Function
    End Class

    ''' <summary>
    ''' Asks Windows to send WM_DEVICECHANGE for USB device interfaces to a window. Elsewhere
    ''' (Mono on Linux) there is no such notification: the handle is only remembered.
    ''' </summary>
    Public NotInheritable Class UsbNotification
        Public Shared Handle As IntPtr
        Public Shared NotificationHandle As IntPtr

        Private Shared ReadOnly GUID_DEVINTERFACE_USB_DEVICE As New Guid("A5DCBF10-6530-11D2-901F-00C04FB951ED")
        Private Const DBT_DEVTYP_DEVICEINTERFACE As Integer = 5

        <StructLayout(LayoutKind.Sequential)>
        Private Structure DEV_BROADCAST_DEVICEINTERFACE
            Public dbcc_size As Integer
            Public dbcc_devicetype As Integer
            Public dbcc_reserved As Integer
            Public dbcc_classguid As Guid
            Public dbcc_name As Short
        End Structure

        <DllImport("user32.dll", SetLastError:=True)>
        Private Shared Function RegisterDeviceNotification(recipient As IntPtr, filter As IntPtr, flags As Integer) As IntPtr
        End Function

        Public Shared Sub RegisterUsbDeviceNotification(windowHandle As IntPtr)
            Handle = windowHandle
            If Environment.OSVersion.Platform <> PlatformID.Win32NT Then Return
            Dim dbi As New DEV_BROADCAST_DEVICEINTERFACE With {
                .dbcc_devicetype = DBT_DEVTYP_DEVICEINTERFACE, .dbcc_classguid = GUID_DEVINTERFACE_USB_DEVICE}
            dbi.dbcc_size = Marshal.SizeOf(dbi)
            Dim buf = Marshal.AllocHGlobal(dbi.dbcc_size)
            Try
                Marshal.StructureToPtr(dbi, buf, False)
                NotificationHandle = RegisterDeviceNotification(windowHandle, buf, 0)
            Finally
                Marshal.FreeHGlobal(buf)
            End Try
        End Sub
    End Class

    ''' <summary>A user record as written to readers.</summary>
    Public Class CTS_User
        Public idUser As Integer
        ''' <summary>Card numbers as decimal text; several are separated by commas.</summary>
        Public Card As String = ""
        Public Pwd As String = ""
        Public tzGroup As Integer
        Public idDept As Integer

        Public Sub New()
        End Sub

        ''' <summary>The i-th card number (from 0), "" when there is none.</summary>
        Public Function GetCard(i As Integer) As String
            If String.IsNullOrEmpty(Card) Then Return ""
            Dim cards = Card.Split(","c)
            If i < 0 OrElse i >= cards.Length Then Return ""
            Return cards(i).Trim
        End Function
    End Class

End Namespace
