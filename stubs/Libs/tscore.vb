' Stand-in for the maker's library tscore, which can't be had. Written from the program's call
' sites; only the members the program uses, each doing real work.
Imports System.Drawing
Imports System.Net
Imports System.Text

Namespace tscore

    ''' <summary>What the library asks of the running application object.</summary>
    Public Interface ITS_Application
        ReadOnly Property shortcut_smartsync_clearafter As Integer
    End Interface

    ''' <summary>Identity and flags of the running application.</summary>
    Public Class appbase
        Public cod As String
        Public kind As String
        Public Debug As Boolean
        Public Demo As Boolean
        Public Icon As Icon

        Public Sub New(app_cod As String, kind As String)
            cod = app_cod
            Me.kind = kind
        End Sub

        ''' <summary>
        ''' Value of the command-line switch /name=value or -name=value (name compared without
        ''' case, the last match wins); with returnBool only whether the switch is there.
        ''' </summary>
        Public Function GetArg(name As String, Optional returnBool As Boolean = False) As String
            Dim found As Boolean = False
            Dim value As String = ""
            Dim args = Environment.GetCommandLineArgs()
            For i = 1 To args.Length - 1
                Dim item = args(i)
                If item.Length > name.Length AndAlso (item(0) = "/"c Or item(0) = "-"c) AndAlso
                   String.Compare(item.Substring(1, name.Length), name, True) = 0 Then
                    found = True
                    Dim rest = item.Substring(1 + name.Length)
                    If rest.Length >= 1 Then rest = rest.Substring(1)
                    value = rest
                ElseIf String.Compare(item, "/" & name, True) = 0 Or String.Compare(item, "-" & name, True) = 0 Then
                    found = True
                    value = ""
                End If
            Next
            If returnBool Then Return found.ToString
            Return value.Trim
        End Function
    End Class

    ''' <summary>
    ''' HTTP POST client for the maker's web services: Receive sends the body to the URL and keeps
    ''' the reply text in content (empty when the host can't be reached).
    ''' </summary>
    Public Class SecureReq
        Public url As String
        Public proxy As WebProxy
        Public mode As String
        ''' <summary>Key of the maker's encrypted mode ("1"); the scheme is not derivable from
        ''' the callers, so the body is sent as given.</summary>
        Public Crypt_key As String
        Public content As String = ""
        Public TimeoutMs As Integer = 15000

        Public Sub New(url As String, Optional proxy As WebProxy = Nothing, Optional mode As String = Nothing, Optional x As Object = Nothing)
            Me.url = url
            Me.proxy = proxy
            Me.mode = mode
        End Sub

        Public Function Receive(body As String, Optional b As Boolean = False) As Boolean
            content = ""
            Try
                Dim req = CType(WebRequest.Create(url), HttpWebRequest)
                req.Method = "POST"
                req.ContentType = "application/json; charset=utf-8"
                req.Timeout = TimeoutMs
                req.ReadWriteTimeout = TimeoutMs
                If proxy IsNot Nothing Then req.Proxy = proxy
                Dim data = Encoding.UTF8.GetBytes(If(body, ""))
                req.ContentLength = data.Length
                Using s = req.GetRequestStream()
                    s.Write(data, 0, data.Length)
                End Using
                Using resp = CType(req.GetResponse(), HttpWebResponse)
                    Using sr As New IO.StreamReader(resp.GetResponseStream(), Encoding.UTF8)
                        content = sr.ReadToEnd()
                    End Using
                End Using
                Return True
            Catch ex As Exception
                Console.WriteLine("[tscore] SecureReq " & url & ": " & ex.Message)
                content = ""
                Return False
            End Try
        End Function
    End Class

    ''' <summary>One clocking record read from a reader.</summary>
    Public Class TS_Record
        Public idUser As Integer
        Public deviceNum As Integer
        Public logTime As Date
        Public logCode As Integer

        Public Sub New()
        End Sub

        Public Sub New(idUser As Integer, deviceNum As Integer, logTime As Date, logCode As Integer)
            Me.idUser = idUser
            Me.deviceNum = deviceNum
            Me.logTime = logTime
            Me.logCode = logCode
        End Sub
    End Class

    ''' <summary>Kind of biometric template (stored as UtentiFP.TermType; the program writes 2).</summary>
    Public Enum bioType
        None = 0
        Fingerprint = 1
        av_mini = 2
        FP = 3
    End Enum

    ''' <summary>One biometric template: user, finger slot 1/2, kind, length and digit-encoded data.</summary>
    Public Class bioInfo
        Public idBio As Integer
        Public idUser As Integer
        Public bioType As bioType
        Public bioIndex As Integer
        Public nData1 As Integer
        Public sData1 As String = ""

        ''' <summary>Same value as nData1.</summary>
        Public Property nData As Integer
            Get
                Return nData1
            End Get
            Set(value As Integer)
                nData1 = value
            End Set
        End Property

        ''' <summary>Same value as sData1.</summary>
        Public Property sData As String
            Get
                Return sData1
            End Get
            Set(value As String)
                sData1 = value
            End Set
        End Property

        Public Sub New()
        End Sub

        ''' <summary>The base template has no store of its own; the program's subclass saves.</summary>
        Public Overridable Function Save() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' One template per non-empty finger slot (sData1/nData1, sData2/nData2) of an UtentiFP
        ''' row, carrying the row ID, the user and the row's kind (bioType or TermType column).
        ''' </summary>
        Public Shared Function from_wellness_dr(dr As DataRow) As List(Of bioInfo)
            Dim ls As New List(Of bioInfo)
            If dr Is Nothing Then Return ls
            Dim cols = dr.Table.Columns
            Dim kind As Integer = 0
            If cols.Contains("bioType") AndAlso Not IsDBNull(dr("bioType")) Then
                kind = CInt(dr("bioType"))
            ElseIf cols.Contains("TermType") AndAlso Not IsDBNull(dr("TermType")) Then
                kind = CInt(dr("TermType"))
            End If
            For slot = 1 To 2
                Dim sCol = "sData" & slot, nCol = "nData" & slot
                If Not cols.Contains(sCol) Then Continue For
                Dim s = If(IsDBNull(dr(sCol)), "", dr(sCol).ToString)
                If s.Length = 0 Then Continue For
                Dim b As New bioInfo
                If cols.Contains("ID") AndAlso Not IsDBNull(dr("ID")) Then b.idBio = CInt(dr("ID"))
                If cols.Contains("idUser") AndAlso Not IsDBNull(dr("idUser")) Then b.idUser = CInt(dr("idUser"))
                b.bioType = CType(kind, bioType)
                b.bioIndex = slot
                b.sData = s
                If cols.Contains(nCol) AndAlso Not IsDBNull(dr(nCol)) AndAlso IsNumeric(dr(nCol)) Then b.nData = CInt(dr(nCol))
                ls.Add(b)
            Next
            Return ls
        End Function
    End Class

End Namespace

Namespace tscore.report

    Public Class ReportGenerator

        ''' <summary>
        ''' Width of text drawn in the cell's font (name, size, bold, italic), in Excel column
        ''' units: pixels divided by the width of the digit "0" in Excel's default Calibri 11,
        ''' plus the 5 pixels of cell padding Excel adds.
        ''' </summary>
        Public Shared Function GetTextWidthExcel(text As String, font As OfficeOpenXml.Style.ExcelFont, Optional rowHeight As Double = 0) As Double
            If String.IsNullOrEmpty(text) Then Return 0
            Dim name As String = "Calibri"
            Dim size As Single = 11
            Dim style As FontStyle = FontStyle.Regular
            If font IsNot Nothing Then
                If Not String.IsNullOrEmpty(font.Name) Then name = font.Name
                If font.Size > 0 Then size = font.Size
                If font.Bold Then style = style Or FontStyle.Bold
                If font.Italic Then style = style Or FontStyle.Italic
            End If
            Using bmp As New Bitmap(1, 1)
                Using g = Graphics.FromImage(bmp)
                    g.PageUnit = GraphicsUnit.Pixel
                    Dim fmt = StringFormat.GenericTypographic
                    Using f As New Font(name, size, style, GraphicsUnit.Point), f0 As New Font("Calibri", 11, FontStyle.Regular, GraphicsUnit.Point)
                        Dim px As Double = g.MeasureString(text, f, Integer.MaxValue, fmt).Width
                        Dim digit As Double = g.MeasureString("0", f0, Integer.MaxValue, fmt).Width
                        If digit <= 0 Then digit = 7
                        Return Math.Truncate((px + 5) / digit * 256) / 256
                    End Using
                End Using
            End Using
        End Function

    End Class

End Namespace
