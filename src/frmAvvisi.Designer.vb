<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAvvisi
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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tabAvvisi = New System.Windows.Forms.TabControl()
        Me.tabAbb = New System.Windows.Forms.TabPage()
        Me.groupAbbonamenti = New System.Windows.Forms.GroupBox()
        Me.nScadAbbIn = New System.Windows.Forms.NumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ckAbbDataScad = New System.Windows.Forms.CheckBox()
        Me.nScadAbb = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.rAbbOrdData = New System.Windows.Forms.RadioButton()
        Me.rAbbOrdNome = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.UndoAbb = New System.Windows.Forms.Button()
        Me.OkAbb = New System.Windows.Forms.Button()
        Me.ckAbb = New System.Windows.Forms.CheckBox()
        Me.tabIscr = New System.Windows.Forms.TabPage()
        Me.ckIscrBlocca = New System.Windows.Forms.CheckBox()
        Me.groupIscr = New System.Windows.Forms.GroupBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ckIscrDataScad = New System.Windows.Forms.CheckBox()
        Me.nScadIscr = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.rIscrOrdData = New System.Windows.Forms.RadioButton()
        Me.rIscrOrdNome = New System.Windows.Forms.RadioButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.UndoIscr = New System.Windows.Forms.Button()
        Me.OkIscr = New System.Windows.Forms.Button()
        Me.ckIscr = New System.Windows.Forms.CheckBox()
        Me.tabCert = New System.Windows.Forms.TabPage()
        Me.ckCertBlocca = New System.Windows.Forms.CheckBox()
        Me.groupCert = New System.Windows.Forms.GroupBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.ckCertDataScad = New System.Windows.Forms.CheckBox()
        Me.nScadCert = New System.Windows.Forms.NumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.rCertOrdData = New System.Windows.Forms.RadioButton()
        Me.rCertOrdNome = New System.Windows.Forms.RadioButton()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.UndoCert = New System.Windows.Forms.Button()
        Me.OkCert = New System.Windows.Forms.Button()
        Me.ckCert = New System.Windows.Forms.CheckBox()
        Me.tabPag = New System.Windows.Forms.TabPage()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.fwVal = New System.Windows.Forms.FlowLayoutPanel()
        Me.rVal_euro = New System.Windows.Forms.RadioButton()
        Me.rVal_dollaro = New System.Windows.Forms.RadioButton()
        Me.rVal_sterlina = New System.Windows.Forms.RadioButton()
        Me.rVal_franco = New System.Windows.Forms.RadioButton()
        Me.UndoPag = New System.Windows.Forms.Button()
        Me.OkPag = New System.Windows.Forms.Button()
        Me.ckPag = New System.Windows.Forms.CheckBox()
        Me.tabAvvisi.SuspendLayout()
        Me.tabAbb.SuspendLayout()
        Me.groupAbbonamenti.SuspendLayout()
        CType(Me.nScadAbbIn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nScadAbb, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabIscr.SuspendLayout()
        Me.groupIscr.SuspendLayout()
        CType(Me.nScadIscr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabCert.SuspendLayout()
        Me.groupCert.SuspendLayout()
        CType(Me.nScadCert, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPag.SuspendLayout()
        Me.fwVal.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabAvvisi
        '
        Me.tabAvvisi.Controls.Add(Me.tabAbb)
        Me.tabAvvisi.Controls.Add(Me.tabIscr)
        Me.tabAvvisi.Controls.Add(Me.tabCert)
        Me.tabAvvisi.Controls.Add(Me.tabPag)
        Me.tabAvvisi.Location = New System.Drawing.Point(0, 0)
        Me.tabAvvisi.Name = "tabAvvisi"
        Me.tabAvvisi.SelectedIndex = 0
        Me.tabAvvisi.Size = New System.Drawing.Size(388, 226)
        Me.tabAvvisi.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tabAvvisi.TabIndex = 0
        '
        'tabAbb
        '
        Me.tabAbb.Controls.Add(Me.groupAbbonamenti)
        Me.tabAbb.Controls.Add(Me.UndoAbb)
        Me.tabAbb.Controls.Add(Me.OkAbb)
        Me.tabAbb.Controls.Add(Me.ckAbb)
        Me.tabAbb.Location = New System.Drawing.Point(4, 22)
        Me.tabAbb.Name = "tabAbb"
        Me.tabAbb.Padding = New System.Windows.Forms.Padding(3)
        Me.tabAbb.Size = New System.Drawing.Size(380, 200)
        Me.tabAbb.TabIndex = 0
        Me.tabAbb.Text = "Abbonamenti"
        Me.tabAbb.UseVisualStyleBackColor = True
        '
        'groupAbbonamenti
        '
        Me.groupAbbonamenti.Controls.Add(Me.nScadAbbIn)
        Me.groupAbbonamenti.Controls.Add(Me.Label7)
        Me.groupAbbonamenti.Controls.Add(Me.ckAbbDataScad)
        Me.groupAbbonamenti.Controls.Add(Me.nScadAbb)
        Me.groupAbbonamenti.Controls.Add(Me.Label2)
        Me.groupAbbonamenti.Controls.Add(Me.rAbbOrdData)
        Me.groupAbbonamenti.Controls.Add(Me.rAbbOrdNome)
        Me.groupAbbonamenti.Controls.Add(Me.Label1)
        Me.groupAbbonamenti.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.groupAbbonamenti.ForeColor = System.Drawing.Color.Navy
        Me.groupAbbonamenti.Location = New System.Drawing.Point(10, 34)
        Me.groupAbbonamenti.Name = "groupAbbonamenti"
        Me.groupAbbonamenti.Size = New System.Drawing.Size(360, 112)
        Me.groupAbbonamenti.TabIndex = 3
        Me.groupAbbonamenti.TabStop = False
        Me.groupAbbonamenti.Text = "ABBONAMENTI IN SCADENZA"
        '
        'nScadAbbIn
        '
        Me.nScadAbbIn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nScadAbbIn.ForeColor = System.Drawing.Color.Black
        Me.nScadAbbIn.Location = New System.Drawing.Point(309, 59)
        Me.nScadAbbIn.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.nScadAbbIn.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nScadAbbIn.Name = "nScadAbbIn"
        Me.nScadAbbIn.Size = New System.Drawing.Size(46, 20)
        Me.nScadAbbIn.TabIndex = 5
        Me.nScadAbbIn.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nScadAbbIn.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(262, 62)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(48, 13)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "(ingressi)"
        '
        'ckAbbDataScad
        '
        Me.ckAbbDataScad.AutoSize = True
        Me.ckAbbDataScad.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckAbbDataScad.ForeColor = System.Drawing.Color.Black
        Me.ckAbbDataScad.Location = New System.Drawing.Point(20, 83)
        Me.ckAbbDataScad.Name = "ckAbbDataScad"
        Me.ckAbbDataScad.Size = New System.Drawing.Size(222, 17)
        Me.ckAbbDataScad.TabIndex = 6
        Me.ckAbbDataScad.Text = "Mostra data di scadenza e ingressi residui"
        Me.ckAbbDataScad.UseVisualStyleBackColor = True
        '
        'nScadAbb
        '
        Me.nScadAbb.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nScadAbb.ForeColor = System.Drawing.Color.Black
        Me.nScadAbb.Location = New System.Drawing.Point(209, 59)
        Me.nScadAbb.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.nScadAbb.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nScadAbb.Name = "nScadAbb"
        Me.nScadAbb.Size = New System.Drawing.Size(48, 20)
        Me.nScadAbb.TabIndex = 4
        Me.nScadAbb.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nScadAbb.Value = New Decimal(New Integer() {15, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(17, 62)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(186, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Avviso scadenza con anticipo: (giorni)"
        '
        'rAbbOrdData
        '
        Me.rAbbOrdData.AutoSize = True
        Me.rAbbOrdData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rAbbOrdData.ForeColor = System.Drawing.Color.Black
        Me.rAbbOrdData.Location = New System.Drawing.Point(110, 36)
        Me.rAbbOrdData.Name = "rAbbOrdData"
        Me.rAbbOrdData.Size = New System.Drawing.Size(106, 17)
        Me.rAbbOrdData.TabIndex = 2
        Me.rAbbOrdData.TabStop = True
        Me.rAbbOrdData.Text = "data di scadenza"
        Me.rAbbOrdData.UseVisualStyleBackColor = True
        '
        'rAbbOrdNome
        '
        Me.rAbbOrdNome.AutoSize = True
        Me.rAbbOrdNome.Checked = True
        Me.rAbbOrdNome.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rAbbOrdNome.ForeColor = System.Drawing.Color.Black
        Me.rAbbOrdNome.Location = New System.Drawing.Point(28, 36)
        Me.rAbbOrdNome.Name = "rAbbOrdNome"
        Me.rAbbOrdNome.Size = New System.Drawing.Size(71, 17)
        Me.rAbbOrdNome.TabIndex = 1
        Me.rAbbOrdNome.TabStop = True
        Me.rAbbOrdNome.Text = "alfabetico"
        Me.rAbbOrdNome.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(17, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Ordinamento:"
        '
        'UndoAbb
        '
        Me.UndoAbb.Image = My.Resources.Resources.button_cancel_3_32x32
        Me.UndoAbb.Location = New System.Drawing.Point(331, 152)
        Me.UndoAbb.Name = "UndoAbb"
        Me.UndoAbb.Size = New System.Drawing.Size(39, 39)
        Me.UndoAbb.TabIndex = 100
        Me.UndoAbb.UseVisualStyleBackColor = True
        '
        'OkAbb
        '
        Me.OkAbb.Image = My.Resources.Resources.button_ok_2_32x32
        Me.OkAbb.Location = New System.Drawing.Point(286, 152)
        Me.OkAbb.Name = "OkAbb"
        Me.OkAbb.Size = New System.Drawing.Size(39, 39)
        Me.OkAbb.TabIndex = 99
        Me.OkAbb.UseVisualStyleBackColor = True
        '
        'ckAbb
        '
        Me.ckAbb.AutoSize = True
        Me.ckAbb.BackColor = System.Drawing.Color.Transparent
        Me.ckAbb.Checked = True
        Me.ckAbb.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckAbb.Location = New System.Drawing.Point(25, 13)
        Me.ckAbb.Name = "ckAbb"
        Me.ckAbb.Size = New System.Drawing.Size(84, 17)
        Me.ckAbb.TabIndex = 1
        Me.ckAbb.Text = "Abilita avvisi"
        Me.ckAbb.UseVisualStyleBackColor = False
        '
        'tabIscr
        '
        Me.tabIscr.Controls.Add(Me.ckIscrBlocca)
        Me.tabIscr.Controls.Add(Me.groupIscr)
        Me.tabIscr.Controls.Add(Me.UndoIscr)
        Me.tabIscr.Controls.Add(Me.OkIscr)
        Me.tabIscr.Controls.Add(Me.ckIscr)
        Me.tabIscr.Location = New System.Drawing.Point(4, 22)
        Me.tabIscr.Name = "tabIscr"
        Me.tabIscr.Padding = New System.Windows.Forms.Padding(3)
        Me.tabIscr.Size = New System.Drawing.Size(380, 200)
        Me.tabIscr.TabIndex = 1
        Me.tabIscr.Text = "Iscrizioni"
        Me.tabIscr.UseVisualStyleBackColor = True
        '
        'ckIscrBlocca
        '
        Me.ckIscrBlocca.AutoSize = True
        Me.ckIscrBlocca.Location = New System.Drawing.Point(120, 13)
        Me.ckIscrBlocca.Name = "ckIscrBlocca"
        Me.ckIscrBlocca.Size = New System.Drawing.Size(192, 17)
        Me.ckIscrBlocca.TabIndex = 2
        Me.ckIscrBlocca.Text = "Iscrizione obbligatoria per l'accesso"
        Me.ckIscrBlocca.UseVisualStyleBackColor = True
        '
        'groupIscr
        '
        Me.groupIscr.Controls.Add(Me.Label10)
        Me.groupIscr.Controls.Add(Me.Label9)
        Me.groupIscr.Controls.Add(Me.Panel2)
        Me.groupIscr.Controls.Add(Me.Panel1)
        Me.groupIscr.Controls.Add(Me.ckIscrDataScad)
        Me.groupIscr.Controls.Add(Me.nScadIscr)
        Me.groupIscr.Controls.Add(Me.Label3)
        Me.groupIscr.Controls.Add(Me.rIscrOrdData)
        Me.groupIscr.Controls.Add(Me.rIscrOrdNome)
        Me.groupIscr.Controls.Add(Me.Label4)
        Me.groupIscr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.groupIscr.ForeColor = System.Drawing.Color.DarkMagenta
        Me.groupIscr.Location = New System.Drawing.Point(10, 34)
        Me.groupIscr.Name = "groupIscr"
        Me.groupIscr.Size = New System.Drawing.Size(360, 112)
        Me.groupIscr.TabIndex = 4
        Me.groupIscr.TabStop = False
        Me.groupIscr.Text = "SCADENZE ISCRIZIONI"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(290, 33)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(45, 13)
        Me.Label10.TabIndex = 16
        Me.Label10.Text = "scaduto"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(290, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(64, 13)
        Me.Label9.TabIndex = 15
        Me.Label9.Text = "in scadenza"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.SaddleBrown
        Me.Panel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel2.ForeColor = System.Drawing.Color.Black
        Me.Panel2.Location = New System.Drawing.Point(275, 16)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(14, 14)
        Me.Panel2.TabIndex = 14
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Crimson
        Me.Panel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel1.ForeColor = System.Drawing.Color.Black
        Me.Panel1.Location = New System.Drawing.Point(275, 34)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(14, 14)
        Me.Panel1.TabIndex = 13
        '
        'ckIscrDataScad
        '
        Me.ckIscrDataScad.AutoSize = True
        Me.ckIscrDataScad.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckIscrDataScad.ForeColor = System.Drawing.Color.Black
        Me.ckIscrDataScad.Location = New System.Drawing.Point(20, 83)
        Me.ckIscrDataScad.Name = "ckIscrDataScad"
        Me.ckIscrDataScad.Size = New System.Drawing.Size(142, 17)
        Me.ckIscrDataScad.TabIndex = 5
        Me.ckIscrDataScad.Text = "Mostra data di scadenza"
        Me.ckIscrDataScad.UseVisualStyleBackColor = True
        '
        'nScadIscr
        '
        Me.nScadIscr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nScadIscr.ForeColor = System.Drawing.Color.Black
        Me.nScadIscr.Location = New System.Drawing.Point(209, 59)
        Me.nScadIscr.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.nScadIscr.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nScadIscr.Name = "nScadIscr"
        Me.nScadIscr.Size = New System.Drawing.Size(48, 20)
        Me.nScadIscr.TabIndex = 4
        Me.nScadIscr.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nScadIscr.Value = New Decimal(New Integer() {15, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(17, 62)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(186, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Avviso scadenza con anticipo: (giorni)"
        '
        'rIscrOrdData
        '
        Me.rIscrOrdData.AutoSize = True
        Me.rIscrOrdData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rIscrOrdData.ForeColor = System.Drawing.Color.Black
        Me.rIscrOrdData.Location = New System.Drawing.Point(110, 36)
        Me.rIscrOrdData.Name = "rIscrOrdData"
        Me.rIscrOrdData.Size = New System.Drawing.Size(106, 17)
        Me.rIscrOrdData.TabIndex = 2
        Me.rIscrOrdData.TabStop = True
        Me.rIscrOrdData.Text = "data di scadenza"
        Me.rIscrOrdData.UseVisualStyleBackColor = True
        '
        'rIscrOrdNome
        '
        Me.rIscrOrdNome.AutoSize = True
        Me.rIscrOrdNome.Checked = True
        Me.rIscrOrdNome.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rIscrOrdNome.ForeColor = System.Drawing.Color.Black
        Me.rIscrOrdNome.Location = New System.Drawing.Point(28, 36)
        Me.rIscrOrdNome.Name = "rIscrOrdNome"
        Me.rIscrOrdNome.Size = New System.Drawing.Size(71, 17)
        Me.rIscrOrdNome.TabIndex = 1
        Me.rIscrOrdNome.TabStop = True
        Me.rIscrOrdNome.Text = "alfabetico"
        Me.rIscrOrdNome.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(17, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(70, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Ordinamento:"
        '
        'UndoIscr
        '
        Me.UndoIscr.Image = My.Resources.Resources.button_cancel_3_32x32
        Me.UndoIscr.Location = New System.Drawing.Point(331, 152)
        Me.UndoIscr.Name = "UndoIscr"
        Me.UndoIscr.Size = New System.Drawing.Size(39, 39)
        Me.UndoIscr.TabIndex = 100
        Me.UndoIscr.UseVisualStyleBackColor = True
        '
        'OkIscr
        '
        Me.OkIscr.Image = My.Resources.Resources.button_ok_2_32x32
        Me.OkIscr.Location = New System.Drawing.Point(286, 152)
        Me.OkIscr.Name = "OkIscr"
        Me.OkIscr.Size = New System.Drawing.Size(39, 39)
        Me.OkIscr.TabIndex = 99
        Me.OkIscr.UseVisualStyleBackColor = True
        '
        'ckIscr
        '
        Me.ckIscr.AutoSize = True
        Me.ckIscr.BackColor = System.Drawing.Color.Transparent
        Me.ckIscr.Checked = True
        Me.ckIscr.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckIscr.Location = New System.Drawing.Point(25, 13)
        Me.ckIscr.Name = "ckIscr"
        Me.ckIscr.Size = New System.Drawing.Size(84, 17)
        Me.ckIscr.TabIndex = 1
        Me.ckIscr.Text = "Abilita avvisi"
        Me.ckIscr.UseVisualStyleBackColor = False
        '
        'tabCert
        '
        Me.tabCert.Controls.Add(Me.ckCertBlocca)
        Me.tabCert.Controls.Add(Me.groupCert)
        Me.tabCert.Controls.Add(Me.UndoCert)
        Me.tabCert.Controls.Add(Me.OkCert)
        Me.tabCert.Controls.Add(Me.ckCert)
        Me.tabCert.Location = New System.Drawing.Point(4, 22)
        Me.tabCert.Name = "tabCert"
        Me.tabCert.Padding = New System.Windows.Forms.Padding(3)
        Me.tabCert.Size = New System.Drawing.Size(380, 200)
        Me.tabCert.TabIndex = 2
        Me.tabCert.Text = "Certificati"
        Me.tabCert.UseVisualStyleBackColor = True
        '
        'ckCertBlocca
        '
        Me.ckCertBlocca.AutoSize = True
        Me.ckCertBlocca.Location = New System.Drawing.Point(120, 13)
        Me.ckCertBlocca.Name = "ckCertBlocca"
        Me.ckCertBlocca.Size = New System.Drawing.Size(211, 17)
        Me.ckCertBlocca.TabIndex = 2
        Me.ckCertBlocca.Text = "Certificazione obbligatoria per l'accesso"
        Me.ckCertBlocca.UseVisualStyleBackColor = True
        '
        'groupCert
        '
        Me.groupCert.Controls.Add(Me.Label11)
        Me.groupCert.Controls.Add(Me.Label12)
        Me.groupCert.Controls.Add(Me.Panel3)
        Me.groupCert.Controls.Add(Me.Panel4)
        Me.groupCert.Controls.Add(Me.ckCertDataScad)
        Me.groupCert.Controls.Add(Me.nScadCert)
        Me.groupCert.Controls.Add(Me.Label5)
        Me.groupCert.Controls.Add(Me.rCertOrdData)
        Me.groupCert.Controls.Add(Me.rCertOrdNome)
        Me.groupCert.Controls.Add(Me.Label6)
        Me.groupCert.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.groupCert.ForeColor = System.Drawing.Color.DarkRed
        Me.groupCert.Location = New System.Drawing.Point(10, 34)
        Me.groupCert.Name = "groupCert"
        Me.groupCert.Size = New System.Drawing.Size(360, 112)
        Me.groupCert.TabIndex = 4
        Me.groupCert.TabStop = False
        Me.groupCert.Text = "SCADENZE CERTIFICAZIONI"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(290, 33)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(45, 13)
        Me.Label11.TabIndex = 16
        Me.Label11.Text = "scaduto"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(290, 16)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(64, 13)
        Me.Label12.TabIndex = 15
        Me.Label12.Text = "in scadenza"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.SaddleBrown
        Me.Panel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel3.ForeColor = System.Drawing.Color.Black
        Me.Panel3.Location = New System.Drawing.Point(275, 16)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(14, 14)
        Me.Panel3.TabIndex = 14
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Crimson
        Me.Panel4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel4.ForeColor = System.Drawing.Color.Black
        Me.Panel4.Location = New System.Drawing.Point(275, 34)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(14, 14)
        Me.Panel4.TabIndex = 13
        '
        'ckCertDataScad
        '
        Me.ckCertDataScad.AutoSize = True
        Me.ckCertDataScad.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckCertDataScad.ForeColor = System.Drawing.Color.Black
        Me.ckCertDataScad.Location = New System.Drawing.Point(20, 83)
        Me.ckCertDataScad.Name = "ckCertDataScad"
        Me.ckCertDataScad.Size = New System.Drawing.Size(142, 17)
        Me.ckCertDataScad.TabIndex = 4
        Me.ckCertDataScad.Text = "Mostra data di scadenza"
        Me.ckCertDataScad.UseVisualStyleBackColor = True
        '
        'nScadCert
        '
        Me.nScadCert.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nScadCert.ForeColor = System.Drawing.Color.Black
        Me.nScadCert.Location = New System.Drawing.Point(209, 59)
        Me.nScadCert.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.nScadCert.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nScadCert.Name = "nScadCert"
        Me.nScadCert.Size = New System.Drawing.Size(48, 20)
        Me.nScadCert.TabIndex = 3
        Me.nScadCert.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nScadCert.Value = New Decimal(New Integer() {15, 0, 0, 0})
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(17, 62)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(186, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Avviso scadenza con anticipo: (giorni)"
        '
        'rCertOrdData
        '
        Me.rCertOrdData.AutoSize = True
        Me.rCertOrdData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rCertOrdData.ForeColor = System.Drawing.Color.Black
        Me.rCertOrdData.Location = New System.Drawing.Point(110, 36)
        Me.rCertOrdData.Name = "rCertOrdData"
        Me.rCertOrdData.Size = New System.Drawing.Size(106, 17)
        Me.rCertOrdData.TabIndex = 2
        Me.rCertOrdData.TabStop = True
        Me.rCertOrdData.Text = "data di scadenza"
        Me.rCertOrdData.UseVisualStyleBackColor = True
        '
        'rCertOrdNome
        '
        Me.rCertOrdNome.AutoSize = True
        Me.rCertOrdNome.Checked = True
        Me.rCertOrdNome.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rCertOrdNome.ForeColor = System.Drawing.Color.Black
        Me.rCertOrdNome.Location = New System.Drawing.Point(28, 36)
        Me.rCertOrdNome.Name = "rCertOrdNome"
        Me.rCertOrdNome.Size = New System.Drawing.Size(71, 17)
        Me.rCertOrdNome.TabIndex = 1
        Me.rCertOrdNome.TabStop = True
        Me.rCertOrdNome.Text = "alfabetico"
        Me.rCertOrdNome.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(17, 20)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(70, 13)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "Ordinamento:"
        '
        'UndoCert
        '
        Me.UndoCert.Image = My.Resources.Resources.button_cancel_3_32x32
        Me.UndoCert.Location = New System.Drawing.Point(331, 152)
        Me.UndoCert.Name = "UndoCert"
        Me.UndoCert.Size = New System.Drawing.Size(39, 39)
        Me.UndoCert.TabIndex = 100
        Me.UndoCert.UseVisualStyleBackColor = True
        '
        'OkCert
        '
        Me.OkCert.Image = My.Resources.Resources.button_ok_2_32x32
        Me.OkCert.Location = New System.Drawing.Point(286, 152)
        Me.OkCert.Name = "OkCert"
        Me.OkCert.Size = New System.Drawing.Size(39, 39)
        Me.OkCert.TabIndex = 99
        Me.OkCert.UseVisualStyleBackColor = True
        '
        'ckCert
        '
        Me.ckCert.AutoSize = True
        Me.ckCert.BackColor = System.Drawing.Color.Transparent
        Me.ckCert.Checked = True
        Me.ckCert.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckCert.Location = New System.Drawing.Point(25, 13)
        Me.ckCert.Name = "ckCert"
        Me.ckCert.Size = New System.Drawing.Size(84, 17)
        Me.ckCert.TabIndex = 1
        Me.ckCert.Text = "Abilita avvisi"
        Me.ckCert.UseVisualStyleBackColor = False
        '
        'tabPag
        '
        Me.tabPag.Controls.Add(Me.Label8)
        Me.tabPag.Controls.Add(Me.fwVal)
        Me.tabPag.Controls.Add(Me.UndoPag)
        Me.tabPag.Controls.Add(Me.OkPag)
        Me.tabPag.Controls.Add(Me.ckPag)
        Me.tabPag.Location = New System.Drawing.Point(4, 22)
        Me.tabPag.Name = "tabPag"
        Me.tabPag.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPag.Size = New System.Drawing.Size(380, 200)
        Me.tabPag.TabIndex = 3
        Me.tabPag.Text = "Pagamenti"
        Me.tabPag.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(22, 53)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(79, 13)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Imposta valuta:"
        '
        'fwVal
        '
        Me.fwVal.Controls.Add(Me.rVal_euro)
        Me.fwVal.Controls.Add(Me.rVal_dollaro)
        Me.fwVal.Controls.Add(Me.rVal_sterlina)
        Me.fwVal.Controls.Add(Me.rVal_franco)
        Me.fwVal.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fwVal.Location = New System.Drawing.Point(34, 69)
        Me.fwVal.Name = "fwVal"
        Me.fwVal.Size = New System.Drawing.Size(336, 55)
        Me.fwVal.TabIndex = 2
        '
        'rVal_euro
        '
        Me.rVal_euro.AutoSize = True
        Me.rVal_euro.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rVal_euro.Location = New System.Drawing.Point(3, 3)
        Me.rVal_euro.Name = "rVal_euro"
        Me.rVal_euro.Size = New System.Drawing.Size(33, 20)
        Me.rVal_euro.TabIndex = 1
        Me.rVal_euro.TabStop = True
        Me.rVal_euro.Text = "€"
        Me.rVal_euro.UseVisualStyleBackColor = True
        '
        'rVal_dollaro
        '
        Me.rVal_dollaro.AutoSize = True
        Me.rVal_dollaro.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rVal_dollaro.Location = New System.Drawing.Point(42, 3)
        Me.rVal_dollaro.Name = "rVal_dollaro"
        Me.rVal_dollaro.Size = New System.Drawing.Size(33, 20)
        Me.rVal_dollaro.TabIndex = 2
        Me.rVal_dollaro.TabStop = True
        Me.rVal_dollaro.Text = "$"
        Me.rVal_dollaro.UseVisualStyleBackColor = True
        '
        'rVal_sterlina
        '
        Me.rVal_sterlina.AutoSize = True
        Me.rVal_sterlina.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rVal_sterlina.Location = New System.Drawing.Point(81, 3)
        Me.rVal_sterlina.Name = "rVal_sterlina"
        Me.rVal_sterlina.Size = New System.Drawing.Size(33, 20)
        Me.rVal_sterlina.TabIndex = 3
        Me.rVal_sterlina.TabStop = True
        Me.rVal_sterlina.Text = "£"
        Me.rVal_sterlina.UseVisualStyleBackColor = True
        '
        'rVal_franco
        '
        Me.rVal_franco.AutoSize = True
        Me.rVal_franco.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rVal_franco.Location = New System.Drawing.Point(120, 3)
        Me.rVal_franco.Name = "rVal_franco"
        Me.rVal_franco.Size = New System.Drawing.Size(38, 20)
        Me.rVal_franco.TabIndex = 4
        Me.rVal_franco.TabStop = True
        Me.rVal_franco.Text = "Fr"
        Me.rVal_franco.UseVisualStyleBackColor = True
        '
        'UndoPag
        '
        Me.UndoPag.Image = My.Resources.Resources.button_cancel_3_32x32
        Me.UndoPag.Location = New System.Drawing.Point(331, 152)
        Me.UndoPag.Name = "UndoPag"
        Me.UndoPag.Size = New System.Drawing.Size(39, 39)
        Me.UndoPag.TabIndex = 100
        Me.UndoPag.UseVisualStyleBackColor = True
        '
        'OkPag
        '
        Me.OkPag.Image = My.Resources.Resources.button_ok_2_32x32
        Me.OkPag.Location = New System.Drawing.Point(286, 152)
        Me.OkPag.Name = "OkPag"
        Me.OkPag.Size = New System.Drawing.Size(39, 39)
        Me.OkPag.TabIndex = 99
        Me.OkPag.UseVisualStyleBackColor = True
        '
        'ckPag
        '
        Me.ckPag.AutoSize = True
        Me.ckPag.BackColor = System.Drawing.Color.Transparent
        Me.ckPag.Checked = True
        Me.ckPag.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckPag.Location = New System.Drawing.Point(25, 13)
        Me.ckPag.Name = "ckPag"
        Me.ckPag.Size = New System.Drawing.Size(84, 17)
        Me.ckPag.TabIndex = 1
        Me.ckPag.Text = "Abilita avvisi"
        Me.ckPag.UseVisualStyleBackColor = False
        '
        'frmAvvisi
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(386, 225)
        Me.Controls.Add(Me.tabAvvisi)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAvvisi"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "lanneVex Wellness - Avvisi Scadenze"
        Me.tabAvvisi.ResumeLayout(False)
        Me.tabAbb.ResumeLayout(False)
        Me.tabAbb.PerformLayout()
        Me.groupAbbonamenti.ResumeLayout(False)
        Me.groupAbbonamenti.PerformLayout()
        CType(Me.nScadAbbIn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nScadAbb, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabIscr.ResumeLayout(False)
        Me.tabIscr.PerformLayout()
        Me.groupIscr.ResumeLayout(False)
        Me.groupIscr.PerformLayout()
        CType(Me.nScadIscr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabCert.ResumeLayout(False)
        Me.tabCert.PerformLayout()
        Me.groupCert.ResumeLayout(False)
        Me.groupCert.PerformLayout()
        CType(Me.nScadCert, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPag.ResumeLayout(False)
        Me.tabPag.PerformLayout()
        Me.fwVal.ResumeLayout(False)
        Me.fwVal.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tabAvvisi As TabControl
    Friend WithEvents tabAbb As TabPage
    Friend WithEvents tabIscr As TabPage
    Friend WithEvents tabCert As TabPage
    Friend WithEvents tabPag As TabPage
    Friend WithEvents UndoAbb As Button
    Friend WithEvents OkAbb As Button
    Friend WithEvents UndoIscr As Button
    Friend WithEvents OkIscr As Button
    Friend WithEvents UndoCert As Button
    Friend WithEvents OkCert As Button
    Friend WithEvents UndoPag As Button
    Friend WithEvents OkPag As Button
    Friend WithEvents groupAbbonamenti As GroupBox
    Friend WithEvents rAbbOrdData As RadioButton
    Friend WithEvents rAbbOrdNome As RadioButton
    Friend WithEvents Label1 As Label
    Friend WithEvents ckAbb As CheckBox
    Friend WithEvents ckAbbDataScad As CheckBox
    Friend WithEvents nScadAbb As NumericUpDown
    Friend WithEvents Label2 As Label
    Friend WithEvents groupIscr As GroupBox
    Friend WithEvents ckIscrDataScad As CheckBox
    Friend WithEvents nScadIscr As NumericUpDown
    Friend WithEvents Label3 As Label
    Friend WithEvents rIscrOrdData As RadioButton
    Friend WithEvents rIscrOrdNome As RadioButton
    Friend WithEvents Label4 As Label
    Friend WithEvents ckIscr As CheckBox
    Friend WithEvents groupCert As GroupBox
    Friend WithEvents ckCertDataScad As CheckBox
    Friend WithEvents nScadCert As NumericUpDown
    Friend WithEvents Label5 As Label
    Friend WithEvents rCertOrdData As RadioButton
    Friend WithEvents rCertOrdNome As RadioButton
    Friend WithEvents Label6 As Label
    Friend WithEvents ckCert As CheckBox
    Friend WithEvents ckPag As CheckBox
    Friend WithEvents Label10 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label11 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Panel4 As Panel
    Friend WithEvents nScadAbbIn As NumericUpDown
    Friend WithEvents Label7 As Label
    Friend WithEvents ckIscrBlocca As CheckBox
    Friend WithEvents ckCertBlocca As CheckBox
    Friend WithEvents Label8 As Label
    Friend WithEvents fwVal As FlowLayoutPanel
    Friend WithEvents rVal_euro As RadioButton
    Friend WithEvents rVal_dollaro As RadioButton
    Friend WithEvents rVal_sterlina As RadioButton
    Friend WithEvents rVal_franco As RadioButton
End Class
