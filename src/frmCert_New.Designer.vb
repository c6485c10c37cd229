<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCert_New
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
        Me.datePresentazione = New System.Windows.Forms.DateTimePicker()
        Me.dateScadenza = New System.Windows.Forms.DateTimePicker()
        Me.txNote = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Annulla = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Salva = New System.Windows.Forms.Button()
        Me.cDescrizione = New System.Windows.Forms.ComboBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'datePresentazione
        '
        Me.datePresentazione.Location = New System.Drawing.Point(73, 30)
        Me.datePresentazione.Name = "datePresentazione"
        Me.datePresentazione.Size = New System.Drawing.Size(200, 20)
        Me.datePresentazione.TabIndex = 3
        '
        'dateScadenza
        '
        Me.dateScadenza.Location = New System.Drawing.Point(73, 56)
        Me.dateScadenza.Name = "dateScadenza"
        Me.dateScadenza.Size = New System.Drawing.Size(200, 20)
        Me.dateScadenza.TabIndex = 5
        '
        'txNote
        '
        Me.txNote.Location = New System.Drawing.Point(73, 96)
        Me.txNote.MaxLength = 2000
        Me.txNote.Multiline = True
        Me.txNote.Name = "txNote"
        Me.txNote.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txNote.Size = New System.Drawing.Size(200, 49)
        Me.txNote.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(70, 81)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(30, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Note"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 33)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Presentato il"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(16, 59)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(55, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Scadenza"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 7)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(62, 13)
        Me.Label4.TabIndex = 101
        Me.Label4.Text = "Descrizione"
        '
        'Annulla
        '
        Me.Annulla.Image = Global.velriDex.My.Resources.Resources.mini_no
        Me.Annulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Annulla.Location = New System.Drawing.Point(292, 121)
        Me.Annulla.Name = "Annulla"
        Me.Annulla.Size = New System.Drawing.Size(64, 24)
        Me.Annulla.TabIndex = 100
        Me.Annulla.Text = "Chiudi"
        Me.Annulla.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Annulla.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = Global.velriDex.My.Resources.Resources.doctor64
        Me.PictureBox1.Location = New System.Drawing.Point(1, 86)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(47, 64)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 7
        Me.PictureBox1.TabStop = False
        '
        'Salva
        '
        Me.Salva.Image = Global.velriDex.My.Resources.Resources.filesaveas_32x32
        Me.Salva.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Salva.Location = New System.Drawing.Point(292, 41)
        Me.Salva.Name = "Salva"
        Me.Salva.Size = New System.Drawing.Size(64, 62)
        Me.Salva.TabIndex = 99
        Me.Salva.Text = "Salva"
        Me.Salva.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Salva.UseVisualStyleBackColor = True
        '
        'cDescrizione
        '
        Me.cDescrizione.FormattingEnabled = True
        Me.cDescrizione.Items.AddRange(New Object() {"Certificato di idoneità all'attività sportiva non agonistica", "Certificato di idoneità all'attività sportiva agonistica", "Autocertificazione"})
        Me.cDescrizione.Location = New System.Drawing.Point(73, 4)
        Me.cDescrizione.Name = "cDescrizione"
        Me.cDescrizione.Size = New System.Drawing.Size(283, 21)
        Me.cDescrizione.TabIndex = 1
        '
        'frmCert_New
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(363, 151)
        Me.Controls.Add(Me.cDescrizione)
        Me.Controls.Add(Me.Annulla)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txNote)
        Me.Controls.Add(Me.dateScadenza)
        Me.Controls.Add(Me.Salva)
        Me.Controls.Add(Me.datePresentazione)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCert_New"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Registra Certificato"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents datePresentazione As System.Windows.Forms.DateTimePicker
    Friend WithEvents Salva As System.Windows.Forms.Button
    Friend WithEvents dateScadenza As System.Windows.Forms.DateTimePicker
    Friend WithEvents txNote As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Annulla As System.Windows.Forms.Button
    Friend WithEvents cDescrizione As System.Windows.Forms.ComboBox
End Class
