' Shows and edits the network settings of an AV terminal reached over a USB link. On load, a
' background thread waits until mdlComune reports that no reader operation is running, or until
' the user asks to close. Only then, back on the UI thread, it registers the USB link, reads the
' device's network info into the text boxes and shows the panel. Each address box enables its own
' Set button once edited, and that button parses four dotted octets and writes them to the device
' with the matching SDK call. The chiudimi flag is shared by the close button, the wait thread and
' the closing handler.
Imports System.ComponentModel
Imports CModule
Public Class frmDevice_AV_net
    ''' <summary>
    ''' The device being configured; its d member must be an AVOld_Device, since the load handler
    ''' casts it to take its AV interface.
    ''' </summary>
    Friend device As mdlClass.w_device = Nothing
    ''' <summary>
    ''' Set by Chiudi while the wait thread runs; it ends the wait early and tells FormClosing not
    ''' to disconnect the device.
    ''' </summary>
    Friend chiudimi As Boolean = False
    Friend th_wait As Threading.Thread = Nothing
    ''' <summary>
    ''' SDK interface taken from the device at load and passed to each *_sub routine; every call on
    ''' it uses device index 0.
    ''' </summary>
    Dim AV As CModule.Devices.IAVInterop

    Private Sub frmDevice_AV_net_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AV = CType(device.d, CModule.Devices.AVOld_Device).AV

        lTitolo.Text &= $" {device.DevFullName}"

        ' The wait runs off the UI thread so the form stays responsive; IsBackground lets the
        ' process exit even if the thread is still waiting.
        th_wait = New Threading.Thread(AddressOf wait_for_tutto_libero)
        th_wait.IsBackground = True
        th_wait.Start()
    End Sub
    Private Sub wait_for_tutto_libero()
        Try
            If Not mdlComune.tutto_libero Then
                Me.Invoke(Sub()
                              la_wait.Text = "ATTESA TERMINE DELLE OPERAZIONI IN CORSO SUI LETTORI..."
                          End Sub)

                ' Polls with no pause until the readers are free or Chiudi sets chiudimi; Or
                ' evaluates both sides on every pass.
                Do : Loop Until mdlComune.tutto_libero() Or chiudimi
            End If

            If Not chiudimi Then
                ' Records this device's id in the shared sync_Init before the settings are loaded.
                mdlComune.sync_Init = device.id
                ' Controls may only be touched on the UI thread, so the load and the panel reveal
                ' go through Invoke.
                Me.Invoke(Sub()
                              frmDevice_AV_net_Load_sub(AV)
                              pan_rete.Visible = True
                          End Sub)
            Else
                ' Chiudi was pressed during the wait: the form closes now that the wait is over.
                Me.Invoke(Sub() Me.Close())
            End If
        Catch ex As Exception
            ' Any exception here, including one raised by the invoked UI code, is only written to
            ' the console.
            Console.WriteLine("wait_for_tutto_libero morto male")
        End Try
    End Sub
    Private Sub frmDevice_AV_net_Load_sub(AV As CModule.Devices.IAVInterop)
        Me.Cursor = Cursors.WaitCursor
        ' pNet stays disabled while the boxes are filled, so the TextChanged handlers do not
        ' enable the Set buttons for values just read from the device.
        pNet.Enabled = False

        'Via Modulo RS232, connessoni via USB cavo
        Dim isUsbOK As Boolean = AV.CKT_RegisterUSB(0, 0) = 1

        ' The SDK signals a registered USB link with 1; any other value closes the form before
        ' anything is read.
        If Not isUsbOK Then
            MessageBox.Show("Connessione USB al terminale fallita!", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close() : Exit Sub
        End If

        'legge parametri di rete dalla scheda AV inserita via USB
        Dim nI As New CModule.Devices.CKT_AV.NETINFO
        If AV.CKT_GetDeviceNetInfo(0, nI) Then
            With nI
                txIP.Text = .IP(0).ToString & "." & .IP(1).ToString & "." & .IP(2).ToString & "." & .IP(3).ToString
                txMask.Text = .Mask(0).ToString & "." & .Mask(1).ToString & "." & .Mask(2).ToString & "." & .Mask(3).ToString
                txGate.Text = .Gateway(0).ToString & "." & .Gateway(1).ToString & "." & .Gateway(2).ToString & "." & .Gateway(3).ToString
                txServer.Text = .ServerIP(0).ToString & "." & .ServerIP(1).ToString & "." & .ServerIP(2).ToString & "." & .ServerIP(3).ToString

                ' Each MAC byte becomes two uppercase hex digits joined by dashes; for example, 0
                ' and 171 become "00" and "AB".
                txMAC.Text = String.Format("{0:x2}", .MAC(0)).ToUpper & "-" & String.Format("{0:x2}", .MAC(1)).ToUpper & "-" & _
                             String.Format("{0:x2}", .MAC(2)).ToUpper & "-" & String.Format("{0:x2}", .MAC(3)).ToUpper & "-" & _
                             String.Format("{0:x2}", .MAC(4)).ToUpper & "-" & String.Format("{0:x2}", .MAC(5)).ToUpper
            End With
        Else
            Me.Cursor = Cursors.Default
            MessageBox.Show("Lettura parametri di rete fallita!", "Qualcosa è andato storto..", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        End If

        ' An all-zero IP or mask is treated as a failed read as well.
        If txIP.Text = "0.0.0.0" Or txMask.Text = "0.0.0.0" Then
            MessageBox.Show("Lettura parametri di rete fallita!", "Qualcosa è andato storto..", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        End If

        ' < workaround per evitare aggiornamenti accidentali
        txMAC.ReadOnly = Not FindArgs("avmac", True)
        ' > workaround per evitare aggiornamenti accidentali
        pNet.Enabled = True
        Me.Cursor = Cursors.Default
        txIP.Focus()
    End Sub

    Private Sub txIP_TextChanged(sender As Object, e As EventArgs) Handles txIP.TextChanged
        ' Enables Set only for edits made after loading has finished, because pNet is disabled
        ' while the boxes are being filled.
        If pNet.Enabled Then setIP.Enabled = True
    End Sub

    Private Sub setIP_Click(sender As Object, e As EventArgs) Handles setIP.Click
        txIP_textchanged_sub(AV)

    End Sub
    Private Sub txIP_textchanged_sub(AV As CModule.Devices.IAVInterop)
        Dim msg As String = ""
        ' Every byte is overwritten when parsing succeeds, so these starting values are never
        ' sent.
        Dim ip As Byte() = {192, 168, 0, 218}

        Dim sip As String = txIP.Text.Trim
        Dim t As String() = sip.Split(".")

        ' Convert.ToByte throws for text that is not a number or is above 255, and indexing throws
        ' when there are fewer than four parts; both cases land in Catch. Parts after the fourth
        ' are ignored, so "10.0.0.5.9" sends 10.0.0.5.
        Try
            ip(0) = Convert.ToByte(t(0))
            ip(1) = Convert.ToByte(t(1))
            ip(2) = Convert.ToByte(t(2))
            ip(3) = Convert.ToByte(t(3))
        Catch
            msg = "Indirizzo IP non valido"
            MessageBox.Show(msg)
            txIP.Focus()
            Exit Sub
        End Try
        If AV.CKT_SetDeviceIPAddr(0, ip) Then
            ' Disabled after success, so the button stays off until the box is edited again.
            setIP.Enabled = False
            msg = "Nuovo IP: " & sip
        Else
            msg = "Fail to set IP"
        End If
        MessageBox.Show(msg)
    End Sub

    Private Sub txMask_TextChanged(sender As Object, e As EventArgs) Handles txMask.TextChanged
        If pNet.Enabled Then setMask.Enabled = True
    End Sub

    Private Sub setMask_Click(sender As Object, e As EventArgs) Handles setMask.Click
        setMask_Click_sub(AV)
    End Sub
    Private Sub setMask_Click_sub(AV As CModule.Devices.IAVInterop)
        Dim msg As String = ""
        ' Parsed and checked the same way as the IP address: four parts, each from 0 to 255.
        Dim smask As Byte() = {255, 255, 255, 0}

        Dim ssmask As String = txMask.Text.Trim
        Dim t As String() = ssmask.Split(".")

        Try
            smask(0) = Convert.ToByte(t(0))
            smask(1) = Convert.ToByte(t(1))
            smask(2) = Convert.ToByte(t(2))
            smask(3) = Convert.ToByte(t(3))
        Catch
            msg = "Subnet Mask non valido"
            MessageBox.Show(msg)
            txMask.Focus()
            Exit Sub
        End Try

        If AV.CKT_SetDeviceMask(0, smask) Then
            setMask.Enabled = False
            msg = "Nuovo Subnet Mask: " & ssmask
        Else
            msg = "Fail to set Subnet Mask"
        End If
        MessageBox.Show(msg)
    End Sub

    Private Sub txGate_TextChanged(sender As Object, e As EventArgs) Handles txGate.TextChanged
        If pNet.Enabled Then setGate.Enabled = True
    End Sub

    Private Sub setGate_Click(sender As Object, e As EventArgs) Handles setGate.Click

        setGate_click_sub(AV)
    End Sub
    Private Sub setGate_click_sub(AV As CModule.Devices.IAVInterop)
        Dim msg As String = ""
        ' Parsed and checked the same way as the IP address: four parts, each from 0 to 255.
        Dim gate As Byte() = {192, 168, 0, 1}

        Dim sgate As String = txGate.Text.Trim
        Dim t As String() = sgate.Split(".")

        Try
            gate(0) = Convert.ToByte(t(0))
            gate(1) = Convert.ToByte(t(1))
            gate(2) = Convert.ToByte(t(2))
            gate(3) = Convert.ToByte(t(3))
        Catch
            msg = "Gateway non valido"
            MessageBox.Show(msg)
            txGate.Focus()
            Exit Sub
        End Try

        If AV.CKT_SetDeviceGateway(0, gate) Then
            setGate.Enabled = False
            msg = "Nuovo Gateway: " & sgate
        Else
            msg = "Fail to set Gateway"
        End If
        MessageBox.Show(msg)
    End Sub

    Private Sub txServer_TextChanged(sender As Object, e As EventArgs) Handles txServer.TextChanged
        If pNet.Enabled Then setServer.Enabled = True
    End Sub

    Private Sub setServer_Click(sender As Object, e As EventArgs) Handles setServer.Click

        setServer_sub(AV)
    End Sub
    Private Sub setServer_sub(AV As CModule.Devices.IAVInterop)
        Dim msg As String = ""
        ' Parsed and checked the same way as the IP address: four parts, each from 0 to 255.
        Dim sip As Byte() = {192, 168, 0, 100}

        Dim ssip As String = txServer.Text.Trim
        Dim t As String() = ssip.Split(".")

        Try
            sip(0) = Convert.ToByte(t(0))
            sip(1) = Convert.ToByte(t(1))
            sip(2) = Convert.ToByte(t(2))
            sip(3) = Convert.ToByte(t(3))
        Catch
            msg = "ServerIP non valido"
            MessageBox.Show(msg)
            txServer.Focus()
            Exit Sub
        End Try
        If AV.CKT_SetDeviceServerIPAddr(0, sip) Then
            setServer.Enabled = False
            msg = "Nuovo ServerIP: " & ssip
        Else
            msg = "Fail to set ServerIP"
        End If
        MessageBox.Show(msg)
    End Sub

    Private Sub txMAC_TextChanged(sender As Object, e As EventArgs) Handles txMAC.TextChanged
        If pNet.Enabled Then setMAC.Enabled = True
    End Sub

    Private Sub setMAC_Click(sender As Object, e As EventArgs) Handles setMAC.Click
        ' Returns at once unless the avmac argument is present, the same condition that makes
        ' txMAC editable on load.
        If Not FindArgs("avmac", True) Then Exit Sub

    End Sub


    Private Sub Chiudi_Click(sender As Object, e As EventArgs) Handles Chiudi.Click
        ' While the wait thread runs, closing only raises chiudimi and disables the button. The
        ' thread then ends without loading the settings and closes the form.
        If Not th_wait.IsAlive Then
            Me.Close() : Exit Sub
        End If
        chiudimi = True
        Chiudi.Enabled = False
    End Sub

    Private Sub Bu_SetPort_Click(sender As Object, e As EventArgs) Handles Bu_SetPort.Click
        Bu_SetPort_sub(AV)

    End Sub
    Private Sub Bu_SetPort_sub(AV As CModule.Devices.IAVInterop)
        ' The port is passed as a Short, so the text must be a number from -32768 to 32767;
        ' anything else is refused as the addresses are. The SDK reports success with 1.
        Dim port As Short
        If Not Short.TryParse(Tb_Port.Text, port) Then MessageBox.Show("Porta non valida") : Tb_Port.Focus() : Exit Sub
        If AV.CKT_SetDevicePort(0, port) = 1 Then
            MessageBox.Show("Port Set correctly")
        Else
            MessageBox.Show("SDK Returned Error")
        End If
    End Sub

    Private Sub Button1_Click_1(sender As Object, e As EventArgs) Handles Button1.Click
        testconn_sub(AV)
    End Sub
    Private Sub testconn_sub(AV As CModule.Devices.IAVInterop)
        ' Server selects device mode 0 and Client selects mode 1, each after
        ' CKT_ChangeConnectionMode(0); any other combo text sends nothing, and the SDK return
        ' values are not checked.
        If Cb_ConnectionState.Text = "Server" Then
            AV.CKT_ChangeConnectionMode(0)
            AV.CKT_SetDeviceMode(0, 0)
        ElseIf Cb_ConnectionState.Text = "Client" Then
            AV.CKT_ChangeConnectionMode(0)
            AV.CKT_SetDeviceMode(0, 1)
        End If
    End Sub

    Private Sub frmDevice_AV_net_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        'disconnetto per evitare reset curve
        If Not chiudimi AndAlso device IsNot Nothing Then
            device.d.Disconnect(CModule.Devices.DeviceStatusReport.Disconnected)
        End If
    End Sub
End Class
