<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmUserAbb_Dettagli
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.listAccessi = New System.Windows.Forms.ListView()
        Me.SelNulla = New System.Windows.Forms.Button()
        Me.Salva = New System.Windows.Forms.Button()
        Me.SelezionaAll = New System.Windows.Forms.Button()
        Me.listElencoDisc = New System.Windows.Forms.ListView()
        Me.labListAccessi = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.labUserAbb = New System.Windows.Forms.Label()
        Me.dInizio = New System.Windows.Forms.DateTimePicker()
        Me.dFine = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txNote = New System.Windows.Forms.TextBox()
        Me.Annulla = New System.Windows.Forms.Button()
        Me.labScaduto = New System.Windows.Forms.Label()
        Me.gAbbOrari = New System.Windows.Forms.GroupBox()
        Me.ckAbbSera = New System.Windows.Forms.CheckBox()
        Me.ckAbbPom = New System.Windows.Forms.CheckBox()
        Me.ckAbbMat = New System.Windows.Forms.CheckBox()
        Me.bu_close = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.nud_abb_ingressi = New System.Windows.Forms.NumericUpDown()
        Me.rb_abb_ingressi_val = New System.Windows.Forms.RadioButton()
        Me.rb_abb_ingressi_illimitati = New System.Windows.Forms.RadioButton()
        Me.groupIngressi = New System.Windows.Forms.GroupBox()
        Me.nud_abb_giorni = New System.Windows.Forms.NumericUpDown()
        Me.rb_abb_giorni_val = New System.Windows.Forms.RadioButton()
        Me.rb_abb_giorni_illimitati = New System.Windows.Forms.RadioButton()
        Me.pa_tutto = New System.Windows.Forms.Panel()
        Me.gAbbOrari.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.nud_abb_ingressi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupIngressi.SuspendLayout()
        CType(Me.nud_abb_giorni, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pa_tutto.SuspendLayout()
        Me.SuspendLayout()
        '
        'listAccessi
        '
        Me.listAccessi.Location = New System.Drawing.Point(4, 158)
        Me.listAccessi.Name = "listAccessi"
        Me.listAccessi.Size = New System.Drawing.Size(238, 288)
        Me.listAccessi.TabIndex = 11
        Me.listAccessi.UseCompatibleStateImageBehavior = False
        Me.listAccessi.View = System.Windows.Forms.View.SmallIcon
        '
        'SelNulla
        '
        Me.SelNulla.Image = My.Resources.Resources.unordered_list2_16x16
        Me.SelNulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.SelNulla.Location = New System.Drawing.Point(271, 486)
        Me.SelNulla.Name = "SelNulla"
        Me.SelNulla.Size = New System.Drawing.Size(205, 25)
        Me.SelNulla.TabIndex = 22
        Me.SelNulla.Text = "Deseleziona Tutto"
        Me.SelNulla.UseVisualStyleBackColor = True
        '
        'Salva
        '
        Me.Salva.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Salva.Image = My.Resources.Resources.filesaveas_32x32
        Me.Salva.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Salva.Location = New System.Drawing.Point(436, 524)
        Me.Salva.Name = "Salva"
        Me.Salva.Size = New System.Drawing.Size(108, 48)
        Me.Salva.TabIndex = 99
        Me.Salva.Text = "Salva!"
        Me.Salva.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Salva.UseVisualStyleBackColor = True
        '
        'SelezionaAll
        '
        Me.SelezionaAll.Image = My.Resources.Resources.unordered_list_16x16
        Me.SelezionaAll.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.SelezionaAll.Location = New System.Drawing.Point(271, 457)
        Me.SelezionaAll.Name = "SelezionaAll"
        Me.SelezionaAll.Size = New System.Drawing.Size(205, 25)
        Me.SelezionaAll.TabIndex = 21
        Me.SelezionaAll.Text = "Seleziona Tutto"
        Me.SelezionaAll.UseVisualStyleBackColor = True
        '
        'listElencoDisc
        '
        Me.listElencoDisc.CheckBoxes = True
        Me.listElencoDisc.Location = New System.Drawing.Point(259, 158)
        Me.listElencoDisc.Name = "listElencoDisc"
        Me.listElencoDisc.Size = New System.Drawing.Size(299, 288)
        Me.listElencoDisc.TabIndex = 12
        Me.listElencoDisc.UseCompatibleStateImageBehavior = False
        Me.listElencoDisc.View = System.Windows.Forms.View.List
        '
        'labListAccessi
        '
        Me.labListAccessi.AutoSize = True
        Me.labListAccessi.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labListAccessi.ForeColor = System.Drawing.Color.Navy
        Me.labListAccessi.Location = New System.Drawing.Point(3, 143)
        Me.labListAccessi.Name = "labListAccessi"
        Me.labListAccessi.Size = New System.Drawing.Size(107, 13)
        Me.labListAccessi.TabIndex = 11
        Me.labListAccessi.Text = "Accessi Effettuati"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Navy
        Me.Label2.Location = New System.Drawing.Point(258, 143)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(124, 13)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Discipline Disponibili"
        '
        'labUserAbb
        '
        Me.labUserAbb.AutoSize = True
        Me.labUserAbb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labUserAbb.ForeColor = System.Drawing.Color.Indigo
        Me.labUserAbb.Location = New System.Drawing.Point(3, 11)
        Me.labUserAbb.Name = "labUserAbb"
        Me.labUserAbb.Size = New System.Drawing.Size(250, 30)
        Me.labUserAbb.TabIndex = 13
        Me.labUserAbb.Text = "<Nome>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "<Abbonamento> dal <inizio> al <fine>"
        '
        'dInizio
        '
        Me.dInizio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dInizio.Location = New System.Drawing.Point(79, 116)
        Me.dInizio.Name = "dInizio"
        Me.dInizio.Size = New System.Drawing.Size(215, 20)
        Me.dInizio.TabIndex = 2
        '
        'dFine
        '
        Me.dFine.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dFine.Location = New System.Drawing.Point(329, 116)
        Me.dFine.Name = "dFine"
        Me.dFine.Size = New System.Drawing.Size(215, 20)
        Me.dFine.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(10, 119)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 13)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Valido dal"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(306, 119)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(17, 13)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "al"
        '
        'txNote
        '
        Me.txNote.Location = New System.Drawing.Point(6, 43)
        Me.txNote.MaxLength = 2000
        Me.txNote.Multiline = True
        Me.txNote.Name = "txNote"
        Me.txNote.Size = New System.Drawing.Size(552, 67)
        Me.txNote.TabIndex = 1
        '
        'Annulla
        '
        Me.Annulla.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Annulla.Image = My.Resources.Resources.undo_32x32
        Me.Annulla.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Annulla.Location = New System.Drawing.Point(490, 457)
        Me.Annulla.Name = "Annulla"
        Me.Annulla.Size = New System.Drawing.Size(54, 54)
        Me.Annulla.TabIndex = 23
        Me.Annulla.Text = "Annulla"
        Me.Annulla.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Annulla.UseVisualStyleBackColor = True
        '
        'labScaduto
        '
        Me.labScaduto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labScaduto.ForeColor = System.Drawing.Color.DarkRed
        Me.labScaduto.Location = New System.Drawing.Point(427, 13)
        Me.labScaduto.Name = "labScaduto"
        Me.labScaduto.Size = New System.Drawing.Size(96, 18)
        Me.labScaduto.TabIndex = 23
        Me.labScaduto.Text = "<LabScaduto>"
        Me.labScaduto.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'gAbbOrari
        '
        Me.gAbbOrari.Controls.Add(Me.ckAbbSera)
        Me.gAbbOrari.Controls.Add(Me.ckAbbPom)
        Me.gAbbOrari.Controls.Add(Me.ckAbbMat)
        Me.gAbbOrari.Location = New System.Drawing.Point(6, 538)
        Me.gAbbOrari.Name = "gAbbOrari"
        Me.gAbbOrari.Size = New System.Drawing.Size(238, 38)
        Me.gAbbOrari.TabIndex = 16
        Me.gAbbOrari.TabStop = False
        Me.gAbbOrari.Text = "Validità"
        '
        'ckAbbSera
        '
        Me.ckAbbSera.AutoSize = True
        Me.ckAbbSera.Checked = True
        Me.ckAbbSera.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckAbbSera.ForeColor = System.Drawing.Color.Navy
        Me.ckAbbSera.Location = New System.Drawing.Point(171, 17)
        Me.ckAbbSera.Name = "ckAbbSera"
        Me.ckAbbSera.Size = New System.Drawing.Size(48, 17)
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
        Me.ckAbbPom.Location = New System.Drawing.Point(80, 17)
        Me.ckAbbPom.Name = "ckAbbPom"
        Me.ckAbbPom.Size = New System.Drawing.Size(78, 17)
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
        Me.ckAbbMat.Location = New System.Drawing.Point(9, 17)
        Me.ckAbbMat.Name = "ckAbbMat"
        Me.ckAbbMat.Size = New System.Drawing.Size(61, 17)
        Me.ckAbbMat.TabIndex = 0
        Me.ckAbbMat.Text = "Mattino"
        Me.ckAbbMat.UseVisualStyleBackColor = True
        '
        'bu_close
        '
        Me.bu_close.FlatAppearance.BorderSize = 0
        Me.bu_close.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.bu_close.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.bu_close.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bu_close.Image = My.Resources.Resources.close
        Me.bu_close.Location = New System.Drawing.Point(535, 3)
        Me.bu_close.Name = "bu_close"
        Me.bu_close.Size = New System.Drawing.Size(25, 25)
        Me.bu_close.TabIndex = 99
        Me.bu_close.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.nud_abb_ingressi)
        Me.GroupBox1.Controls.Add(Me.rb_abb_ingressi_val)
        Me.GroupBox1.Controls.Add(Me.rb_abb_ingressi_illimitati)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 493)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(182, 40)
        Me.GroupBox1.TabIndex = 15
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Ingressi al giorno"
        '
        'nud_abb_ingressi
        '
        Me.nud_abb_ingressi.Location = New System.Drawing.Point(113, 14)
        Me.nud_abb_ingressi.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.nud_abb_ingressi.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nud_abb_ingressi.Name = "nud_abb_ingressi"
        Me.nud_abb_ingressi.Size = New System.Drawing.Size(56, 20)
        Me.nud_abb_ingressi.TabIndex = 3
        Me.nud_abb_ingressi.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nud_abb_ingressi.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'rb_abb_ingressi_val
        '
        Me.rb_abb_ingressi_val.AutoSize = True
        Me.rb_abb_ingressi_val.Location = New System.Drawing.Point(95, 17)
        Me.rb_abb_ingressi_val.Name = "rb_abb_ingressi_val"
        Me.rb_abb_ingressi_val.Size = New System.Drawing.Size(14, 13)
        Me.rb_abb_ingressi_val.TabIndex = 2
        Me.rb_abb_ingressi_val.TabStop = True
        Me.rb_abb_ingressi_val.UseVisualStyleBackColor = True
        '
        'rb_abb_ingressi_illimitati
        '
        Me.rb_abb_ingressi_illimitati.AutoSize = True
        Me.rb_abb_ingressi_illimitati.Location = New System.Drawing.Point(17, 15)
        Me.rb_abb_ingressi_illimitati.Name = "rb_abb_ingressi_illimitati"
        Me.rb_abb_ingressi_illimitati.Size = New System.Drawing.Size(58, 17)
        Me.rb_abb_ingressi_illimitati.TabIndex = 1
        Me.rb_abb_ingressi_illimitati.TabStop = True
        Me.rb_abb_ingressi_illimitati.Text = "Illimitati"
        Me.rb_abb_ingressi_illimitati.UseVisualStyleBackColor = True
        '
        'groupIngressi
        '
        Me.groupIngressi.Controls.Add(Me.nud_abb_giorni)
        Me.groupIngressi.Controls.Add(Me.rb_abb_giorni_val)
        Me.groupIngressi.Controls.Add(Me.rb_abb_giorni_illimitati)
        Me.groupIngressi.Location = New System.Drawing.Point(6, 452)
        Me.groupIngressi.Name = "groupIngressi"
        Me.groupIngressi.Size = New System.Drawing.Size(182, 40)
        Me.groupIngressi.TabIndex = 14
        Me.groupIngressi.TabStop = False
        Me.groupIngressi.Text = "Giornate di ingresso"
        '
        'nud_abb_giorni
        '
        Me.nud_abb_giorni.Location = New System.Drawing.Point(113, 14)
        Me.nud_abb_giorni.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.nud_abb_giorni.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nud_abb_giorni.Name = "nud_abb_giorni"
        Me.nud_abb_giorni.Size = New System.Drawing.Size(56, 20)
        Me.nud_abb_giorni.TabIndex = 3
        Me.nud_abb_giorni.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nud_abb_giorni.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'rb_abb_giorni_val
        '
        Me.rb_abb_giorni_val.AutoSize = True
        Me.rb_abb_giorni_val.Location = New System.Drawing.Point(95, 17)
        Me.rb_abb_giorni_val.Name = "rb_abb_giorni_val"
        Me.rb_abb_giorni_val.Size = New System.Drawing.Size(14, 13)
        Me.rb_abb_giorni_val.TabIndex = 2
        Me.rb_abb_giorni_val.TabStop = True
        Me.rb_abb_giorni_val.UseVisualStyleBackColor = True
        '
        'rb_abb_giorni_illimitati
        '
        Me.rb_abb_giorni_illimitati.AutoSize = True
        Me.rb_abb_giorni_illimitati.Location = New System.Drawing.Point(17, 15)
        Me.rb_abb_giorni_illimitati.Name = "rb_abb_giorni_illimitati"
        Me.rb_abb_giorni_illimitati.Size = New System.Drawing.Size(62, 17)
        Me.rb_abb_giorni_illimitati.TabIndex = 1
        Me.rb_abb_giorni_illimitati.TabStop = True
        Me.rb_abb_giorni_illimitati.Text = "Illimitate"
        Me.rb_abb_giorni_illimitati.UseVisualStyleBackColor = True
        '
        'pa_tutto
        '
        Me.pa_tutto.BackColor = System.Drawing.Color.White
        Me.pa_tutto.Controls.Add(Me.labUserAbb)
        Me.pa_tutto.Controls.Add(Me.GroupBox1)
        Me.pa_tutto.Controls.Add(Me.listAccessi)
        Me.pa_tutto.Controls.Add(Me.groupIngressi)
        Me.pa_tutto.Controls.Add(Me.listElencoDisc)
        Me.pa_tutto.Controls.Add(Me.bu_close)
        Me.pa_tutto.Controls.Add(Me.SelezionaAll)
        Me.pa_tutto.Controls.Add(Me.gAbbOrari)
        Me.pa_tutto.Controls.Add(Me.Salva)
        Me.pa_tutto.Controls.Add(Me.labScaduto)
        Me.pa_tutto.Controls.Add(Me.Annulla)
        Me.pa_tutto.Controls.Add(Me.txNote)
        Me.pa_tutto.Controls.Add(Me.SelNulla)
        Me.pa_tutto.Controls.Add(Me.Label3)
        Me.pa_tutto.Controls.Add(Me.labListAccessi)
        Me.pa_tutto.Controls.Add(Me.Label1)
        Me.pa_tutto.Controls.Add(Me.Label2)
        Me.pa_tutto.Controls.Add(Me.dFine)
        Me.pa_tutto.Controls.Add(Me.dInizio)
        Me.pa_tutto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pa_tutto.Location = New System.Drawing.Point(3, 3)
        Me.pa_tutto.Name = "pa_tutto"
        Me.pa_tutto.Size = New System.Drawing.Size(562, 581)
        Me.pa_tutto.TabIndex = 100
        '
        'frmUserAbb_Dettagli
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.LightSkyBlue
        Me.ClientSize = New System.Drawing.Size(568, 587)
        Me.Controls.Add(Me.pa_tutto)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUserAbb_Dettagli"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Dettagli Abbonamento"
        Me.gAbbOrari.ResumeLayout(False)
        Me.gAbbOrari.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.nud_abb_ingressi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupIngressi.ResumeLayout(False)
        Me.groupIngressi.PerformLayout()
        CType(Me.nud_abb_giorni, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pa_tutto.ResumeLayout(False)
        Me.pa_tutto.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents listAccessi As ListView
    Friend WithEvents SelNulla As Button
    Friend WithEvents Salva As Button
    Friend WithEvents SelezionaAll As Button
    Friend WithEvents listElencoDisc As ListView
    Friend WithEvents labListAccessi As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents labUserAbb As Label
    Friend WithEvents dInizio As DateTimePicker
    Friend WithEvents dFine As DateTimePicker
    Friend WithEvents Label1 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txNote As TextBox
    Friend WithEvents Annulla As Button
    Friend WithEvents labScaduto As Label
    Friend WithEvents gAbbOrari As GroupBox
    Friend WithEvents ckAbbSera As CheckBox
    Friend WithEvents ckAbbPom As CheckBox
    Friend WithEvents ckAbbMat As CheckBox
    Friend WithEvents bu_close As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents nud_abb_ingressi As NumericUpDown
    Friend WithEvents rb_abb_ingressi_val As RadioButton
    Friend WithEvents rb_abb_ingressi_illimitati As RadioButton
    Friend WithEvents groupIngressi As GroupBox
    Friend WithEvents nud_abb_giorni As NumericUpDown
    Friend WithEvents rb_abb_giorni_val As RadioButton
    Friend WithEvents rb_abb_giorni_illimitati As RadioButton
    Friend WithEvents pa_tutto As Panel
End Class
