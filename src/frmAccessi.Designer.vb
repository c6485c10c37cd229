<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAccessi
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAccessi))
        Me.listAccessi = New System.Windows.Forms.ListView()
        Me.colIco = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colNome = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colData = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colTerm = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.contextMenu_accessi = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SelezionaTuttiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ModificaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EliminaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cUtenti = New System.Windows.Forms.ComboBox()
        Me.rPeriodo = New System.Windows.Forms.RadioButton()
        Me.rData = New System.Windows.Forms.RadioButton()
        Me.dDal = New System.Windows.Forms.DateTimePicker()
        Me.dAl = New System.Windows.Forms.DateTimePicker()
        Me.lDal = New System.Windows.Forms.Label()
        Me.lAl = New System.Windows.Forms.Label()
        Me.cPeriodo = New System.Windows.Forms.ComboBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.contextMenu_accessi.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'listAccessi
        '
        Me.listAccessi.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colIco, Me.colNome, Me.colData, Me.colTerm})
        Me.listAccessi.ContextMenuStrip = Me.contextMenu_accessi
        Me.listAccessi.Enabled = False
        Me.listAccessi.FullRowSelect = True
        Me.listAccessi.HideSelection = False
        Me.listAccessi.Location = New System.Drawing.Point(8, 104)
        Me.listAccessi.Name = "listAccessi"
        Me.listAccessi.Size = New System.Drawing.Size(350, 456)
        Me.listAccessi.TabIndex = 20
        Me.listAccessi.UseCompatibleStateImageBehavior = False
        Me.listAccessi.View = System.Windows.Forms.View.Details
        '
        'colIco
        '
        Me.colIco.Text = ""
        Me.colIco.Width = 25
        '
        'colNome
        '
        Me.colNome.Text = "Nome Completo"
        Me.colNome.Width = 150
        '
        'colData
        '
        Me.colData.Text = "Data/Ora"
        Me.colData.Width = 100
        '
        'colTerm
        '
        Me.colTerm.Text = "Lettore"
        Me.colTerm.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.colTerm.Width = 50
        '
        'contextMenu_accessi
        '
        Me.contextMenu_accessi.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SelezionaTuttiToolStripMenuItem, Me.ModificaToolStripMenuItem, Me.EliminaToolStripMenuItem})
        Me.contextMenu_accessi.Name = "contextMenu_accessi"
        Me.contextMenu_accessi.Size = New System.Drawing.Size(181, 92)
        '
        'SelezionaTuttiToolStripMenuItem
        '
        Me.SelezionaTuttiToolStripMenuItem.Image = Global.velriDex.My.Resources.Resources.unordered_list_16x16
        Me.SelezionaTuttiToolStripMenuItem.Name = "SelezionaTuttiToolStripMenuItem"
        Me.SelezionaTuttiToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.SelezionaTuttiToolStripMenuItem.Text = "Seleziona tutti"
        '
        'ModificaToolStripMenuItem
        '
        Me.ModificaToolStripMenuItem.Image = Global.velriDex.My.Resources.Resources.edit_4_16x16
        Me.ModificaToolStripMenuItem.Name = "ModificaToolStripMenuItem"
        Me.ModificaToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.ModificaToolStripMenuItem.Text = "Modifica"
        '
        'EliminaToolStripMenuItem
        '
        Me.EliminaToolStripMenuItem.Image = Global.velriDex.My.Resources.Resources.mini_no
        Me.EliminaToolStripMenuItem.Name = "EliminaToolStripMenuItem"
        Me.EliminaToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.EliminaToolStripMenuItem.Text = "Elimina"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(32, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(86, 13)
        Me.Label1.TabIndex = 104
        Me.Label1.Text = "Seleziona utente"
        '
        'cUtenti
        '
        Me.cUtenti.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cUtenti.FormattingEnabled = True
        Me.cUtenti.Location = New System.Drawing.Point(126, 9)
        Me.cUtenti.Name = "cUtenti"
        Me.cUtenti.Size = New System.Drawing.Size(191, 21)
        Me.cUtenti.TabIndex = 1
        '
        'rPeriodo
        '
        Me.rPeriodo.AutoSize = True
        Me.rPeriodo.Checked = True
        Me.rPeriodo.Location = New System.Drawing.Point(13, 37)
        Me.rPeriodo.Name = "rPeriodo"
        Me.rPeriodo.Size = New System.Drawing.Size(112, 17)
        Me.rPeriodo.TabIndex = 2
        Me.rPeriodo.TabStop = True
        Me.rPeriodo.Text = "Visualizza periodo:"
        Me.rPeriodo.UseVisualStyleBackColor = True
        '
        'rData
        '
        Me.rData.AutoSize = True
        Me.rData.Location = New System.Drawing.Point(165, 37)
        Me.rData.Name = "rData"
        Me.rData.Size = New System.Drawing.Size(116, 17)
        Me.rData.TabIndex = 4
        Me.rData.Text = "Visualizza per data:"
        Me.rData.UseVisualStyleBackColor = True
        '
        'dDal
        '
        Me.dDal.Location = New System.Drawing.Point(177, 55)
        Me.dDal.Name = "dDal"
        Me.dDal.Size = New System.Drawing.Size(177, 20)
        Me.dDal.TabIndex = 5
        '
        'dAl
        '
        Me.dAl.Location = New System.Drawing.Point(177, 76)
        Me.dAl.Name = "dAl"
        Me.dAl.Size = New System.Drawing.Size(177, 20)
        Me.dAl.TabIndex = 6
        '
        'lDal
        '
        Me.lDal.AutoSize = True
        Me.lDal.BackColor = System.Drawing.Color.Transparent
        Me.lDal.Location = New System.Drawing.Point(156, 58)
        Me.lDal.Name = "lDal"
        Me.lDal.Size = New System.Drawing.Size(21, 13)
        Me.lDal.TabIndex = 112
        Me.lDal.Text = "dal"
        '
        'lAl
        '
        Me.lAl.AutoSize = True
        Me.lAl.BackColor = System.Drawing.Color.Transparent
        Me.lAl.Location = New System.Drawing.Point(162, 79)
        Me.lAl.Name = "lAl"
        Me.lAl.Size = New System.Drawing.Size(15, 13)
        Me.lAl.TabIndex = 113
        Me.lAl.Text = "al"
        '
        'cPeriodo
        '
        Me.cPeriodo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cPeriodo.FormattingEnabled = True
        Me.cPeriodo.Items.AddRange(New Object() {"Oggi", "Ieri", "Ultimi 7 giorni", "Ultimi 30 giorni", "Ultimi 90 giorni", "Ultimo anno", "Tutto"})
        Me.cPeriodo.Location = New System.Drawing.Point(12, 55)
        Me.cPeriodo.Name = "cPeriodo"
        Me.cPeriodo.Size = New System.Drawing.Size(129, 21)
        Me.cPeriodo.TabIndex = 3
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(328, 2)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(28, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 107
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = Global.velriDex.My.Resources.Resources.male_sharp_16x16
        Me.PictureBox2.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 106
        Me.PictureBox2.TabStop = False
        '
        'frmAccessi
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(366, 569)
        Me.Controls.Add(Me.cPeriodo)
        Me.Controls.Add(Me.lAl)
        Me.Controls.Add(Me.lDal)
        Me.Controls.Add(Me.dAl)
        Me.Controls.Add(Me.dDal)
        Me.Controls.Add(Me.rData)
        Me.Controls.Add(Me.rPeriodo)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.listAccessi)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cUtenti)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAccessi"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Storico Accessi"
        Me.contextMenu_accessi.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents listAccessi As System.Windows.Forms.ListView
    Friend WithEvents colIco As System.Windows.Forms.ColumnHeader
    Friend WithEvents colNome As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cUtenti As System.Windows.Forms.ComboBox
    Friend WithEvents colTerm As System.Windows.Forms.ColumnHeader
    Friend WithEvents colData As System.Windows.Forms.ColumnHeader
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents rPeriodo As System.Windows.Forms.RadioButton
    Friend WithEvents rData As System.Windows.Forms.RadioButton
    Friend WithEvents dDal As System.Windows.Forms.DateTimePicker
    Friend WithEvents dAl As System.Windows.Forms.DateTimePicker
    Friend WithEvents lDal As System.Windows.Forms.Label
    Friend WithEvents lAl As System.Windows.Forms.Label
    Friend WithEvents cPeriodo As System.Windows.Forms.ComboBox
    Friend WithEvents contextMenu_accessi As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SelezionaTuttiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModificaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EliminaToolStripMenuItem As ToolStripMenuItem
End Class
