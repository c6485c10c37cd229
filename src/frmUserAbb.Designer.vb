<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUserAbb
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dateInizio = New System.Windows.Forms.DateTimePicker()
        Me.la_abb_disp = New System.Windows.Forms.Label()
        Me.listAbb = New System.Windows.Forms.ListView()
        Me.colIco = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colDesc = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colDurata = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colIngressi = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.listDisc = New System.Windows.Forms.ListView()
        Me.colDiscIco = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colDiscDesc = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colDiscImporto = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.nud_abb_ingressi = New System.Windows.Forms.NumericUpDown()
        Me.rb_abb_ingressi_val = New System.Windows.Forms.RadioButton()
        Me.rb_abb_ingressi_illimitati = New System.Windows.Forms.RadioButton()
        Me.gAbbOrari = New System.Windows.Forms.GroupBox()
        Me.ckAbbSera = New System.Windows.Forms.CheckBox()
        Me.ckAbbPom = New System.Windows.Forms.CheckBox()
        Me.ckAbbMat = New System.Windows.Forms.CheckBox()
        Me.dateFine = New System.Windows.Forms.DateTimePicker()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.labValuta = New System.Windows.Forms.Label()
        Me.gbGiornate = New System.Windows.Forms.GroupBox()
        Me.nud_abb_giorni = New System.Windows.Forms.NumericUpDown()
        Me.rb_abb_giorni_val = New System.Windows.Forms.RadioButton()
        Me.rb_abb_giorni_illimitati = New System.Windows.Forms.RadioButton()
        Me.checkRicevuta = New System.Windows.Forms.CheckBox()
        Me.Salva = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txNote = New System.Windows.Forms.TextBox()
        Me.nTotale = New System.Windows.Forms.NumericUpDown()
        Me.labCostoDiscipline = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.checkPaga = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.la_disc = New System.Windows.Forms.Label()
        Me.bu_close = New System.Windows.Forms.Button()
        Me.pa_info = New System.Windows.Forms.Panel()
        Me.pa_tutto = New System.Windows.Forms.Panel()
        Me.GroupBox1.SuspendLayout()
        CType(Me.nud_abb_ingressi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gAbbOrari.SuspendLayout()
        Me.gbGiornate.SuspendLayout()
        CType(Me.nud_abb_giorni, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nTotale, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pa_info.SuspendLayout()
        Me.pa_tutto.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(19, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(66, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Valido dal"
        '
        'dateInizio
        '
        Me.dateInizio.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dateInizio.Location = New System.Drawing.Point(89, 12)
        Me.dateInizio.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.dateInizio.Name = "dateInizio"
        Me.dateInizio.Size = New System.Drawing.Size(115, 25)
        Me.dateInizio.TabIndex = 1
        '
        'la_abb_disp
        '
        Me.la_abb_disp.AutoSize = True
        Me.la_abb_disp.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.la_abb_disp.Location = New System.Drawing.Point(8, 8)
        Me.la_abb_disp.Name = "la_abb_disp"
        Me.la_abb_disp.Size = New System.Drawing.Size(159, 17)
        Me.la_abb_disp.TabIndex = 2
        Me.la_abb_disp.Text = "Abbonamenti disponibili:"
        '
        'listAbb
        '
        Me.listAbb.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colIco, Me.colDesc, Me.colDurata, Me.colIngressi})
        Me.listAbb.FullRowSelect = True
        Me.listAbb.HideSelection = False
        Me.listAbb.Location = New System.Drawing.Point(11, 29)
        Me.listAbb.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.listAbb.MultiSelect = False
        Me.listAbb.Name = "listAbb"
        Me.listAbb.Size = New System.Drawing.Size(361, 463)
        Me.listAbb.TabIndex = 1
        Me.listAbb.UseCompatibleStateImageBehavior = False
        Me.listAbb.View = System.Windows.Forms.View.Details
        '
        'colIco
        '
        Me.colIco.Text = ""
        Me.colIco.Width = 25
        '
        'colDesc
        '
        Me.colDesc.Text = "Descrizione"
        Me.colDesc.Width = 166
        '
        'colDurata
        '
        Me.colDurata.Text = "Durata"
        Me.colDurata.Width = 70
        '
        'colIngressi
        '
        Me.colIngressi.Text = "Ingressi"
        Me.colIngressi.Width = 70
        '
        'listDisc
        '
        Me.listDisc.CheckBoxes = True
        Me.listDisc.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colDiscIco, Me.colDiscDesc, Me.colDiscImporto})
        Me.listDisc.FullRowSelect = True
        Me.listDisc.Location = New System.Drawing.Point(375, 29)
        Me.listDisc.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.listDisc.MultiSelect = False
        Me.listDisc.Name = "listDisc"
        Me.listDisc.Size = New System.Drawing.Size(361, 463)
        Me.listDisc.TabIndex = 2
        Me.listDisc.UseCompatibleStateImageBehavior = False
        Me.listDisc.View = System.Windows.Forms.View.Details
        '
        'colDiscIco
        '
        Me.colDiscIco.Text = "Disciplina"
        Me.colDiscIco.Width = 74
        '
        'colDiscDesc
        '
        Me.colDiscDesc.Text = "Descrizione"
        Me.colDiscDesc.Width = 142
        '
        'colDiscImporto
        '
        Me.colDiscImporto.Tag = "Importo (€)"
        Me.colDiscImporto.Text = "Importo (€)"
        Me.colDiscImporto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colDiscImporto.Width = 116
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.nud_abb_ingressi)
        Me.GroupBox1.Controls.Add(Me.rb_abb_ingressi_val)
        Me.GroupBox1.Controls.Add(Me.rb_abb_ingressi_illimitati)
        Me.GroupBox1.Location = New System.Drawing.Point(11, 131)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(201, 52)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Ingressi al giorno"
        '
        'nud_abb_ingressi
        '
        Me.nud_abb_ingressi.Location = New System.Drawing.Point(126, 20)
        Me.nud_abb_ingressi.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.nud_abb_ingressi.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.nud_abb_ingressi.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nud_abb_ingressi.Name = "nud_abb_ingressi"
        Me.nud_abb_ingressi.Size = New System.Drawing.Size(65, 25)
        Me.nud_abb_ingressi.TabIndex = 3
        Me.nud_abb_ingressi.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nud_abb_ingressi.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'rb_abb_ingressi_val
        '
        Me.rb_abb_ingressi_val.AutoSize = True
        Me.rb_abb_ingressi_val.Location = New System.Drawing.Point(105, 25)
        Me.rb_abb_ingressi_val.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rb_abb_ingressi_val.Name = "rb_abb_ingressi_val"
        Me.rb_abb_ingressi_val.Size = New System.Drawing.Size(14, 13)
        Me.rb_abb_ingressi_val.TabIndex = 2
        Me.rb_abb_ingressi_val.TabStop = True
        Me.rb_abb_ingressi_val.UseVisualStyleBackColor = True
        '
        'rb_abb_ingressi_illimitati
        '
        Me.rb_abb_ingressi_illimitati.AutoSize = True
        Me.rb_abb_ingressi_illimitati.Location = New System.Drawing.Point(20, 21)
        Me.rb_abb_ingressi_illimitati.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rb_abb_ingressi_illimitati.Name = "rb_abb_ingressi_illimitati"
        Me.rb_abb_ingressi_illimitati.Size = New System.Drawing.Size(70, 21)
        Me.rb_abb_ingressi_illimitati.TabIndex = 1
        Me.rb_abb_ingressi_illimitati.TabStop = True
        Me.rb_abb_ingressi_illimitati.Text = "Illimitati"
        Me.rb_abb_ingressi_illimitati.UseVisualStyleBackColor = True
        '
        'gAbbOrari
        '
        Me.gAbbOrari.Controls.Add(Me.ckAbbSera)
        Me.gAbbOrari.Controls.Add(Me.ckAbbPom)
        Me.gAbbOrari.Controls.Add(Me.ckAbbMat)
        Me.gAbbOrari.Location = New System.Drawing.Point(222, 11)
        Me.gAbbOrari.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gAbbOrari.Name = "gAbbOrari"
        Me.gAbbOrari.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gAbbOrari.Size = New System.Drawing.Size(232, 50)
        Me.gAbbOrari.TabIndex = 11
        Me.gAbbOrari.TabStop = False
        Me.gAbbOrari.Text = "Validità"
        '
        'ckAbbSera
        '
        Me.ckAbbSera.AutoSize = True
        Me.ckAbbSera.Checked = True
        Me.ckAbbSera.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckAbbSera.ForeColor = System.Drawing.Color.Navy
        Me.ckAbbSera.Location = New System.Drawing.Point(173, 22)
        Me.ckAbbSera.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ckAbbSera.Name = "ckAbbSera"
        Me.ckAbbSera.Size = New System.Drawing.Size(53, 21)
        Me.ckAbbSera.TabIndex = 2
        Me.ckAbbSera.Text = "Sera"
        Me.ckAbbSera.UseVisualStyleBackColor = True
        '
        'ckAbbPom
        '
        Me.ckAbbPom.AutoSize = True
        Me.ckAbbPom.Checked = True
        Me.ckAbbPom.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckAbbPom.ForeColor = System.Drawing.Color.Indigo
        Me.ckAbbPom.Location = New System.Drawing.Point(82, 22)
        Me.ckAbbPom.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ckAbbPom.Name = "ckAbbPom"
        Me.ckAbbPom.Size = New System.Drawing.Size(95, 21)
        Me.ckAbbPom.TabIndex = 1
        Me.ckAbbPom.Text = "Pomeriggio"
        Me.ckAbbPom.UseVisualStyleBackColor = True
        '
        'ckAbbMat
        '
        Me.ckAbbMat.AutoSize = True
        Me.ckAbbMat.Checked = True
        Me.ckAbbMat.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckAbbMat.ForeColor = System.Drawing.Color.DarkCyan
        Me.ckAbbMat.Location = New System.Drawing.Point(10, 22)
        Me.ckAbbMat.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ckAbbMat.Name = "ckAbbMat"
        Me.ckAbbMat.Size = New System.Drawing.Size(72, 21)
        Me.ckAbbMat.TabIndex = 0
        Me.ckAbbMat.Text = "Mattino"
        Me.ckAbbMat.UseVisualStyleBackColor = True
        '
        'dateFine
        '
        Me.dateFine.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dateFine.Location = New System.Drawing.Point(89, 46)
        Me.dateFine.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.dateFine.Name = "dateFine"
        Me.dateFine.Size = New System.Drawing.Size(115, 25)
        Me.dateFine.TabIndex = 2
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(64, 50)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(18, 17)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "al"
        '
        'labValuta
        '
        Me.labValuta.BackColor = System.Drawing.Color.Transparent
        Me.labValuta.Font = New System.Drawing.Font("Segoe UI Semibold", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labValuta.Location = New System.Drawing.Point(603, 47)
        Me.labValuta.Name = "labValuta"
        Me.labValuta.Size = New System.Drawing.Size(26, 17)
        Me.labValuta.TabIndex = 12
        Me.labValuta.Text = "€"
        Me.labValuta.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'gbGiornate
        '
        Me.gbGiornate.Controls.Add(Me.nud_abb_giorni)
        Me.gbGiornate.Controls.Add(Me.rb_abb_giorni_val)
        Me.gbGiornate.Controls.Add(Me.rb_abb_giorni_illimitati)
        Me.gbGiornate.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbGiornate.Location = New System.Drawing.Point(11, 78)
        Me.gbGiornate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gbGiornate.Name = "gbGiornate"
        Me.gbGiornate.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gbGiornate.Size = New System.Drawing.Size(201, 52)
        Me.gbGiornate.TabIndex = 3
        Me.gbGiornate.TabStop = False
        Me.gbGiornate.Text = "Giornate di ingresso"
        '
        'nud_abb_giorni
        '
        Me.nud_abb_giorni.Location = New System.Drawing.Point(126, 20)
        Me.nud_abb_giorni.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.nud_abb_giorni.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.nud_abb_giorni.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nud_abb_giorni.Name = "nud_abb_giorni"
        Me.nud_abb_giorni.Size = New System.Drawing.Size(65, 25)
        Me.nud_abb_giorni.TabIndex = 3
        Me.nud_abb_giorni.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nud_abb_giorni.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'rb_abb_giorni_val
        '
        Me.rb_abb_giorni_val.AutoSize = True
        Me.rb_abb_giorni_val.Location = New System.Drawing.Point(105, 25)
        Me.rb_abb_giorni_val.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rb_abb_giorni_val.Name = "rb_abb_giorni_val"
        Me.rb_abb_giorni_val.Size = New System.Drawing.Size(14, 13)
        Me.rb_abb_giorni_val.TabIndex = 2
        Me.rb_abb_giorni_val.TabStop = True
        Me.rb_abb_giorni_val.UseVisualStyleBackColor = True
        '
        'rb_abb_giorni_illimitati
        '
        Me.rb_abb_giorni_illimitati.AutoSize = True
        Me.rb_abb_giorni_illimitati.Location = New System.Drawing.Point(20, 21)
        Me.rb_abb_giorni_illimitati.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rb_abb_giorni_illimitati.Name = "rb_abb_giorni_illimitati"
        Me.rb_abb_giorni_illimitati.Size = New System.Drawing.Size(74, 21)
        Me.rb_abb_giorni_illimitati.TabIndex = 1
        Me.rb_abb_giorni_illimitati.TabStop = True
        Me.rb_abb_giorni_illimitati.Text = "Illimitate"
        Me.rb_abb_giorni_illimitati.UseVisualStyleBackColor = True
        '
        'checkRicevuta
        '
        Me.checkRicevuta.AutoSize = True
        Me.checkRicevuta.BackColor = System.Drawing.Color.Transparent
        Me.checkRicevuta.Location = New System.Drawing.Point(476, 106)
        Me.checkRicevuta.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.checkRicevuta.Name = "checkRicevuta"
        Me.checkRicevuta.Size = New System.Drawing.Size(116, 21)
        Me.checkRicevuta.TabIndex = 22
        Me.checkRicevuta.Text = "Stampa scheda"
        Me.checkRicevuta.UseVisualStyleBackColor = False
        '
        'Salva
        '
        Me.Salva.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Salva.Image = My.Resources.Resources.filesaveas_32x32
        Me.Salva.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Salva.Location = New System.Drawing.Point(609, 104)
        Me.Salva.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Salva.Name = "Salva"
        Me.Salva.Size = New System.Drawing.Size(103, 71)
        Me.Salva.TabIndex = 99
        Me.Salva.Text = "Registra!"
        Me.Salva.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Salva.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(231, 74)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(40, 17)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "Note:"
        '
        'txNote
        '
        Me.txNote.Location = New System.Drawing.Point(225, 94)
        Me.txNote.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txNote.MaxLength = 1500
        Me.txNote.Multiline = True
        Me.txNote.Name = "txNote"
        Me.txNote.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txNote.Size = New System.Drawing.Size(229, 84)
        Me.txNote.TabIndex = 12
        '
        'nTotale
        '
        Me.nTotale.DecimalPlaces = 2
        Me.nTotale.Font = New System.Drawing.Font("Segoe UI Semibold", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nTotale.Location = New System.Drawing.Point(631, 44)
        Me.nTotale.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.nTotale.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.nTotale.Name = "nTotale"
        Me.nTotale.Size = New System.Drawing.Size(83, 27)
        Me.nTotale.TabIndex = 21
        Me.nTotale.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'labCostoDiscipline
        '
        Me.labCostoDiscipline.AutoSize = True
        Me.labCostoDiscipline.Font = New System.Drawing.Font("Segoe UI Semibold", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labCostoDiscipline.ForeColor = System.Drawing.Color.Indigo
        Me.labCostoDiscipline.Location = New System.Drawing.Point(652, 15)
        Me.labCostoDiscipline.Name = "labCostoDiscipline"
        Me.labCostoDiscipline.Size = New System.Drawing.Size(61, 20)
        Me.labCostoDiscipline.TabIndex = 5
        Me.labCostoDiscipline.Text = "€ XX,YY"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Segoe UI Semibold", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(466, 46)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(141, 20)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "Importo da pagare:"
        '
        'checkPaga
        '
        Me.checkPaga.AutoSize = True
        Me.checkPaga.BackColor = System.Drawing.Color.Transparent
        Me.checkPaga.Location = New System.Drawing.Point(476, 130)
        Me.checkPaga.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.checkPaga.Name = "checkPaga"
        Me.checkPaga.Size = New System.Drawing.Size(93, 38)
        Me.checkPaga.TabIndex = 23
        Me.checkPaga.Text = "Registra" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Pagamento"
        Me.checkPaga.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(476, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(171, 17)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Costo predefinito discipline:"
        '
        'la_disc
        '
        Me.la_disc.AutoSize = True
        Me.la_disc.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.la_disc.Location = New System.Drawing.Point(372, 8)
        Me.la_disc.Name = "la_disc"
        Me.la_disc.Size = New System.Drawing.Size(67, 17)
        Me.la_disc.TabIndex = 7
        Me.la_disc.Text = "Discipline:"
        '
        'bu_close
        '
        Me.bu_close.FlatAppearance.BorderSize = 0
        Me.bu_close.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.bu_close.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bu_close.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bu_close.Image = My.Resources.Resources.close
        Me.bu_close.Location = New System.Drawing.Point(715, 2)
        Me.bu_close.Name = "bu_close"
        Me.bu_close.Size = New System.Drawing.Size(25, 25)
        Me.bu_close.TabIndex = 99
        Me.bu_close.UseVisualStyleBackColor = True
        '
        'pa_info
        '
        Me.pa_info.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pa_info.Controls.Add(Me.GroupBox1)
        Me.pa_info.Controls.Add(Me.Label1)
        Me.pa_info.Controls.Add(Me.gAbbOrari)
        Me.pa_info.Controls.Add(Me.Label5)
        Me.pa_info.Controls.Add(Me.dateFine)
        Me.pa_info.Controls.Add(Me.checkPaga)
        Me.pa_info.Controls.Add(Me.Label9)
        Me.pa_info.Controls.Add(Me.Label6)
        Me.pa_info.Controls.Add(Me.labValuta)
        Me.pa_info.Controls.Add(Me.dateInizio)
        Me.pa_info.Controls.Add(Me.gbGiornate)
        Me.pa_info.Controls.Add(Me.labCostoDiscipline)
        Me.pa_info.Controls.Add(Me.checkRicevuta)
        Me.pa_info.Controls.Add(Me.nTotale)
        Me.pa_info.Controls.Add(Me.Salva)
        Me.pa_info.Controls.Add(Me.txNote)
        Me.pa_info.Controls.Add(Me.Label7)
        Me.pa_info.Location = New System.Drawing.Point(11, 502)
        Me.pa_info.Name = "pa_info"
        Me.pa_info.Size = New System.Drawing.Size(725, 188)
        Me.pa_info.TabIndex = 3
        '
        'pa_tutto
        '
        Me.pa_tutto.BackColor = System.Drawing.Color.White
        Me.pa_tutto.Controls.Add(Me.la_abb_disp)
        Me.pa_tutto.Controls.Add(Me.pa_info)
        Me.pa_tutto.Controls.Add(Me.listAbb)
        Me.pa_tutto.Controls.Add(Me.bu_close)
        Me.pa_tutto.Controls.Add(Me.listDisc)
        Me.pa_tutto.Controls.Add(Me.la_disc)
        Me.pa_tutto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pa_tutto.Location = New System.Drawing.Point(3, 3)
        Me.pa_tutto.Name = "pa_tutto"
        Me.pa_tutto.Size = New System.Drawing.Size(745, 700)
        Me.pa_tutto.TabIndex = 100
        '
        'frmUserAbb
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSkyBlue
        Me.ClientSize = New System.Drawing.Size(751, 706)
        Me.Controls.Add(Me.pa_tutto)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUserAbb"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Sottoscrivi Abbonamento"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.nud_abb_ingressi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gAbbOrari.ResumeLayout(False)
        Me.gAbbOrari.PerformLayout()
        Me.gbGiornate.ResumeLayout(False)
        Me.gbGiornate.PerformLayout()
        CType(Me.nud_abb_giorni, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nTotale, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pa_info.ResumeLayout(False)
        Me.pa_info.PerformLayout()
        Me.pa_tutto.ResumeLayout(False)
        Me.pa_tutto.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents dateInizio As DateTimePicker
    Friend WithEvents la_abb_disp As Label
    Friend WithEvents listAbb As ListView
    Friend WithEvents listDisc As ListView
    Friend WithEvents Label7 As Label
    Friend WithEvents txNote As TextBox
    Friend WithEvents nTotale As NumericUpDown
    Friend WithEvents labCostoDiscipline As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents checkPaga As CheckBox
    Friend WithEvents Label5 As Label
    Friend WithEvents checkRicevuta As CheckBox
    Friend WithEvents Salva As Button
    Friend WithEvents colIco As ColumnHeader
    Friend WithEvents colDesc As ColumnHeader
    Friend WithEvents colDurata As ColumnHeader
    Friend WithEvents colIngressi As ColumnHeader
    Friend WithEvents colDiscIco As ColumnHeader
    Friend WithEvents colDiscDesc As ColumnHeader
    Friend WithEvents colDiscImporto As ColumnHeader
    Friend WithEvents la_disc As Label
    Friend WithEvents labValuta As Label
    Friend WithEvents dateFine As DateTimePicker
    Friend WithEvents Label9 As Label
    Friend WithEvents gAbbOrari As GroupBox
    Friend WithEvents ckAbbSera As CheckBox
    Friend WithEvents ckAbbPom As CheckBox
    Friend WithEvents ckAbbMat As CheckBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents nud_abb_ingressi As NumericUpDown
    Friend WithEvents rb_abb_ingressi_val As RadioButton
    Friend WithEvents rb_abb_ingressi_illimitati As RadioButton
    Friend WithEvents gbGiornate As GroupBox
    Friend WithEvents nud_abb_giorni As NumericUpDown
    Friend WithEvents rb_abb_giorni_val As RadioButton
    Friend WithEvents rb_abb_giorni_illimitati As RadioButton
    Friend WithEvents bu_close As Button
    Friend WithEvents pa_info As Panel
    Friend WithEvents pa_tutto As Panel
End Class
