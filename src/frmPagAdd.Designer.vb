<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPagAdd
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.dPag = New System.Windows.Forms.DateTimePicker()
        Me.cMetodo = New System.Windows.Forms.ComboBox()
        Me.cUser = New System.Windows.Forms.ComboBox()
        Me.cOgg = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txNote = New System.Windows.Forms.TextBox()
        Me.gPagamento = New System.Windows.Forms.GroupBox()
        Me.checkRicevuta = New System.Windows.Forms.CheckBox()
        Me.pRicevuta = New System.Windows.Forms.Panel()
        Me.txNumRic = New System.Windows.Forms.TextBox()
        Me.rRicNumAuto = New System.Windows.Forms.RadioButton()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.rRicNumMan = New System.Windows.Forms.RadioButton()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.nImporto = New System.Windows.Forms.NumericUpDown()
        Me.labPagValuta = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.checkPagati = New System.Windows.Forms.CheckBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Salva = New System.Windows.Forms.Button()
        Me.Bu_Ricevuta_Config = New System.Windows.Forms.Button()
        Me.gPagamento.SuspendLayout()
        Me.pRicevuta.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nImporto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dPag
        '
        Me.dPag.Location = New System.Drawing.Point(6, 40)
        Me.dPag.Name = "dPag"
        Me.dPag.Size = New System.Drawing.Size(195, 20)
        Me.dPag.TabIndex = 1
        '
        'cMetodo
        '
        Me.cMetodo.FormattingEnabled = True
        Me.cMetodo.Items.AddRange(New Object() {"Contanti", "Bancomat", "Carta di Credito", "Bonifico Bancario"})
        Me.cMetodo.Location = New System.Drawing.Point(6, 86)
        Me.cMetodo.Name = "cMetodo"
        Me.cMetodo.Size = New System.Drawing.Size(282, 21)
        Me.cMetodo.TabIndex = 3
        '
        'cUser
        '
        Me.cUser.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cUser.FormattingEnabled = True
        Me.cUser.Location = New System.Drawing.Point(10, 25)
        Me.cUser.Name = "cUser"
        Me.cUser.Size = New System.Drawing.Size(282, 21)
        Me.cUser.TabIndex = 1
        '
        'cOgg
        '
        Me.cOgg.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cOgg.FormattingEnabled = True
        Me.cOgg.Location = New System.Drawing.Point(10, 68)
        Me.cOgg.Name = "cOgg"
        Me.cOgg.Size = New System.Drawing.Size(282, 21)
        Me.cOgg.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(32, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Utente"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(32, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(118, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Oggetto del pagamento"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(30, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Data"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 71)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(43, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Metodo"
        '
        'txNote
        '
        Me.txNote.Location = New System.Drawing.Point(6, 131)
        Me.txNote.MaxLength = 1000
        Me.txNote.Multiline = True
        Me.txNote.Name = "txNote"
        Me.txNote.Size = New System.Drawing.Size(284, 54)
        Me.txNote.TabIndex = 5
        '
        'gPagamento
        '
        Me.gPagamento.Controls.Add(Me.checkRicevuta)
        Me.gPagamento.Controls.Add(Me.pRicevuta)
        Me.gPagamento.Controls.Add(Me.PictureBox3)
        Me.gPagamento.Controls.Add(Me.nImporto)
        Me.gPagamento.Controls.Add(Me.labPagValuta)
        Me.gPagamento.Controls.Add(Me.Label5)
        Me.gPagamento.Controls.Add(Me.Label3)
        Me.gPagamento.Controls.Add(Me.txNote)
        Me.gPagamento.Controls.Add(Me.dPag)
        Me.gPagamento.Controls.Add(Me.Label4)
        Me.gPagamento.Controls.Add(Me.cMetodo)
        Me.gPagamento.Location = New System.Drawing.Point(4, 121)
        Me.gPagamento.Name = "gPagamento"
        Me.gPagamento.Size = New System.Drawing.Size(296, 271)
        Me.gPagamento.TabIndex = 3
        Me.gPagamento.TabStop = False
        Me.gPagamento.Text = "Pagamento"
        '
        'checkRicevuta
        '
        Me.checkRicevuta.AutoSize = True
        Me.checkRicevuta.BackColor = System.Drawing.Color.Transparent
        Me.checkRicevuta.Location = New System.Drawing.Point(13, 247)
        Me.checkRicevuta.Name = "checkRicevuta"
        Me.checkRicevuta.Size = New System.Drawing.Size(170, 17)
        Me.checkRicevuta.TabIndex = 7
        Me.checkRicevuta.Text = "Stampa ricevuta di pagamento"
        Me.checkRicevuta.UseVisualStyleBackColor = False
        '
        'pRicevuta
        '
        Me.pRicevuta.BackColor = System.Drawing.Color.GhostWhite
        Me.pRicevuta.Controls.Add(Me.Bu_Ricevuta_Config)
        Me.pRicevuta.Controls.Add(Me.txNumRic)
        Me.pRicevuta.Controls.Add(Me.rRicNumAuto)
        Me.pRicevuta.Controls.Add(Me.PictureBox4)
        Me.pRicevuta.Controls.Add(Me.rRicNumMan)
        Me.pRicevuta.Location = New System.Drawing.Point(6, 194)
        Me.pRicevuta.Name = "pRicevuta"
        Me.pRicevuta.Size = New System.Drawing.Size(284, 46)
        Me.pRicevuta.TabIndex = 104
        '
        'txNumRic
        '
        Me.txNumRic.Enabled = False
        Me.txNumRic.Location = New System.Drawing.Point(160, 21)
        Me.txNumRic.MaxLength = 10
        Me.txNumRic.Name = "txNumRic"
        Me.txNumRic.Size = New System.Drawing.Size(76, 20)
        Me.txNumRic.TabIndex = 11
        '
        'rRicNumAuto
        '
        Me.rRicNumAuto.AutoSize = True
        Me.rRicNumAuto.Checked = True
        Me.rRicNumAuto.Location = New System.Drawing.Point(48, 3)
        Me.rRicNumAuto.Name = "rRicNumAuto"
        Me.rRicNumAuto.Size = New System.Drawing.Size(183, 17)
        Me.rRicNumAuto.TabIndex = 9
        Me.rRicNumAuto.TabStop = True
        Me.rRicNumAuto.Text = "Numerazione ricevuta automatica"
        Me.rRicNumAuto.UseVisualStyleBackColor = True
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = Global.velriDex.My.Resources.Resources.Printer_Fax_24x24
        Me.PictureBox4.Location = New System.Drawing.Point(12, 10)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox4.TabIndex = 5
        Me.PictureBox4.TabStop = False
        '
        'rRicNumMan
        '
        Me.rRicNumMan.AutoSize = True
        Me.rRicNumMan.Location = New System.Drawing.Point(48, 23)
        Me.rRicNumMan.Name = "rRicNumMan"
        Me.rRicNumMan.Size = New System.Drawing.Size(109, 17)
        Me.rRicNumMan.TabIndex = 10
        Me.rRicNumMan.TabStop = True
        Me.rRicNumMan.Text = "Ricevuta numero:"
        Me.rRicNumMan.UseVisualStyleBackColor = True
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = Global.velriDex.My.Resources.Resources.money_c_16x16
        Me.PictureBox3.Location = New System.Drawing.Point(208, 41)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox3.TabIndex = 103
        Me.PictureBox3.TabStop = False
        '
        'nImporto
        '
        Me.nImporto.DecimalPlaces = 2
        Me.nImporto.Location = New System.Drawing.Point(226, 40)
        Me.nImporto.Maximum = New Decimal(New Integer() {999999, 0, 0, 131072})
        Me.nImporto.Name = "nImporto"
        Me.nImporto.Size = New System.Drawing.Size(62, 20)
        Me.nImporto.TabIndex = 2
        Me.nImporto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'labPagValuta
        '
        Me.labPagValuta.AutoSize = True
        Me.labPagValuta.Location = New System.Drawing.Point(224, 25)
        Me.labPagValuta.Name = "labPagValuta"
        Me.labPagValuta.Size = New System.Drawing.Size(51, 13)
        Me.labPagValuta.TabIndex = 100
        Me.labPagValuta.Tag = "Importo "
        Me.labPagValuta.Text = "Importo €"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 116)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(30, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Note"
        '
        'checkPagati
        '
        Me.checkPagati.AutoSize = True
        Me.checkPagati.BackColor = System.Drawing.Color.Transparent
        Me.checkPagati.Location = New System.Drawing.Point(13, 91)
        Me.checkPagati.Name = "checkPagati"
        Me.checkPagati.Size = New System.Drawing.Size(142, 17)
        Me.checkPagati.TabIndex = 100
        Me.checkPagati.Text = "Mostra oggetti già pagati"
        Me.checkPagati.UseVisualStyleBackColor = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = Global.velriDex.My.Resources.Resources.eplanner_16x16
        Me.PictureBox2.Location = New System.Drawing.Point(10, 52)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 102
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = Global.velriDex.My.Resources.Resources.male_sharp_16x16
        Me.PictureBox1.Location = New System.Drawing.Point(10, 9)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 101
        Me.PictureBox1.TabStop = False
        '
        'Salva
        '
        Me.Salva.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Salva.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Salva.Image = Global.velriDex.My.Resources.Resources.filesaveas_32x32
        Me.Salva.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Salva.Location = New System.Drawing.Point(65, 408)
        Me.Salva.Name = "Salva"
        Me.Salva.Size = New System.Drawing.Size(173, 43)
        Me.Salva.TabIndex = 99
        Me.Salva.Text = "   Registra!"
        Me.Salva.UseVisualStyleBackColor = True
        '
        'Bu_Ricevuta_Config
        '
        Me.Bu_Ricevuta_Config.BackgroundImage = Global.velriDex.My.Resources.Resources.configuration_settings_3_64x64
        Me.Bu_Ricevuta_Config.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Bu_Ricevuta_Config.Location = New System.Drawing.Point(241, 4)
        Me.Bu_Ricevuta_Config.Name = "Bu_Ricevuta_Config"
        Me.Bu_Ricevuta_Config.Size = New System.Drawing.Size(38, 38)
        Me.Bu_Ricevuta_Config.TabIndex = 12
        Me.Bu_Ricevuta_Config.UseVisualStyleBackColor = True
        '
        'frmPagAdd
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(303, 460)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.checkPagati)
        Me.Controls.Add(Me.gPagamento)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Salva)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cOgg)
        Me.Controls.Add(Me.cUser)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPagAdd"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Registra Pagamento"
        Me.gPagamento.ResumeLayout(False)
        Me.gPagamento.PerformLayout()
        Me.pRicevuta.ResumeLayout(False)
        Me.pRicevuta.PerformLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nImporto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dPag As System.Windows.Forms.DateTimePicker
    Friend WithEvents cMetodo As System.Windows.Forms.ComboBox
    Friend WithEvents cUser As System.Windows.Forms.ComboBox
    Friend WithEvents cOgg As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txNote As System.Windows.Forms.TextBox
    Friend WithEvents gPagamento As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Salva As System.Windows.Forms.Button
    Friend WithEvents checkPagati As System.Windows.Forms.CheckBox
    Friend WithEvents nImporto As System.Windows.Forms.NumericUpDown
    Friend WithEvents labPagValuta As System.Windows.Forms.Label
    Friend WithEvents checkRicevuta As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents txNumRic As System.Windows.Forms.TextBox
    Friend WithEvents rRicNumMan As System.Windows.Forms.RadioButton
    Friend WithEvents rRicNumAuto As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents pRicevuta As System.Windows.Forms.Panel
    Friend WithEvents Bu_Ricevuta_Config As System.Windows.Forms.Button
End Class
