<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbbScaduti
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
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.lScaduti = New System.Windows.Forms.ListView()
        Me.colIco = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colNome = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colAbb = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colScad = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cPeriodo = New System.Windows.Forms.ComboBox()
        Me.lAl = New System.Windows.Forms.Label()
        Me.lDal = New System.Windows.Forms.Label()
        Me.dAl = New System.Windows.Forms.DateTimePicker()
        Me.dDal = New System.Windows.Forms.DateTimePicker()
        Me.rData = New System.Windows.Forms.RadioButton()
        Me.rPeriodo = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cUtenti = New System.Windows.Forms.ComboBox()
        Me.pScad = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Export = New System.Windows.Forms.Button()
        Me.saveCSV = New System.Windows.Forms.SaveFileDialog()
        CType(Me.pScad, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'lScaduti
        '
        Me.lScaduti.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colIco, Me.colNome, Me.colAbb, Me.colScad})
        Me.lScaduti.Enabled = False
        Me.lScaduti.FullRowSelect = True
        Me.lScaduti.HideSelection = False
        Me.lScaduti.Location = New System.Drawing.Point(4, 108)
        Me.lScaduti.MultiSelect = False
        Me.lScaduti.Name = "lScaduti"
        Me.lScaduti.Size = New System.Drawing.Size(455, 406)
        Me.lScaduti.TabIndex = 11
        Me.lScaduti.UseCompatibleStateImageBehavior = False
        Me.lScaduti.View = System.Windows.Forms.View.Details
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
        'colAbb
        '
        Me.colAbb.Text = "Abbonamento"
        Me.colAbb.Width = 175
        '
        'colScad
        '
        Me.colScad.Text = "Scaduto il"
        Me.colScad.Width = 80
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
        'lAl
        '
        Me.lAl.AutoSize = True
        Me.lAl.BackColor = System.Drawing.Color.Transparent
        Me.lAl.Location = New System.Drawing.Point(162, 79)
        Me.lAl.Name = "lAl"
        Me.lAl.Size = New System.Drawing.Size(15, 13)
        Me.lAl.TabIndex = 123
        Me.lAl.Text = "al"
        '
        'lDal
        '
        Me.lDal.AutoSize = True
        Me.lDal.BackColor = System.Drawing.Color.Transparent
        Me.lDal.Location = New System.Drawing.Point(156, 58)
        Me.lDal.Name = "lDal"
        Me.lDal.Size = New System.Drawing.Size(21, 13)
        Me.lDal.TabIndex = 122
        Me.lDal.Text = "dal"
        '
        'dAl
        '
        Me.dAl.Location = New System.Drawing.Point(177, 76)
        Me.dAl.Name = "dAl"
        Me.dAl.Size = New System.Drawing.Size(177, 20)
        Me.dAl.TabIndex = 6
        '
        'dDal
        '
        Me.dDal.Location = New System.Drawing.Point(177, 55)
        Me.dDal.Name = "dDal"
        Me.dDal.Size = New System.Drawing.Size(177, 20)
        Me.dDal.TabIndex = 5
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
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(32, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(86, 13)
        Me.Label1.TabIndex = 120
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
        'pScad
        '
        Me.pScad.Image = My.Resources.Resources.tempo_scaduto_2_128x128
        Me.pScad.Location = New System.Drawing.Point(374, 8)
        Me.pScad.Name = "pScad"
        Me.pScad.Size = New System.Drawing.Size(83, 83)
        Me.pScad.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pScad.TabIndex = 124
        Me.pScad.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.male_sharp_16x16
        Me.PictureBox2.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 121
        Me.PictureBox2.TabStop = False
        '
        'Export
        '
        Me.Export.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Export.Image = My.Resources.Resources.table_edit_16x16
        Me.Export.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Export.Location = New System.Drawing.Point(11, 79)
        Me.Export.Name = "Export"
        Me.Export.Size = New System.Drawing.Size(75, 24)
        Me.Export.TabIndex = 7
        Me.Export.Text = "Esporta"
        Me.Export.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Export.UseVisualStyleBackColor = True
        '
        'frmAbbScaduti
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(462, 519)
        Me.Controls.Add(Me.Export)
        Me.Controls.Add(Me.pScad)
        Me.Controls.Add(Me.cPeriodo)
        Me.Controls.Add(Me.lAl)
        Me.Controls.Add(Me.lDal)
        Me.Controls.Add(Me.dAl)
        Me.Controls.Add(Me.dDal)
        Me.Controls.Add(Me.rData)
        Me.Controls.Add(Me.rPeriodo)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cUtenti)
        Me.Controls.Add(Me.lScaduti)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAbbScaduti"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ABBONAMENTI SCADUTI"
        CType(Me.pScad, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents cPeriodo As System.Windows.Forms.ComboBox
    Friend WithEvents lAl As System.Windows.Forms.Label
    Friend WithEvents lDal As System.Windows.Forms.Label
    Friend WithEvents dAl As System.Windows.Forms.DateTimePicker
    Friend WithEvents dDal As System.Windows.Forms.DateTimePicker
    Friend WithEvents rData As System.Windows.Forms.RadioButton
    Friend WithEvents rPeriodo As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cUtenti As System.Windows.Forms.ComboBox
    Friend WithEvents colNome As System.Windows.Forms.ColumnHeader
    Friend WithEvents colAbb As System.Windows.Forms.ColumnHeader
    Friend WithEvents colScad As System.Windows.Forms.ColumnHeader
    Private WithEvents lScaduti As System.Windows.Forms.ListView
    Friend WithEvents pScad As System.Windows.Forms.PictureBox
    Friend WithEvents colIco As System.Windows.Forms.ColumnHeader
    Friend WithEvents Export As System.Windows.Forms.Button
    Friend WithEvents saveCSV As System.Windows.Forms.SaveFileDialog
End Class
