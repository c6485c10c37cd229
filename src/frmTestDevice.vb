' Gives a test window for the device object d, which the caller assigns before using any button.
' Connect and disconnect run on a background Task and disable the command panel until the task
' ends, whether it succeeded or threw. Results and exception messages go through log, which moves
' itself onto the UI thread. Each line is prefixed with a timestamp and the device's log name, and
' the oldest text is trimmed so the box never exceeds MaxLength.
Imports System.Threading.Tasks
Imports CModule.Devices

Public Class frmTestDevice

    Public d As IA_Device
    ''' <summary>
    ''' Holds only the most recent task; a new click replaces it without waiting for the previous
    ''' one.
    ''' </summary>
    Private t As Task
    Private Sub frmTestDevice_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub log(text As String)
        If tblog.InvokeRequired Then
            ' Re-enters log on the UI thread, so background tasks can call it directly.
            Me.Invoke(Sub() log(text))
            Return
        End If
        Dim time = Now.ToString("dd/MM/yyyy HH:mm:ss")
        Dim ltext As String = $"{time} {d.devicename_for_log}: {text}"
        If tblog.TextLength > 0 Then ltext = NL & ltext
        ' Trims the front by the new text's length. With MaxLength 100, TextLength 90 and a
        ' 20-character entry, 110 > 100, so 20 characters are cut, leaving 70 and then 90 after
        ' the append.
        If tblog.TextLength + ltext.Length > tblog.MaxLength Then
            tblog.Text = tblog.Text.Substring(ltext.Length)
        End If
        tblog.AppendText(ltext)
        tblog.ScrollToCaret()
    End Sub

    Private Sub bu_connect_Click(sender As Object, e As EventArgs) Handles bu_connect.Click
        flp_commands.Enabled = False
        t = New Task(Sub()
                         Try
                             Dim Connected = d.Connect(True, True, 750)
                             If Connected Then
                                 log("Connect OK")
                             Else
                                 log("Connect FAIL")
                             End If
                         Catch ex As Exception
                             log(ex.Message)
                         Finally
                             ' Runs in Finally so the panel comes back even when Connect throws.
                             Me.Invoke(Sub()
                                           flp_commands.Enabled = True
                                       End Sub)
                         End Try
                     End Sub)
        t.Start()
    End Sub

    Private Sub bu_disconnect_Click(sender As Object, e As EventArgs) Handles bu_disconnect.Click
        flp_commands.Enabled = False
        t = New Task(Sub()
                         Try
                             d.Disconnect(DeviceStatusReport.Disconnected)
                             log("Disconnected")
                         Catch ex As Exception
                             log(ex.Message)
                         Finally
                             Me.Invoke(Sub()
                                           flp_commands.Enabled = True
                                       End Sub)
                         End Try
                     End Sub)
        t.Start()
    End Sub

    Private Sub bu_testGetPeriodTime_Click(sender As Object, e As EventArgs) Handles bu_testGetPeriodTime.Click

        ' The narrowing conversion throws InvalidCastException if d is not an AVCom_Device. This
        ' call runs on the UI thread, unlike connect and disconnect.
        Dim _dev As AVCom_Device = d

        Dim rowid As Decimal = nud_getperiodtime.Value

        Dim time_sgp = _dev.GetPeriodTime(rowid)

    End Sub
End Class
