<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStrutture
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txNome = New System.Windows.Forms.TextBox()
        Me.txIndirizzo = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txCap = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txProv = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txCitta = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txFax = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txTel = New System.Windows.Forms.TextBox()
        Me.labMail = New System.Windows.Forms.Label()
        Me.txMail = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txIva = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.nQuota = New System.Windows.Forms.NumericUpDown()
        Me.StrutLogo = New System.Windows.Forms.Button()
        Me.Annulla = New System.Windows.Forms.Button()
        Me.Salva = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        CType(Me.nQuota, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txNome
        '
        Me.txNome.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txNome.Location = New System.Drawing.Point(89, 9)
        Me.txNome.MaxLength = 200
        Me.txNome.Name = "txNome"
        Me.txNome.Size = New System.Drawing.Size(182, 20)
        Me.txNome.TabIndex = 1
        '
        'txIndirizzo
        '
        Me.txIndirizzo.Location = New System.Drawing.Point(89, 35)
        Me.txIndirizzo.MaxLength = 200
        Me.txIndirizzo.Name = "txIndirizzo"
        Me.txIndirizzo.Size = New System.Drawing.Size(182, 20)
        Me.txIndirizzo.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Nome Struttura"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(38, 38)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(45, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Indirizzo"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(55, 90)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(28, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "CAP"
        '
        'txCap
        '
        Me.txCap.Location = New System.Drawing.Point(89, 87)
        Me.txCap.MaxLength = 10
        Me.txCap.Name = "txCap"
        Me.txCap.Size = New System.Drawing.Size(75, 20)
        Me.txCap.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(174, 90)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(51, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Provincia"
        '
        'txProv
        '
        Me.txProv.Location = New System.Drawing.Point(231, 87)
        Me.txProv.MaxLength = 2
        Me.txProv.Name = "txProv"
        Me.txProv.Size = New System.Drawing.Size(40, 20)
        Me.txProv.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(55, 64)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(28, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Città"
        '
        'txCitta
        '
        Me.txCitta.Location = New System.Drawing.Point(89, 61)
        Me.txCitta.MaxLength = 200
        Me.txCitta.Name = "txCitta"
        Me.txCitta.Size = New System.Drawing.Size(182, 20)
        Me.txCitta.TabIndex = 3
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(171, 116)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(24, 13)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "Fax"
        '
        'txFax
        '
        Me.txFax.Location = New System.Drawing.Point(196, 113)
        Me.txFax.MaxLength = 15
        Me.txFax.Name = "txFax"
        Me.txFax.Size = New System.Drawing.Size(75, 20)
        Me.txFax.TabIndex = 7
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(61, 116)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(22, 13)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Tel"
        '
        'txTel
        '
        Me.txTel.Location = New System.Drawing.Point(89, 113)
        Me.txTel.MaxLength = 15
        Me.txTel.Name = "txTel"
        Me.txTel.Size = New System.Drawing.Size(75, 20)
        Me.txTel.TabIndex = 6
        '
        'labMail
        '
        Me.labMail.AutoSize = True
        Me.labMail.Location = New System.Drawing.Point(51, 142)
        Me.labMail.Name = "labMail"
        Me.labMail.Size = New System.Drawing.Size(32, 13)
        Me.labMail.TabIndex = 16
        Me.labMail.Text = "Email"
        '
        'txMail
        '
        Me.txMail.Location = New System.Drawing.Point(89, 139)
        Me.txMail.MaxLength = 100
        Me.txMail.Name = "txMail"
        Me.txMail.Size = New System.Drawing.Size(182, 20)
        Me.txMail.TabIndex = 8
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(26, 168)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(57, 13)
        Me.Label8.TabIndex = 18
        Me.Label8.Text = "Partita IVA"
        '
        'txIva
        '
        Me.txIva.Location = New System.Drawing.Point(89, 165)
        Me.txIva.MaxLength = 11
        Me.txIva.Name = "txIva"
        Me.txIva.Size = New System.Drawing.Size(93, 20)
        Me.txIva.TabIndex = 9
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(218, 168)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(99, 13)
        Me.Label9.TabIndex = 19
        Me.Label9.Text = "Quota d'iscrizione €"
        '
        'nQuota
        '
        Me.nQuota.DecimalPlaces = 2
        Me.nQuota.Location = New System.Drawing.Point(325, 165)
        Me.nQuota.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.nQuota.Name = "nQuota"
        Me.nQuota.Size = New System.Drawing.Size(62, 20)
        Me.nQuota.TabIndex = 10
        Me.nQuota.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'StrutLogo
        '
        Me.StrutLogo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.StrutLogo.ForeColor = System.Drawing.Color.Black
        Me.StrutLogo.Image = My.Resources.Resources.pictures_4_32x32
        Me.StrutLogo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.StrutLogo.Location = New System.Drawing.Point(12, 203)
        Me.StrutLogo.Name = "StrutLogo"
        Me.StrutLogo.Size = New System.Drawing.Size(92, 38)
        Me.StrutLogo.TabIndex = 90
        Me.StrutLogo.Text = "Carica" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Logo"
        Me.StrutLogo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.StrutLogo.UseVisualStyleBackColor = True
        '
        'Annulla
        '
        Me.Annulla.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Annulla.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Annulla.Image = My.Resources.Resources.button_cancel_16x16
        Me.Annulla.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Annulla.Location = New System.Drawing.Point(330, 203)
        Me.Annulla.Name = "Annulla"
        Me.Annulla.Size = New System.Drawing.Size(60, 39)
        Me.Annulla.TabIndex = 92
        Me.Annulla.Text = "Annulla"
        Me.Annulla.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Annulla.UseVisualStyleBackColor = True
        '
        'Salva
        '
        Me.Salva.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Salva.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Salva.Image = My.Resources.Resources.button_ok_16x16
        Me.Salva.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Salva.Location = New System.Drawing.Point(264, 203)
        Me.Salva.Name = "Salva"
        Me.Salva.Size = New System.Drawing.Size(60, 39)
        Me.Salva.TabIndex = 91
        Me.Salva.Text = "Salva"
        Me.Salva.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Salva.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = My.Resources.Resources.news_sports_128x128
        Me.PictureBox1.Location = New System.Drawing.Point(274, 17)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(128, 128)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 6
        Me.PictureBox1.TabStop = False
        '
        'frmStrutture
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.AliceBlue
        Me.ClientSize = New System.Drawing.Size(403, 253)
        Me.Controls.Add(Me.StrutLogo)
        Me.Controls.Add(Me.Annulla)
        Me.Controls.Add(Me.Salva)
        Me.Controls.Add(Me.nQuota)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txIva)
        Me.Controls.Add(Me.labMail)
        Me.Controls.Add(Me.txMail)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txFax)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txTel)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txCitta)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txProv)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txCap)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txIndirizzo)
        Me.Controls.Add(Me.txNome)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmStrutture"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Informazioni Struttura"
        CType(Me.nQuota, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txNome As TextBox
    Friend WithEvents txIndirizzo As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txCap As TextBox
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txProv As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txCitta As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents txFax As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents txTel As TextBox
    Friend WithEvents labMail As Label
    Friend WithEvents txMail As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents txIva As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents nQuota As NumericUpDown
    Friend WithEvents Annulla As Button
    Friend WithEvents Salva As Button
    Friend WithEvents StrutLogo As Button
End Class
