<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettings))
        Me.groupPopUp = New System.Windows.Forms.GroupBox()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.nPopupDurata = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.nPopupRitardo = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ckPopUp_term = New System.Windows.Forms.CheckBox()
        Me.ckPopUp_cert = New System.Windows.Forms.CheckBox()
        Me.ckPopUp_iscr = New System.Windows.Forms.CheckBox()
        Me.ckPopUp_Abb = New System.Windows.Forms.CheckBox()
        Me.ckPopUp_Nome = New System.Windows.Forms.CheckBox()
        Me.ckPopUp_abilita = New System.Windows.Forms.CheckBox()
        Me.tSettings = New System.Windows.Forms.TabControl()
        Me.tPopUp = New System.Windows.Forms.TabPage()
        Me.tScreen = New System.Windows.Forms.TabPage()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ckScreen_abilita = New System.Windows.Forms.CheckBox()
        Me.groupScreen = New System.Windows.Forms.GroupBox()
        Me.pColor = New System.Windows.Forms.PictureBox()
        Me.ckScreen_logo = New System.Windows.Forms.CheckBox()
        Me.lColorHelp = New System.Windows.Forms.LinkLabel()
        Me.ckScreen_Foto = New System.Windows.Forms.CheckBox()
        Me.lColorErr = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txScreenCustom = New System.Windows.Forms.TextBox()
        Me.txColor = New System.Windows.Forms.TextBox()
        Me.ckScreen_custom = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cScreen_lettore = New System.Windows.Forms.ComboBox()
        Me.txScreenMsgUser = New System.Windows.Forms.TextBox()
        Me.nScreenDelay = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ckScreen_cert = New System.Windows.Forms.CheckBox()
        Me.ckScreen_iscr = New System.Windows.Forms.CheckBox()
        Me.ckScreen_abb = New System.Windows.Forms.CheckBox()
        Me.ckScreen_msgNome = New System.Windows.Forms.CheckBox()
        Me.tOrari = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.gOrariChiusure = New System.Windows.Forms.GroupBox()
        Me.ckOrDom = New System.Windows.Forms.CheckBox()
        Me.ckOrSab = New System.Windows.Forms.CheckBox()
        Me.ckOrVen = New System.Windows.Forms.CheckBox()
        Me.ckOrLun = New System.Windows.Forms.CheckBox()
        Me.ckOrGio = New System.Windows.Forms.CheckBox()
        Me.ckOrMar = New System.Windows.Forms.CheckBox()
        Me.ckOrMer = New System.Windows.Forms.CheckBox()
        Me.pOrariBG = New System.Windows.Forms.PictureBox()
        Me.lSera = New System.Windows.Forms.Label()
        Me.lPom = New System.Windows.Forms.Label()
        Me.lMat = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.dChiusura = New System.Windows.Forms.DateTimePicker()
        Me.dSera = New System.Windows.Forms.DateTimePicker()
        Me.dPom = New System.Windows.Forms.DateTimePicker()
        Me.dMat = New System.Windows.Forms.DateTimePicker()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Annulla = New System.Windows.Forms.Button()
        Me.Salva = New System.Windows.Forms.Button()
        Me.tRicevuta = New System.Windows.Forms.TabPage()
        Me.Rb_ricevute_continue = New System.Windows.Forms.RadioButton()
        Me.Rb_ricevute_annuali = New System.Windows.Forms.RadioButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.groupPopUp.SuspendLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nPopupDurata, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nPopupRitardo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tSettings.SuspendLayout()
        Me.tPopUp.SuspendLayout()
        Me.tScreen.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupScreen.SuspendLayout()
        CType(Me.pColor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nScreenDelay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tOrari.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.gOrariChiusure.SuspendLayout()
        CType(Me.pOrariBG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tRicevuta.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'groupPopUp
        '
        Me.groupPopUp.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.groupPopUp.Controls.Add(Me.PictureBox5)
        Me.groupPopUp.Controls.Add(Me.nPopupDurata)
        Me.groupPopUp.Controls.Add(Me.Label2)
        Me.groupPopUp.Controls.Add(Me.nPopupRitardo)
        Me.groupPopUp.Controls.Add(Me.Label1)
        Me.groupPopUp.Controls.Add(Me.ckPopUp_term)
        Me.groupPopUp.Controls.Add(Me.ckPopUp_cert)
        Me.groupPopUp.Controls.Add(Me.ckPopUp_iscr)
        Me.groupPopUp.Controls.Add(Me.ckPopUp_Abb)
        Me.groupPopUp.Controls.Add(Me.ckPopUp_Nome)
        Me.groupPopUp.Location = New System.Drawing.Point(6, 32)
        Me.groupPopUp.Name = "groupPopUp"
        Me.groupPopUp.Size = New System.Drawing.Size(376, 218)
        Me.groupPopUp.TabIndex = 2
        Me.groupPopUp.TabStop = False
        Me.groupPopUp.Text = "Contenuto Pop-Up"
        '
        'PictureBox5
        '
        Me.PictureBox5.BackgroundImage = CType(resources.GetObject("PictureBox5.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox5.Location = New System.Drawing.Point(216, 16)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(150, 65)
        Me.PictureBox5.TabIndex = 10
        Me.PictureBox5.TabStop = False
        '
        'nPopupDurata
        '
        Me.nPopupDurata.Location = New System.Drawing.Point(125, 185)
        Me.nPopupDurata.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.nPopupDurata.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nPopupDurata.Name = "nPopupDurata"
        Me.nPopupDurata.Size = New System.Drawing.Size(43, 20)
        Me.nPopupDurata.TabIndex = 9
        Me.nPopupDurata.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nPopupDurata.Value = New Decimal(New Integer() {4, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 187)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Durata Pop-Up (sec)"
        '
        'nPopupRitardo
        '
        Me.nPopupRitardo.Location = New System.Drawing.Point(125, 160)
        Me.nPopupRitardo.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.nPopupRitardo.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nPopupRitardo.Name = "nPopupRitardo"
        Me.nPopupRitardo.Size = New System.Drawing.Size(43, 20)
        Me.nPopupRitardo.TabIndex = 7
        Me.nPopupRitardo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nPopupRitardo.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 162)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(110, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Ritardo massimo (sec)"
        '
        'ckPopUp_term
        '
        Me.ckPopUp_term.AutoSize = True
        Me.ckPopUp_term.Checked = True
        Me.ckPopUp_term.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckPopUp_term.Location = New System.Drawing.Point(12, 104)
        Me.ckPopUp_term.Name = "ckPopUp_term"
        Me.ckPopUp_term.Size = New System.Drawing.Size(154, 17)
        Me.ckPopUp_term.TabIndex = 6
        Me.ckPopUp_term.Text = "Mostra terminale d'accesso"
        Me.ckPopUp_term.UseVisualStyleBackColor = True
        '
        'ckPopUp_cert
        '
        Me.ckPopUp_cert.AutoSize = True
        Me.ckPopUp_cert.Checked = True
        Me.ckPopUp_cert.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckPopUp_cert.Location = New System.Drawing.Point(12, 84)
        Me.ckPopUp_cert.Name = "ckPopUp_cert"
        Me.ckPopUp_cert.Size = New System.Drawing.Size(149, 17)
        Me.ckPopUp_cert.TabIndex = 5
        Me.ckPopUp_cert.Text = "Mostra stato certificazione"
        Me.ckPopUp_cert.UseVisualStyleBackColor = True
        '
        'ckPopUp_iscr
        '
        Me.ckPopUp_iscr.AutoSize = True
        Me.ckPopUp_iscr.Checked = True
        Me.ckPopUp_iscr.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckPopUp_iscr.Location = New System.Drawing.Point(12, 64)
        Me.ckPopUp_iscr.Name = "ckPopUp_iscr"
        Me.ckPopUp_iscr.Size = New System.Drawing.Size(130, 17)
        Me.ckPopUp_iscr.TabIndex = 4
        Me.ckPopUp_iscr.Text = "Mostra stato iscrizione"
        Me.ckPopUp_iscr.UseVisualStyleBackColor = True
        '
        'ckPopUp_Abb
        '
        Me.ckPopUp_Abb.AutoSize = True
        Me.ckPopUp_Abb.Checked = True
        Me.ckPopUp_Abb.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckPopUp_Abb.Location = New System.Drawing.Point(12, 44)
        Me.ckPopUp_Abb.Name = "ckPopUp_Abb"
        Me.ckPopUp_Abb.Size = New System.Drawing.Size(146, 17)
        Me.ckPopUp_Abb.TabIndex = 3
        Me.ckPopUp_Abb.Text = "Mostra dati abbonamento"
        Me.ckPopUp_Abb.UseVisualStyleBackColor = True
        '
        'ckPopUp_Nome
        '
        Me.ckPopUp_Nome.AutoSize = True
        Me.ckPopUp_Nome.Checked = True
        Me.ckPopUp_Nome.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckPopUp_Nome.Location = New System.Drawing.Point(12, 24)
        Me.ckPopUp_Nome.Name = "ckPopUp_Nome"
        Me.ckPopUp_Nome.Size = New System.Drawing.Size(133, 17)
        Me.ckPopUp_Nome.TabIndex = 2
        Me.ckPopUp_Nome.Text = "Mostra nome completo"
        Me.ckPopUp_Nome.UseVisualStyleBackColor = True
        '
        'ckPopUp_abilita
        '
        Me.ckPopUp_abilita.AutoSize = True
        Me.ckPopUp_abilita.Checked = True
        Me.ckPopUp_abilita.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckPopUp_abilita.Location = New System.Drawing.Point(18, 9)
        Me.ckPopUp_abilita.Name = "ckPopUp_abilita"
        Me.ckPopUp_abilita.Size = New System.Drawing.Size(93, 17)
        Me.ckPopUp_abilita.TabIndex = 1
        Me.ckPopUp_abilita.Text = "Abilita Pop-Up"
        Me.ckPopUp_abilita.UseVisualStyleBackColor = True
        '
        'tSettings
        '
        Me.tSettings.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tSettings.Controls.Add(Me.tPopUp)
        Me.tSettings.Controls.Add(Me.tScreen)
        Me.tSettings.Controls.Add(Me.tOrari)
        Me.tSettings.Controls.Add(Me.tRicevuta)
        Me.tSettings.Location = New System.Drawing.Point(2, 4)
        Me.tSettings.Name = "tSettings"
        Me.tSettings.SelectedIndex = 0
        Me.tSettings.Size = New System.Drawing.Size(396, 283)
        Me.tSettings.TabIndex = 1
        '
        'tPopUp
        '
        Me.tPopUp.Controls.Add(Me.ckPopUp_abilita)
        Me.tPopUp.Controls.Add(Me.groupPopUp)
        Me.tPopUp.Location = New System.Drawing.Point(4, 22)
        Me.tPopUp.Name = "tPopUp"
        Me.tPopUp.Padding = New System.Windows.Forms.Padding(3)
        Me.tPopUp.Size = New System.Drawing.Size(388, 257)
        Me.tPopUp.TabIndex = 0
        Me.tPopUp.Text = "Finestra Pop-Up"
        Me.tPopUp.UseVisualStyleBackColor = True
        '
        'tScreen
        '
        Me.tScreen.Controls.Add(Me.PictureBox1)
        Me.tScreen.Controls.Add(Me.ckScreen_abilita)
        Me.tScreen.Controls.Add(Me.groupScreen)
        Me.tScreen.Location = New System.Drawing.Point(4, 22)
        Me.tScreen.Name = "tScreen"
        Me.tScreen.Padding = New System.Windows.Forms.Padding(3)
        Me.tScreen.Size = New System.Drawing.Size(388, 257)
        Me.tScreen.TabIndex = 1
        Me.tScreen.Text = "Schermo Secondario"
        Me.tScreen.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.tv_5_32x32
        Me.PictureBox1.Location = New System.Drawing.Point(350, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 20
        Me.PictureBox1.TabStop = False
        '
        'ckScreen_abilita
        '
        Me.ckScreen_abilita.AutoSize = True
        Me.ckScreen_abilita.Checked = True
        Me.ckScreen_abilita.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckScreen_abilita.Location = New System.Drawing.Point(18, 9)
        Me.ckScreen_abilita.Name = "ckScreen_abilita"
        Me.ckScreen_abilita.Size = New System.Drawing.Size(156, 17)
        Me.ckScreen_abilita.TabIndex = 1
        Me.ckScreen_abilita.Text = "Abilita Schermo Secondario"
        Me.ckScreen_abilita.UseVisualStyleBackColor = True
        '
        'groupScreen
        '
        Me.groupScreen.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.groupScreen.Controls.Add(Me.pColor)
        Me.groupScreen.Controls.Add(Me.ckScreen_logo)
        Me.groupScreen.Controls.Add(Me.lColorHelp)
        Me.groupScreen.Controls.Add(Me.ckScreen_Foto)
        Me.groupScreen.Controls.Add(Me.lColorErr)
        Me.groupScreen.Controls.Add(Me.Label5)
        Me.groupScreen.Controls.Add(Me.txScreenCustom)
        Me.groupScreen.Controls.Add(Me.txColor)
        Me.groupScreen.Controls.Add(Me.ckScreen_custom)
        Me.groupScreen.Controls.Add(Me.Label4)
        Me.groupScreen.Controls.Add(Me.cScreen_lettore)
        Me.groupScreen.Controls.Add(Me.txScreenMsgUser)
        Me.groupScreen.Controls.Add(Me.nScreenDelay)
        Me.groupScreen.Controls.Add(Me.Label3)
        Me.groupScreen.Controls.Add(Me.ckScreen_cert)
        Me.groupScreen.Controls.Add(Me.ckScreen_iscr)
        Me.groupScreen.Controls.Add(Me.ckScreen_abb)
        Me.groupScreen.Controls.Add(Me.ckScreen_msgNome)
        Me.groupScreen.Location = New System.Drawing.Point(6, 32)
        Me.groupScreen.Name = "groupScreen"
        Me.groupScreen.Size = New System.Drawing.Size(376, 218)
        Me.groupScreen.TabIndex = 2
        Me.groupScreen.TabStop = False
        Me.groupScreen.Text = "Contenuto Schermo Secondario"
        '
        'pColor
        '
        Me.pColor.BackColor = System.Drawing.Color.White
        Me.pColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pColor.Location = New System.Drawing.Point(300, 131)
        Me.pColor.Name = "pColor"
        Me.pColor.Size = New System.Drawing.Size(18, 18)
        Me.pColor.TabIndex = 107
        Me.pColor.TabStop = False
        '
        'ckScreen_logo
        '
        Me.ckScreen_logo.AutoSize = True
        Me.ckScreen_logo.Checked = True
        Me.ckScreen_logo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckScreen_logo.Location = New System.Drawing.Point(12, 132)
        Me.ckScreen_logo.Name = "ckScreen_logo"
        Me.ckScreen_logo.Size = New System.Drawing.Size(229, 17)
        Me.ckScreen_logo.TabIndex = 102
        Me.ckScreen_logo.Text = "Usa logo personalizzato, colore di sfondo #"
        Me.ckScreen_logo.UseVisualStyleBackColor = True
        '
        'lColorHelp
        '
        Me.lColorHelp.AutoSize = True
        Me.lColorHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lColorHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lColorHelp.Location = New System.Drawing.Point(324, 133)
        Me.lColorHelp.Name = "lColorHelp"
        Me.lColorHelp.Size = New System.Drawing.Size(33, 13)
        Me.lColorHelp.TabIndex = 106
        Me.lColorHelp.TabStop = True
        Me.lColorHelp.Text = "Colori"
        Me.lColorHelp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ckScreen_Foto
        '
        Me.ckScreen_Foto.AutoSize = True
        Me.ckScreen_Foto.Location = New System.Drawing.Point(197, 64)
        Me.ckScreen_Foto.Name = "ckScreen_Foto"
        Me.ckScreen_Foto.Size = New System.Drawing.Size(134, 17)
        Me.ckScreen_Foto.TabIndex = 15
        Me.ckScreen_Foto.Text = "Mostra Foto (nascosto)"
        Me.ckScreen_Foto.UseVisualStyleBackColor = True
        Me.ckScreen_Foto.Visible = False
        '
        'lColorErr
        '
        Me.lColorErr.AutoSize = True
        Me.lColorErr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lColorErr.ForeColor = System.Drawing.Color.DarkRed
        Me.lColorErr.Location = New System.Drawing.Point(241, 150)
        Me.lColorErr.Name = "lColorErr"
        Me.lColorErr.Size = New System.Drawing.Size(127, 13)
        Me.lColorErr.TabIndex = 105
        Me.lColorErr.Text = "colore inserito non valido!"
        Me.lColorErr.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Indigo
        Me.Label5.Location = New System.Drawing.Point(195, 43)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(167, 12)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "*usare le sigle: <nome> <cognome> <n>"
        '
        'txScreenCustom
        '
        Me.txScreenCustom.Enabled = False
        Me.txScreenCustom.Location = New System.Drawing.Point(197, 102)
        Me.txScreenCustom.MaxLength = 100
        Me.txScreenCustom.Name = "txScreenCustom"
        Me.txScreenCustom.Size = New System.Drawing.Size(163, 20)
        Me.txScreenCustom.TabIndex = 18
        '
        'txColor
        '
        Me.txColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txColor.Location = New System.Drawing.Point(241, 130)
        Me.txColor.MaxLength = 6
        Me.txColor.Name = "txColor"
        Me.txColor.Size = New System.Drawing.Size(55, 20)
        Me.txColor.TabIndex = 102
        Me.txColor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ckScreen_custom
        '
        Me.ckScreen_custom.AutoSize = True
        Me.ckScreen_custom.Location = New System.Drawing.Point(12, 104)
        Me.ckScreen_custom.Name = "ckScreen_custom"
        Me.ckScreen_custom.Size = New System.Drawing.Size(184, 17)
        Me.ckScreen_custom.TabIndex = 17
        Me.ckScreen_custom.Text = "Mostra messaggio personalizzato:"
        Me.ckScreen_custom.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(9, 167)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(91, 13)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Lettore principale:"
        '
        'cScreen_lettore
        '
        Me.cScreen_lettore.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cScreen_lettore.FormattingEnabled = True
        Me.cScreen_lettore.Location = New System.Drawing.Point(12, 183)
        Me.cScreen_lettore.Name = "cScreen_lettore"
        Me.cScreen_lettore.Size = New System.Drawing.Size(183, 21)
        Me.cScreen_lettore.TabIndex = 21
        '
        'txScreenMsgUser
        '
        Me.txScreenMsgUser.Location = New System.Drawing.Point(197, 22)
        Me.txScreenMsgUser.MaxLength = 50
        Me.txScreenMsgUser.Name = "txScreenMsgUser"
        Me.txScreenMsgUser.Size = New System.Drawing.Size(163, 20)
        Me.txScreenMsgUser.TabIndex = 12
        Me.txScreenMsgUser.Text = "Ciao, <nome>!"
        '
        'nScreenDelay
        '
        Me.nScreenDelay.Location = New System.Drawing.Point(316, 183)
        Me.nScreenDelay.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.nScreenDelay.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nScreenDelay.Name = "nScreenDelay"
        Me.nScreenDelay.Size = New System.Drawing.Size(43, 20)
        Me.nScreenDelay.TabIndex = 22
        Me.nScreenDelay.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nScreenDelay.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(215, 186)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(99, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Durata avviso (sec)"
        '
        'ckScreen_cert
        '
        Me.ckScreen_cert.AutoSize = True
        Me.ckScreen_cert.Checked = True
        Me.ckScreen_cert.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckScreen_cert.Location = New System.Drawing.Point(12, 84)
        Me.ckScreen_cert.Name = "ckScreen_cert"
        Me.ckScreen_cert.Size = New System.Drawing.Size(149, 17)
        Me.ckScreen_cert.TabIndex = 16
        Me.ckScreen_cert.Text = "Mostra stato certificazione"
        Me.ckScreen_cert.UseVisualStyleBackColor = True
        '
        'ckScreen_iscr
        '
        Me.ckScreen_iscr.AutoSize = True
        Me.ckScreen_iscr.Checked = True
        Me.ckScreen_iscr.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckScreen_iscr.Location = New System.Drawing.Point(12, 64)
        Me.ckScreen_iscr.Name = "ckScreen_iscr"
        Me.ckScreen_iscr.Size = New System.Drawing.Size(130, 17)
        Me.ckScreen_iscr.TabIndex = 14
        Me.ckScreen_iscr.Text = "Mostra stato iscrizione"
        Me.ckScreen_iscr.UseVisualStyleBackColor = True
        '
        'ckScreen_abb
        '
        Me.ckScreen_abb.AutoSize = True
        Me.ckScreen_abb.Checked = True
        Me.ckScreen_abb.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckScreen_abb.Location = New System.Drawing.Point(12, 44)
        Me.ckScreen_abb.Name = "ckScreen_abb"
        Me.ckScreen_abb.Size = New System.Drawing.Size(146, 17)
        Me.ckScreen_abb.TabIndex = 13
        Me.ckScreen_abb.Text = "Mostra dati abbonamento"
        Me.ckScreen_abb.UseVisualStyleBackColor = True
        '
        'ckScreen_msgNome
        '
        Me.ckScreen_msgNome.AutoSize = True
        Me.ckScreen_msgNome.Checked = True
        Me.ckScreen_msgNome.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckScreen_msgNome.Location = New System.Drawing.Point(12, 24)
        Me.ckScreen_msgNome.Name = "ckScreen_msgNome"
        Me.ckScreen_msgNome.Size = New System.Drawing.Size(183, 17)
        Me.ckScreen_msgNome.TabIndex = 11
        Me.ckScreen_msgNome.Text = "Mostra messaggio di benvenuto:*"
        Me.ckScreen_msgNome.UseVisualStyleBackColor = True
        '
        'tOrari
        '
        Me.tOrari.Controls.Add(Me.GroupBox1)
        Me.tOrari.Location = New System.Drawing.Point(4, 22)
        Me.tOrari.Name = "tOrari"
        Me.tOrari.Padding = New System.Windows.Forms.Padding(3)
        Me.tOrari.Size = New System.Drawing.Size(388, 257)
        Me.tOrari.TabIndex = 2
        Me.tOrari.Text = "Fasce Orarie"
        Me.tOrari.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.gOrariChiusure)
        Me.GroupBox1.Controls.Add(Me.pOrariBG)
        Me.GroupBox1.Controls.Add(Me.lSera)
        Me.GroupBox1.Controls.Add(Me.lPom)
        Me.GroupBox1.Controls.Add(Me.lMat)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.dChiusura)
        Me.GroupBox1.Controls.Add(Me.dSera)
        Me.GroupBox1.Controls.Add(Me.dPom)
        Me.GroupBox1.Controls.Add(Me.dMat)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(6, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(374, 242)
        Me.GroupBox1.TabIndex = 94
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Impostazioni Fasce Orarie"
        '
        'gOrariChiusure
        '
        Me.gOrariChiusure.Controls.Add(Me.ckOrDom)
        Me.gOrariChiusure.Controls.Add(Me.ckOrSab)
        Me.gOrariChiusure.Controls.Add(Me.ckOrVen)
        Me.gOrariChiusure.Controls.Add(Me.ckOrLun)
        Me.gOrariChiusure.Controls.Add(Me.ckOrGio)
        Me.gOrariChiusure.Controls.Add(Me.ckOrMar)
        Me.gOrariChiusure.Controls.Add(Me.ckOrMer)
        Me.gOrariChiusure.Location = New System.Drawing.Point(6, 173)
        Me.gOrariChiusure.Name = "gOrariChiusure"
        Me.gOrariChiusure.Size = New System.Drawing.Size(268, 61)
        Me.gOrariChiusure.TabIndex = 20
        Me.gOrariChiusure.TabStop = False
        Me.gOrariChiusure.Text = "Giorni di Chiusura:"
        '
        'ckOrDom
        '
        Me.ckOrDom.AutoSize = True
        Me.ckOrDom.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ckOrDom.Location = New System.Drawing.Point(225, 18)
        Me.ckOrDom.Name = "ckOrDom"
        Me.ckOrDom.Size = New System.Drawing.Size(38, 33)
        Me.ckOrDom.TabIndex = 7
        Me.ckOrDom.Text = "Dom"
        Me.ckOrDom.UseVisualStyleBackColor = True
        '
        'ckOrSab
        '
        Me.ckOrSab.AutoSize = True
        Me.ckOrSab.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ckOrSab.Location = New System.Drawing.Point(190, 18)
        Me.ckOrSab.Name = "ckOrSab"
        Me.ckOrSab.Size = New System.Drawing.Size(33, 33)
        Me.ckOrSab.TabIndex = 6
        Me.ckOrSab.Text = "Sab"
        Me.ckOrSab.UseVisualStyleBackColor = True
        '
        'ckOrVen
        '
        Me.ckOrVen.AutoSize = True
        Me.ckOrVen.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ckOrVen.Location = New System.Drawing.Point(154, 18)
        Me.ckOrVen.Name = "ckOrVen"
        Me.ckOrVen.Size = New System.Drawing.Size(32, 33)
        Me.ckOrVen.TabIndex = 5
        Me.ckOrVen.Text = "Ven"
        Me.ckOrVen.UseVisualStyleBackColor = True
        '
        'ckOrLun
        '
        Me.ckOrLun.AutoSize = True
        Me.ckOrLun.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ckOrLun.Location = New System.Drawing.Point(5, 18)
        Me.ckOrLun.Name = "ckOrLun"
        Me.ckOrLun.Size = New System.Drawing.Size(32, 33)
        Me.ckOrLun.TabIndex = 1
        Me.ckOrLun.Text = "Lun"
        Me.ckOrLun.UseVisualStyleBackColor = True
        '
        'ckOrGio
        '
        Me.ckOrGio.AutoSize = True
        Me.ckOrGio.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ckOrGio.Location = New System.Drawing.Point(121, 18)
        Me.ckOrGio.Name = "ckOrGio"
        Me.ckOrGio.Size = New System.Drawing.Size(30, 33)
        Me.ckOrGio.TabIndex = 4
        Me.ckOrGio.Text = "Gio"
        Me.ckOrGio.UseVisualStyleBackColor = True
        '
        'ckOrMar
        '
        Me.ckOrMar.AutoSize = True
        Me.ckOrMar.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ckOrMar.Location = New System.Drawing.Point(42, 18)
        Me.ckOrMar.Name = "ckOrMar"
        Me.ckOrMar.Size = New System.Drawing.Size(33, 33)
        Me.ckOrMar.TabIndex = 2
        Me.ckOrMar.Text = "Mar"
        Me.ckOrMar.UseVisualStyleBackColor = True
        '
        'ckOrMer
        '
        Me.ckOrMer.AutoSize = True
        Me.ckOrMer.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ckOrMer.Location = New System.Drawing.Point(81, 18)
        Me.ckOrMer.Name = "ckOrMer"
        Me.ckOrMer.Size = New System.Drawing.Size(33, 33)
        Me.ckOrMer.TabIndex = 3
        Me.ckOrMer.Text = "Mer"
        Me.ckOrMer.UseVisualStyleBackColor = True
        '
        'pOrariBG
        '
        Me.pOrariBG.Image = My.Resources.Resources.clock_22_64x64
        Me.pOrariBG.Location = New System.Drawing.Point(300, 168)
        Me.pOrariBG.Name = "pOrariBG"
        Me.pOrariBG.Size = New System.Drawing.Size(64, 64)
        Me.pOrariBG.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pOrariBG.TabIndex = 14
        Me.pOrariBG.TabStop = False
        '
        'lSera
        '
        Me.lSera.AutoSize = True
        Me.lSera.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lSera.Location = New System.Drawing.Point(283, 94)
        Me.lSera.Name = "lSera"
        Me.lSera.Size = New System.Drawing.Size(13, 16)
        Me.lSera.TabIndex = 13
        Me.lSera.Text = "-"
        '
        'lPom
        '
        Me.lPom.AutoSize = True
        Me.lPom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lPom.Location = New System.Drawing.Point(283, 67)
        Me.lPom.Name = "lPom"
        Me.lPom.Size = New System.Drawing.Size(13, 16)
        Me.lPom.TabIndex = 12
        Me.lPom.Text = "-"
        '
        'lMat
        '
        Me.lMat.AutoSize = True
        Me.lMat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lMat.Location = New System.Drawing.Point(283, 40)
        Me.lMat.Name = "lMat"
        Me.lMat.Size = New System.Drawing.Size(13, 16)
        Me.lMat.TabIndex = 11
        Me.lMat.Text = "-"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Navy
        Me.Label16.Location = New System.Drawing.Point(236, 94)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(41, 16)
        Me.Label16.TabIndex = 10
        Me.Label16.Text = "Sera"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Indigo
        Me.Label15.Location = New System.Drawing.Point(189, 67)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(88, 16)
        Me.Label15.TabIndex = 9
        Me.Label15.Text = "Pomeriggio"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.DarkCyan
        Me.Label14.Location = New System.Drawing.Point(219, 40)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(58, 16)
        Me.Label14.TabIndex = 8
        Me.Label14.Text = "Mattino"
        '
        'dChiusura
        '
        Me.dChiusura.CustomFormat = "HH:mm"
        Me.dChiusura.Enabled = False
        Me.dChiusura.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dChiusura.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dChiusura.Location = New System.Drawing.Point(118, 104)
        Me.dChiusura.MaxDate = New Date(2999, 12, 31, 23, 59, 0, 0)
        Me.dChiusura.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dChiusura.Name = "dChiusura"
        Me.dChiusura.ShowUpDown = True
        Me.dChiusura.Size = New System.Drawing.Size(57, 21)
        Me.dChiusura.TabIndex = 7
        Me.dChiusura.Value = New Date(2001, 1, 1, 22, 0, 0, 0)
        '
        'dSera
        '
        Me.dSera.CustomFormat = "HH:mm"
        Me.dSera.Enabled = False
        Me.dSera.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dSera.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dSera.Location = New System.Drawing.Point(118, 79)
        Me.dSera.MaxDate = New Date(2999, 12, 31, 23, 59, 0, 0)
        Me.dSera.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dSera.Name = "dSera"
        Me.dSera.ShowUpDown = True
        Me.dSera.Size = New System.Drawing.Size(57, 21)
        Me.dSera.TabIndex = 6
        Me.dSera.Value = New Date(2001, 1, 1, 17, 0, 0, 0)
        '
        'dPom
        '
        Me.dPom.CustomFormat = "HH:mm"
        Me.dPom.Enabled = False
        Me.dPom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dPom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dPom.Location = New System.Drawing.Point(118, 54)
        Me.dPom.MaxDate = New Date(2999, 12, 31, 23, 59, 0, 0)
        Me.dPom.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dPom.Name = "dPom"
        Me.dPom.ShowUpDown = True
        Me.dPom.Size = New System.Drawing.Size(57, 21)
        Me.dPom.TabIndex = 5
        Me.dPom.Value = New Date(2001, 1, 1, 12, 0, 0, 0)
        '
        'dMat
        '
        Me.dMat.CustomFormat = "HH:mm"
        Me.dMat.Enabled = False
        Me.dMat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dMat.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dMat.Location = New System.Drawing.Point(118, 29)
        Me.dMat.MaxDate = New Date(2999, 12, 31, 23, 59, 0, 0)
        Me.dMat.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dMat.Name = "dMat"
        Me.dMat.ShowUpDown = True
        Me.dMat.Size = New System.Drawing.Size(57, 21)
        Me.dMat.TabIndex = 4
        Me.dMat.Value = New Date(2001, 1, 1, 8, 0, 0, 0)
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(53, 106)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(59, 15)
        Me.Label13.TabIndex = 3
        Me.Label13.Text = "Chiusura:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(46, 81)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(66, 15)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "Inizio sera:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(7, 56)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(105, 15)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "Inizio pomeriggio:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(29, 31)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(83, 15)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Inizio mattino:"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.configuration_settings_3_64x64
        Me.PictureBox2.Location = New System.Drawing.Point(406, 213)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(64, 64)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 101
        Me.PictureBox2.TabStop = False
        '
        'Annulla
        '
        Me.Annulla.Image = My.Resources.Resources.button_cancel_3_32x32
        Me.Annulla.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Annulla.Location = New System.Drawing.Point(404, 104)
        Me.Annulla.Name = "Annulla"
        Me.Annulla.Size = New System.Drawing.Size(70, 60)
        Me.Annulla.TabIndex = 100
        Me.Annulla.Text = "Annulla"
        Me.Annulla.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Annulla.UseVisualStyleBackColor = True
        '
        'Salva
        '
        Me.Salva.Image = My.Resources.Resources.button_ok_2_32x32
        Me.Salva.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Salva.Location = New System.Drawing.Point(404, 34)
        Me.Salva.Name = "Salva"
        Me.Salva.Size = New System.Drawing.Size(70, 60)
        Me.Salva.TabIndex = 99
        Me.Salva.Text = "Salva"
        Me.Salva.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Salva.UseVisualStyleBackColor = True
        '
        'tRicevuta
        '
        Me.tRicevuta.Controls.Add(Me.PictureBox3)
        Me.tRicevuta.Controls.Add(Me.Panel1)
        Me.tRicevuta.Location = New System.Drawing.Point(4, 22)
        Me.tRicevuta.Name = "tRicevuta"
        Me.tRicevuta.Padding = New System.Windows.Forms.Padding(3)
        Me.tRicevuta.Size = New System.Drawing.Size(388, 257)
        Me.tRicevuta.TabIndex = 3
        Me.tRicevuta.Text = "Ricevuta"
        Me.tRicevuta.UseVisualStyleBackColor = True
        '
        'Rb_ricevute_continue
        '
        Me.Rb_ricevute_continue.AutoSize = True
        Me.Rb_ricevute_continue.Location = New System.Drawing.Point(3, 3)
        Me.Rb_ricevute_continue.Name = "Rb_ricevute_continue"
        Me.Rb_ricevute_continue.Size = New System.Drawing.Size(229, 17)
        Me.Rb_ricevute_continue.TabIndex = 0
        Me.Rb_ricevute_continue.TabStop = True
        Me.Rb_ricevute_continue.Text = "Usa numerazione incrementale CONTINUA"
        Me.Rb_ricevute_continue.UseVisualStyleBackColor = True
        '
        'Rb_ricevute_annuali
        '
        Me.Rb_ricevute_annuali.AutoSize = True
        Me.Rb_ricevute_annuali.Location = New System.Drawing.Point(3, 26)
        Me.Rb_ricevute_annuali.Name = "Rb_ricevute_annuali"
        Me.Rb_ricevute_annuali.Size = New System.Drawing.Size(224, 17)
        Me.Rb_ricevute_annuali.TabIndex = 1
        Me.Rb_ricevute_annuali.TabStop = True
        Me.Rb_ricevute_annuali.Text = "Usa numerazione incrementale ANNUALE"
        Me.Rb_ricevute_annuali.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Rb_ricevute_continue)
        Me.Panel1.Controls.Add(Me.Rb_ricevute_annuali)
        Me.Panel1.Location = New System.Drawing.Point(6, 8)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(265, 47)
        Me.Panel1.TabIndex = 2
        '
        'PictureBox3
        '
        Me.PictureBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox3.Image = My.Resources.Resources.money_8_32x32
        Me.PictureBox3.Location = New System.Drawing.Point(350, 218)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox3.TabIndex = 3
        Me.PictureBox3.TabStop = False
        '
        'frmSettings
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(480, 288)
        Me.ControlBox = False
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.tSettings)
        Me.Controls.Add(Me.Annulla)
        Me.Controls.Add(Me.Salva)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSettings"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Impostazioni"
        Me.groupPopUp.ResumeLayout(False)
        Me.groupPopUp.PerformLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nPopupDurata, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nPopupRitardo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tSettings.ResumeLayout(False)
        Me.tPopUp.ResumeLayout(False)
        Me.tPopUp.PerformLayout()
        Me.tScreen.ResumeLayout(False)
        Me.tScreen.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupScreen.ResumeLayout(False)
        Me.groupScreen.PerformLayout()
        CType(Me.pColor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nScreenDelay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tOrari.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.gOrariChiusure.ResumeLayout(False)
        Me.gOrariChiusure.PerformLayout()
        CType(Me.pOrariBG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tRicevuta.ResumeLayout(False)
        Me.tRicevuta.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents groupPopUp As System.Windows.Forms.GroupBox
    Friend WithEvents ckPopUp_term As System.Windows.Forms.CheckBox
    Friend WithEvents ckPopUp_cert As System.Windows.Forms.CheckBox
    Friend WithEvents ckPopUp_iscr As System.Windows.Forms.CheckBox
    Friend WithEvents ckPopUp_Abb As System.Windows.Forms.CheckBox
    Friend WithEvents ckPopUp_Nome As System.Windows.Forms.CheckBox
    Friend WithEvents ckPopUp_abilita As System.Windows.Forms.CheckBox
    Friend WithEvents Salva As System.Windows.Forms.Button
    Friend WithEvents Annulla As System.Windows.Forms.Button
    Friend WithEvents nPopupRitardo As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents nPopupDurata As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tSettings As System.Windows.Forms.TabControl
    Friend WithEvents tPopUp As System.Windows.Forms.TabPage
    Friend WithEvents tScreen As System.Windows.Forms.TabPage
    Friend WithEvents ckScreen_abilita As System.Windows.Forms.CheckBox
    Friend WithEvents groupScreen As System.Windows.Forms.GroupBox
    Friend WithEvents txScreenMsgUser As System.Windows.Forms.TextBox
    Friend WithEvents nScreenDelay As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ckScreen_cert As System.Windows.Forms.CheckBox
    Friend WithEvents ckScreen_iscr As System.Windows.Forms.CheckBox
    Friend WithEvents ckScreen_abb As System.Windows.Forms.CheckBox
    Friend WithEvents ckScreen_msgNome As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cScreen_lettore As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txScreenCustom As System.Windows.Forms.TextBox
    Friend WithEvents ckScreen_custom As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents ckScreen_Foto As System.Windows.Forms.CheckBox
    Friend WithEvents lColorHelp As System.Windows.Forms.LinkLabel
    Friend WithEvents lColorErr As System.Windows.Forms.Label
    Friend WithEvents txColor As System.Windows.Forms.TextBox
    Friend WithEvents ckScreen_logo As System.Windows.Forms.CheckBox
    Friend WithEvents pColor As System.Windows.Forms.PictureBox
    Friend WithEvents tOrari As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lSera As System.Windows.Forms.Label
    Friend WithEvents lPom As System.Windows.Forms.Label
    Friend WithEvents lMat As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents dChiusura As System.Windows.Forms.DateTimePicker
    Friend WithEvents dSera As System.Windows.Forms.DateTimePicker
    Friend WithEvents dPom As System.Windows.Forms.DateTimePicker
    Friend WithEvents dMat As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents pOrariBG As System.Windows.Forms.PictureBox
    Friend WithEvents gOrariChiusure As System.Windows.Forms.GroupBox
    Friend WithEvents ckOrDom As System.Windows.Forms.CheckBox
    Friend WithEvents ckOrSab As System.Windows.Forms.CheckBox
    Friend WithEvents ckOrVen As System.Windows.Forms.CheckBox
    Friend WithEvents ckOrLun As System.Windows.Forms.CheckBox
    Friend WithEvents ckOrGio As System.Windows.Forms.CheckBox
    Friend WithEvents ckOrMar As System.Windows.Forms.CheckBox
    Friend WithEvents ckOrMer As System.Windows.Forms.CheckBox
    Friend WithEvents tRicevuta As System.Windows.Forms.TabPage
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Rb_ricevute_continue As System.Windows.Forms.RadioButton
    Friend WithEvents Rb_ricevute_annuali As System.Windows.Forms.RadioButton

End Class
