<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNuovoAccesso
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
        Me.cUtenti = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cAbbonamenti = New System.Windows.Forms.ComboBox()
        Me.checkAbbScad = New System.Windows.Forms.CheckBox()
        Me.dData = New System.Windows.Forms.DateTimePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.dOra = New System.Windows.Forms.DateTimePicker()
        Me.Canc = New System.Windows.Forms.Button()
        Me.Salva = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'cUtenti
        '
        Me.cUtenti.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cUtenti.FormattingEnabled = True
        Me.cUtenti.Location = New System.Drawing.Point(5, 20)
        Me.cUtenti.Name = "cUtenti"
        Me.cUtenti.Size = New System.Drawing.Size(259, 21)
        Me.cUtenti.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Iscritti:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Abbonamenti disponibili:"
        '
        'cAbbonamenti
        '
        Me.cAbbonamenti.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cAbbonamenti.FormattingEnabled = True
        Me.cAbbonamenti.Location = New System.Drawing.Point(5, 67)
        Me.cAbbonamenti.Name = "cAbbonamenti"
        Me.cAbbonamenti.Size = New System.Drawing.Size(259, 21)
        Me.cAbbonamenti.TabIndex = 2
        '
        'checkAbbScad
        '
        Me.checkAbbScad.AutoSize = True
        Me.checkAbbScad.BackColor = System.Drawing.Color.Transparent
        Me.checkAbbScad.Location = New System.Drawing.Point(8, 90)
        Me.checkAbbScad.Name = "checkAbbScad"
        Me.checkAbbScad.Size = New System.Drawing.Size(95, 17)
        Me.checkAbbScad.TabIndex = 4
        Me.checkAbbScad.Text = "Mostra scaduti"
        Me.checkAbbScad.UseVisualStyleBackColor = False
        '
        'dData
        '
        Me.dData.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dData.Location = New System.Drawing.Point(36, 122)
        Me.dData.Name = "dData"
        Me.dData.Size = New System.Drawing.Size(88, 20)
        Me.dData.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(5, 125)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(30, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Data"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(11, 150)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(24, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Ora"
        '
        'dOra
        '
        Me.dOra.CustomFormat = "HH:mm"
        Me.dOra.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dOra.Location = New System.Drawing.Point(36, 148)
        Me.dOra.Name = "dOra"
        Me.dOra.ShowUpDown = True
        Me.dOra.Size = New System.Drawing.Size(60, 20)
        Me.dOra.TabIndex = 7
        '
        'Canc
        '
        Me.Canc.Image = My.Resources.Resources.trash_24_32x32
        Me.Canc.Location = New System.Drawing.Point(218, 114)
        Me.Canc.Name = "Canc"
        Me.Canc.Size = New System.Drawing.Size(46, 57)
        Me.Canc.TabIndex = 10
        Me.Canc.UseVisualStyleBackColor = True
        '
        'Salva
        '
        Me.Salva.Image = My.Resources.Resources.filesaveas_32x32
        Me.Salva.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Salva.Location = New System.Drawing.Point(143, 114)
        Me.Salva.Name = "Salva"
        Me.Salva.Size = New System.Drawing.Size(69, 57)
        Me.Salva.TabIndex = 9
        Me.Salva.Text = "Registra!"
        Me.Salva.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Salva.UseVisualStyleBackColor = True
        '
        'frmNuovoAccesso
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(270, 181)
        Me.Controls.Add(Me.Canc)
        Me.Controls.Add(Me.Salva)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.dOra)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.dData)
        Me.Controls.Add(Me.checkAbbScad)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cAbbonamenti)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cUtenti)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNuovoAccesso"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Registrazione Manuale Accesso"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cUtenti As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cAbbonamenti As System.Windows.Forms.ComboBox
    Friend WithEvents checkAbbScad As System.Windows.Forms.CheckBox
    Friend WithEvents dData As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents dOra As System.Windows.Forms.DateTimePicker
    Friend WithEvents Salva As System.Windows.Forms.Button
    Friend WithEvents Canc As System.Windows.Forms.Button
End Class
