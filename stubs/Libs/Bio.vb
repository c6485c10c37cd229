' Plain stand-in for the maker's USB fingerprint scanner library (CModule.CKT_AV_Bio, CModule.USB;
' plug messages go to the window given to CModule.UsbNotification, see CModule.vb) and for a
' webcam (CModule.WebcamDevice), which can't be had: no such device exists here. Written from the program's call sites; only the members the program calls.
' The devices folder is the readers' one (%VELRIDEX_DEVICES%, default <temp>/velridex-devices/):
'   scanner.json  {"plugged": true, "finger": "<path of any sample file>"}  = the USB scanner
'                 (VID 0483 / PID 5720) is plugged and reads that finger; a relative path is
'                 taken from the devices folder;
'   webcam.png | webcam.jpg | webcam.bmp  = a camera is plugged and shows that picture.
Imports System.Reflection
Imports System.Security.Cryptography
Imports System.Windows.Forms
Imports Newtonsoft.Json.Linq
Imports CModule.Devices

Namespace CModule

    Public Class CKT_AV_Bio
        Private Shared started As Boolean

        ''' <summary>scanner.json, or Nothing when missing or unreadable.</summary>
        Friend Shared Function Scanner() As JObject
            Try
                Return JObject.Parse(File.ReadAllText(Path.Combine(StandIn.Folder, "scanner.json")))
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        Friend Shared Function Plugged() As Boolean
            Dim s = Scanner()
            Return s IsNot Nothing AndAlso s.Value(Of Boolean)("plugged")
        End Function

        Public Shared Function find_ubio() As Boolean
            Return Plugged()
        End Function

        Public Shared Function start_ubio() As Boolean
            started = Plugged()
            Return started
        End Function

        Public Shared Sub AvzCloseDevice(n As Integer)
            started = False
        End Sub

        ''' <summary>
        ''' One reading of the finger on the scanner: a 256-byte feature computed from the sample
        ''' file (SHA-512 of its bytes and a counter 0..3), the sample as preview when it is a
        ''' picture, and the feature drawn as a 16x16 grey key map. False when nothing is read.
        ''' </summary>
        Public Shared Function get_bio_feature(ByRef feature As Byte(), ByRef img1 As System.Drawing.Image, ByRef img2 As System.Drawing.Image) As Boolean
            Dim s = Scanner()
            If Not started OrElse s Is Nothing OrElse Not s.Value(Of Boolean)("plugged") Then Return False
            Dim f = s.Value(Of String)("finger")
            If String.IsNullOrEmpty(f) Then Return False
            f = Path.Combine(StandIn.Folder, f)
            If Not File.Exists(f) Then Return False
            Dim data = File.ReadAllBytes(f)
            Dim out(255) As Byte
            Using sha = SHA512.Create()
                For i = 0 To 3
                    Array.Copy(sha.ComputeHash(data.Concat({CByte(i)}).ToArray()), 0, out, i * 64, 64)
                Next
            End Using
            If feature Is Nothing OrElse feature.Length < 256 Then feature = out Else Array.Copy(out, feature, 256)
            Try
                Using pic = System.Drawing.Image.FromFile(f)
                    img1 = New System.Drawing.Bitmap(pic)
                End Using
            Catch ex As Exception
                img1 = Nothing
            End Try
            Dim map As New System.Drawing.Bitmap(16, 16)
            For i = 0 To 255
                map.SetPixel(i Mod 16, i \ 16, System.Drawing.Color.FromArgb(out(i), out(i), out(i)))
            Next
            img2 = map
            Return True
        End Function

        ''' <summary>Builds a 512-byte template from two readings of the same enrolment.</summary>
        Public Class AV_scanner_bio
            Private ReadOnly features As New List(Of Byte())

            Public ReadOnly Property FeatureAmount As Integer
                Get
                    Return features.Count
                End Get
            End Property

            Public ReadOnly Property FP_Ready As Boolean

            ''' <summary>Takes a reading; an empty one (all zero) does not count.</summary>
            Public Sub SetFeature(f As Byte())
                If f Is Nothing OrElse features.Count >= 2 OrElse Not f.Any(Function(b) b <> 0) Then Return
                features.Add(CType(f.Clone(), Byte()))
            End Sub

            ''' <summary>Writes reading 1 then reading 2 (256 bytes each) into buf.</summary>
            Public Sub CreateFP(buf As Byte())
                If features.Count < 2 OrElse buf Is Nothing OrElse buf.Length < 512 Then Return
                Array.Copy(features(0), 0, buf, 0, 256)
                Array.Copy(features(1), 0, buf, 256, 256)
                _FP_Ready = True
            End Sub
        End Class
    End Class

    Public Class USB
        Public Class USBDeviceInfo
            Public Property VID As String
            Public Property PnpDeviceID As String
        End Class

        ''' <summary>The plugged USB devices: the fingerprint scanner when scanner.json says so.</summary>
        Public Shared ReadOnly Property UsbDevices As List(Of USBDeviceInfo)
            Get
                ScannerWatch.Start()
                Dim ls As New List(Of USBDeviceInfo)
                If CKT_AV_Bio.Plugged() Then ls.Add(New USBDeviceInfo With {.VID = "0483", .PnpDeviceID = "5720"})
                Return ls
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Sends WM_DEVICECHANGE (0x219) to the window given to UsbNotification when the scanner is
    ''' plugged or unplugged (scanner.json is looked at once a second), as Windows would.
    ''' </summary>
    Friend NotInheritable Class ScannerWatch
        Private Shared last As Boolean
        Private Shared watch As Threading.Timer

        Friend Shared Sub Start()
            If watch IsNot Nothing Then Return
            last = CKT_AV_Bio.Plugged()
            watch = New Threading.Timer(AddressOf Poll, Nothing, 1000, 1000)
        End Sub

        Private Shared Sub Poll(o As Object)
            Dim p = CKT_AV_Bio.Plugged()
            If p = last Then Return
            last = p
            Dim c = Control.FromHandle(UsbNotification.Handle)
            If c Is Nothing OrElse c.IsDisposed Then Return
            Dim wndProc = GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance)
            Dim m = Message.Create(UsbNotification.Handle, &H219, New IntPtr(If(p, &H8000, &H8004)), IntPtr.Zero)
            c.BeginInvoke(Sub() wndProc.Invoke(c, New Object() {m}))
        End Sub
    End Class

    ''' <summary>A camera: plugged while webcam.png/.jpg/.bmp is in the devices folder.</summary>
    Public Class WebcamDevice
        Private Shared Function Picture() As String
            Return {"webcam.png", "webcam.jpg", "webcam.bmp"}.Select(Function(n) Path.Combine(StandIn.Folder, n)).FirstOrDefault(Function(p) File.Exists(p))
        End Function

        Public Shared Function Available() As Boolean
            Return Picture() IsNot Nothing
        End Function

        ''' <summary>A fresh Bitmap copy of the picture (Nothing when none).</summary>
        Public Shared Function GrabFrame() As System.Drawing.Bitmap
            Dim p = Picture()
            If p Is Nothing Then Return Nothing
            Using pic = System.Drawing.Image.FromFile(p)
                Return New System.Drawing.Bitmap(pic)
            End Using
        End Function
    End Class

End Namespace
