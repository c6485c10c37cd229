<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNuovaIscrizione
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
        Me.dInizio = New System.Windows.Forms.DateTimePicker()
        Me.dFine = New System.Windows.Forms.DateTimePicker()
        Me.nQuota = New System.Windows.Forms.NumericUpDown()
        Me.labQuotaValuta = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Salva = New System.Windows.Forms.Button()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Chiudi = New System.Windows.Forms.Button()
        CType(Me.nQuota, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dInizio
        '
        Me.dInizio.Location = New System.Drawing.Point(5, 23)
        Me.dInizio.Name = "dInizio"
        Me.dInizio.Size = New System.Drawing.Size(205, 20)
        Me.dInizio.TabIndex = 1
        '
        'dFine
        '
        Me.dFine.Location = New System.Drawing.Point(5, 66)
        Me.dFine.Name = "dFine"
        Me.dFine.Size = New System.Drawing.Size(205, 20)
        Me.dFine.TabIndex = 2
        '
        'nQuota
        '
        Me.nQuota.DecimalPlaces = 2
        Me.nQuota.Location = New System.Drawing.Point(148, 99)
        Me.nQuota.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.nQuota.Name = "nQuota"
        Me.nQuota.Size = New System.Drawing.Size(62, 20)
        Me.nQuota.TabIndex = 3
        Me.nQuota.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'labQuotaValuta
        '
        Me.labQuotaValuta.AutoSize = True
        Me.labQuotaValuta.Location = New System.Drawing.Point(46, 102)
        Me.labQuotaValuta.Name = "labQuotaValuta"
        Me.labQuotaValuta.Size = New System.Drawing.Size(99, 13)
        Me.labQuotaValuta.TabIndex = 21
        Me.labQuotaValuta.Tag = "Quota d'iscrizione "
        Me.labQuotaValuta.Text = "Quota d'iscrizione €"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(22, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(31, 13)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "Inizio"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(21, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(45, 13)
        Me.Label2.TabIndex = 23
        Me.Label2.Text = "Termine"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.calendar_12_16x16
        Me.PictureBox1.Location = New System.Drawing.Point(5, 49)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 24
        Me.PictureBox1.TabStop = False
        '
        'Salva
        '
        Me.Salva.Image = My.Resources.Resources.button_ok_2_32x32
        Me.Salva.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Salva.Location = New System.Drawing.Point(232, 19)
        Me.Salva.Name = "Salva"
        Me.Salva.Size = New System.Drawing.Size(66, 58)
        Me.Salva.TabIndex = 99
        Me.Salva.Text = "Registra!"
        Me.Salva.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Salva.UseVisualStyleBackColor = True
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.calendar_12_16x16
        Me.PictureBox2.Location = New System.Drawing.Point(5, 6)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 26
        Me.PictureBox2.TabStop = False
        '
        'Chiudi
        '
        Me.Chiudi.Image = My.Resources.Resources.button_cancel_3_16x16
        Me.Chiudi.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Chiudi.Location = New System.Drawing.Point(232, 87)
        Me.Chiudi.Name = "Chiudi"
        Me.Chiudi.Size = New System.Drawing.Size(66, 24)
        Me.Chiudi.TabIndex = 100
        Me.Chiudi.Text = "Annulla"
        Me.Chiudi.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Chiudi.UseVisualStyleBackColor = True
        '
        'frmNuovaIscrizione
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(309, 129)
        Me.Controls.Add(Me.Chiudi)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.Salva)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.nQuota)
        Me.Controls.Add(Me.labQuotaValuta)
        Me.Controls.Add(Me.dFine)
        Me.Controls.Add(Me.dInizio)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNuovaIscrizione"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Registrazione nuova iscrizione"
        CType(Me.nQuota, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents dInizio As DateTimePicker
    Friend WithEvents dFine As DateTimePicker
    Friend WithEvents nQuota As NumericUpDown
    Friend WithEvents labQuotaValuta As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents Salva As Button
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents Chiudi As Button
End Class
