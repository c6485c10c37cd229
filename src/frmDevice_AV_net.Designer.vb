<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmDevice_AV_net
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDevice_AV_net))
        Me.label7 = New System.Windows.Forms.Label()
        Me.label6 = New System.Windows.Forms.Label()
        Me.label5 = New System.Windows.Forms.Label()
        Me.label4 = New System.Windows.Forms.Label()
        Me.label3 = New System.Windows.Forms.Label()
        Me.txMAC = New System.Windows.Forms.TextBox()
        Me.txGate = New System.Windows.Forms.TextBox()
        Me.txServer = New System.Windows.Forms.TextBox()
        Me.txMask = New System.Windows.Forms.TextBox()
        Me.txIP = New System.Windows.Forms.TextBox()
        Me.setIP = New System.Windows.Forms.Button()
        Me.setMask = New System.Windows.Forms.Button()
        Me.setGate = New System.Windows.Forms.Button()
        Me.setServer = New System.Windows.Forms.Button()
        Me.setMAC = New System.Windows.Forms.Button()
        Me.pNet = New System.Windows.Forms.Panel()
        Me.pan_rete = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Cb_ConnectionState = New System.Windows.Forms.ComboBox()
        Me.Tb_Port = New System.Windows.Forms.TextBox()
        Me.Bu_SetPort = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Chiudi = New System.Windows.Forms.Button()
        Me.lTitolo = New System.Windows.Forms.Label()
        Me.la_wait = New System.Windows.Forms.Label()
        Me.pNet.SuspendLayout()
        Me.pan_rete.SuspendLayout()
        Me.SuspendLayout()
        '
        'label7
        '
        Me.label7.AutoSize = True
        Me.label7.Location = New System.Drawing.Point(3, 124)
        Me.label7.MinimumSize = New System.Drawing.Size(100, 0)
        Me.label7.Name = "label7"
        Me.label7.Size = New System.Drawing.Size(100, 16)
        Me.label7.TabIndex = 143
        Me.label7.Text = "MAC Address:"
        Me.label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'label6
        '
        Me.label6.AutoSize = True
        Me.label6.Location = New System.Drawing.Point(3, 95)
        Me.label6.MinimumSize = New System.Drawing.Size(100, 0)
        Me.label6.Name = "label6"
        Me.label6.Size = New System.Drawing.Size(100, 16)
        Me.label6.TabIndex = 142
        Me.label6.Text = "Server IP:"
        Me.label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.label6.Visible = False
        '
        'label5
        '
        Me.label5.AutoSize = True
        Me.label5.Location = New System.Drawing.Point(3, 66)
        Me.label5.MinimumSize = New System.Drawing.Size(100, 0)
        Me.label5.Name = "label5"
        Me.label5.Size = New System.Drawing.Size(100, 16)
        Me.label5.TabIndex = 141
        Me.label5.Text = "Gateway:"
        Me.label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'label4
        '
        Me.label4.AutoSize = True
        Me.label4.Location = New System.Drawing.Point(3, 37)
        Me.label4.MinimumSize = New System.Drawing.Size(100, 0)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(100, 16)
        Me.label4.TabIndex = 140
        Me.label4.Text = "Subnet Mask:"
        Me.label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'label3
        '
        Me.label3.AutoSize = True
        Me.label3.Location = New System.Drawing.Point(3, 7)
        Me.label3.MinimumSize = New System.Drawing.Size(100, 0)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(100, 16)
        Me.label3.TabIndex = 139
        Me.label3.Text = "Indirizzo IP:"
        Me.label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txMAC
        '
        Me.txMAC.Location = New System.Drawing.Point(108, 122)
        Me.txMAC.Name = "txMAC"
        Me.txMAC.ReadOnly = True
        Me.txMAC.Size = New System.Drawing.Size(130, 22)
        Me.txMAC.TabIndex = 51
        '
        'txGate
        '
        Me.txGate.Location = New System.Drawing.Point(108, 64)
        Me.txGate.Name = "txGate"
        Me.txGate.Size = New System.Drawing.Size(130, 22)
        Me.txGate.TabIndex = 31
        '
        'txServer
        '
        Me.txServer.Location = New System.Drawing.Point(108, 93)
        Me.txServer.Name = "txServer"
        Me.txServer.Size = New System.Drawing.Size(130, 22)
        Me.txServer.TabIndex = 41
        Me.txServer.Visible = False
        '
        'txMask
        '
        Me.txMask.Location = New System.Drawing.Point(108, 34)
        Me.txMask.Name = "txMask"
        Me.txMask.Size = New System.Drawing.Size(130, 22)
        Me.txMask.TabIndex = 21
        '
        'txIP
        '
        Me.txIP.Location = New System.Drawing.Point(108, 5)
        Me.txIP.Name = "txIP"
        Me.txIP.Size = New System.Drawing.Size(130, 22)
        Me.txIP.TabIndex = 11
        '
        'setIP
        '
        Me.setIP.Enabled = False
        Me.setIP.Image = CType(resources.GetObject("setIP.Image"), System.Drawing.Image)
        Me.setIP.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.setIP.Location = New System.Drawing.Point(246, 2)
        Me.setIP.Name = "setIP"
        Me.setIP.Size = New System.Drawing.Size(136, 27)
        Me.setIP.TabIndex = 12
        Me.setIP.Text = "Imposta IP"
        Me.setIP.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.setIP.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.setIP.UseVisualStyleBackColor = True
        '
        'setMask
        '
        Me.setMask.Enabled = False
        Me.setMask.Image = CType(resources.GetObject("setMask.Image"), System.Drawing.Image)
        Me.setMask.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.setMask.Location = New System.Drawing.Point(246, 31)
        Me.setMask.Name = "setMask"
        Me.setMask.Size = New System.Drawing.Size(136, 27)
        Me.setMask.TabIndex = 22
        Me.setMask.Text = "Imposta Mask"
        Me.setMask.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.setMask.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.setMask.UseVisualStyleBackColor = True
        '
        'setGate
        '
        Me.setGate.Enabled = False
        Me.setGate.Image = CType(resources.GetObject("setGate.Image"), System.Drawing.Image)
        Me.setGate.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.setGate.Location = New System.Drawing.Point(246, 60)
        Me.setGate.Name = "setGate"
        Me.setGate.Size = New System.Drawing.Size(136, 27)
        Me.setGate.TabIndex = 32
        Me.setGate.Text = "Imposta Gateway"
        Me.setGate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.setGate.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.setGate.UseVisualStyleBackColor = True
        '
        'setServer
        '
        Me.setServer.Enabled = False
        Me.setServer.Image = CType(resources.GetObject("setServer.Image"), System.Drawing.Image)
        Me.setServer.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.setServer.Location = New System.Drawing.Point(246, 90)
        Me.setServer.Name = "setServer"
        Me.setServer.Size = New System.Drawing.Size(136, 27)
        Me.setServer.TabIndex = 42
        Me.setServer.Text = "Imposta Server IP"
        Me.setServer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.setServer.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.setServer.UseVisualStyleBackColor = True
        Me.setServer.Visible = False
        '
        'setMAC
        '
        Me.setMAC.Enabled = False
        Me.setMAC.Image = CType(resources.GetObject("setMAC.Image"), System.Drawing.Image)
        Me.setMAC.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.setMAC.Location = New System.Drawing.Point(246, 119)
        Me.setMAC.Name = "setMAC"
        Me.setMAC.Size = New System.Drawing.Size(136, 27)
        Me.setMAC.TabIndex = 52
        Me.setMAC.Text = "Imposta MAC"
        Me.setMAC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.setMAC.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.setMAC.UseVisualStyleBackColor = True
        '
        'pNet
        '
        Me.pNet.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pNet.Controls.Add(Me.pan_rete)
        Me.pNet.Controls.Add(Me.Chiudi)
        Me.pNet.Controls.Add(Me.lTitolo)
        Me.pNet.Controls.Add(Me.la_wait)
        Me.pNet.Location = New System.Drawing.Point(5, 5)
        Me.pNet.Name = "pNet"
        Me.pNet.Size = New System.Drawing.Size(397, 254)
        Me.pNet.TabIndex = 1
        '
        'pan_rete
        '
        Me.pan_rete.Controls.Add(Me.label3)
        Me.pan_rete.Controls.Add(Me.Button1)
        Me.pan_rete.Controls.Add(Me.txServer)
        Me.pan_rete.Controls.Add(Me.Cb_ConnectionState)
        Me.pan_rete.Controls.Add(Me.txMask)
        Me.pan_rete.Controls.Add(Me.Tb_Port)
        Me.pan_rete.Controls.Add(Me.txGate)
        Me.pan_rete.Controls.Add(Me.Bu_SetPort)
        Me.pan_rete.Controls.Add(Me.txIP)
        Me.pan_rete.Controls.Add(Me.Label1)
        Me.pan_rete.Controls.Add(Me.txMAC)
        Me.pan_rete.Controls.Add(Me.setIP)
        Me.pan_rete.Controls.Add(Me.setMask)
        Me.pan_rete.Controls.Add(Me.label4)
        Me.pan_rete.Controls.Add(Me.label7)
        Me.pan_rete.Controls.Add(Me.setGate)
        Me.pan_rete.Controls.Add(Me.setMAC)
        Me.pan_rete.Controls.Add(Me.label5)
        Me.pan_rete.Controls.Add(Me.label6)
        Me.pan_rete.Controls.Add(Me.setServer)
        Me.pan_rete.Location = New System.Drawing.Point(5, 39)
        Me.pan_rete.Name = "pan_rete"
        Me.pan_rete.Size = New System.Drawing.Size(387, 210)
        Me.pan_rete.TabIndex = 150
        Me.pan_rete.Visible = False
        '
        'Button1
        '
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(246, 180)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(136, 27)
        Me.Button1.TabIndex = 149
        Me.Button1.Text = "Imposta Stato"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'Cb_ConnectionState
        '
        Me.Cb_ConnectionState.FormattingEnabled = True
        Me.Cb_ConnectionState.Items.AddRange(New Object() {"Server", "Client"})
        Me.Cb_ConnectionState.Location = New System.Drawing.Point(108, 180)
        Me.Cb_ConnectionState.Name = "Cb_ConnectionState"
        Me.Cb_ConnectionState.Size = New System.Drawing.Size(130, 24)
        Me.Cb_ConnectionState.TabIndex = 148
        Me.Cb_ConnectionState.Visible = False
        '
        'Tb_Port
        '
        Me.Tb_Port.Location = New System.Drawing.Point(108, 151)
        Me.Tb_Port.Name = "Tb_Port"
        Me.Tb_Port.Size = New System.Drawing.Size(130, 22)
        Me.Tb_Port.TabIndex = 147
        Me.Tb_Port.Visible = False
        '
        'Bu_SetPort
        '
        Me.Bu_SetPort.Image = CType(resources.GetObject("Bu_SetPort.Image"), System.Drawing.Image)
        Me.Bu_SetPort.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Bu_SetPort.Location = New System.Drawing.Point(246, 149)
        Me.Bu_SetPort.Name = "Bu_SetPort"
        Me.Bu_SetPort.Size = New System.Drawing.Size(136, 27)
        Me.Bu_SetPort.TabIndex = 146
        Me.Bu_SetPort.Text = "Imposta Port"
        Me.Bu_SetPort.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Bu_SetPort.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Bu_SetPort.UseVisualStyleBackColor = True
        Me.Bu_SetPort.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 154)
        Me.Label1.MinimumSize = New System.Drawing.Size(100, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 16)
        Me.Label1.TabIndex = 144
        Me.Label1.Text = "Port:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label1.Visible = False
        '
        'Chiudi
        '
        Me.Chiudi.AutoSize = True
        Me.Chiudi.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Chiudi.FlatAppearance.BorderSize = 0
        Me.Chiudi.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.Chiudi.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.Chiudi.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Chiudi.Image = My.Resources.Resources.close
        Me.Chiudi.Location = New System.Drawing.Point(363, 2)
        Me.Chiudi.Name = "Chiudi"
        Me.Chiudi.Size = New System.Drawing.Size(30, 30)
        Me.Chiudi.TabIndex = 99
        Me.Chiudi.UseVisualStyleBackColor = True
        '
        'lTitolo
        '
        Me.lTitolo.Font = New System.Drawing.Font("Arial Rounded MT Bold", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lTitolo.Location = New System.Drawing.Point(3, 1)
        Me.lTitolo.Name = "lTitolo"
        Me.lTitolo.Size = New System.Drawing.Size(354, 36)
        Me.lTitolo.TabIndex = 3
        Me.lTitolo.Text = "Parametri di Rete"
        Me.lTitolo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'la_wait
        '
        Me.la_wait.Font = New System.Drawing.Font("Arial Rounded MT Bold", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.la_wait.ForeColor = System.Drawing.Color.Navy
        Me.la_wait.Location = New System.Drawing.Point(27, 80)
        Me.la_wait.Name = "la_wait"
        Me.la_wait.Size = New System.Drawing.Size(341, 108)
        Me.la_wait.TabIndex = 151
        Me.la_wait.Text = "Caricamento interfaccia ..."
        Me.la_wait.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmDevice_AV_net
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(407, 261)
        Me.Controls.Add(Me.pNet)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDevice_AV_net"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Parametri di Rete"
        Me.pNet.ResumeLayout(False)
        Me.pNet.PerformLayout()
        Me.pan_rete.ResumeLayout(False)
        Me.pan_rete.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents label7 As Label
    Private WithEvents label6 As Label
    Private WithEvents label5 As Label
    Private WithEvents label4 As Label
    Private WithEvents label3 As Label
    Private WithEvents txMAC As TextBox
    Private WithEvents txGate As TextBox
    Private WithEvents txServer As TextBox
    Private WithEvents txMask As TextBox
    Private WithEvents txIP As TextBox
    Private WithEvents setIP As Button
    Private WithEvents setMask As Button
    Private WithEvents setGate As Button
    Private WithEvents setServer As Button
    Private WithEvents setMAC As Button
    Friend WithEvents pNet As Panel
    Friend WithEvents Chiudi As Button
    Friend WithEvents lTitolo As Label
    Private WithEvents Tb_Port As TextBox
    Private WithEvents Bu_SetPort As Button
    Private WithEvents Label1 As Label
    Private WithEvents Button1 As Button
    Friend WithEvents Cb_ConnectionState As ComboBox
    Friend WithEvents la_wait As Label
    Friend WithEvents pan_rete As Panel
End Class
