<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInit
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInit))
        Me.Attiva = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tKey1 = New System.Windows.Forms.TextBox()
        Me.tKey2 = New System.Windows.Forms.TextBox()
        Me.tKey3 = New System.Windows.Forms.TextBox()
        Me.Chiudi = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tMail = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lGiorni = New System.Windows.Forms.Label()
        Me.DemoStart = New System.Windows.Forms.Button()
        Me.lLicenza = New System.Windows.Forms.Label()
        Me.debugStart = New System.Windows.Forms.Button()
        Me.pSblocca1 = New System.Windows.Forms.Panel()
        Me.pSblocca2 = New System.Windows.Forms.Panel()
        Me.pSblocca3 = New System.Windows.Forms.Panel()
        Me.SuspendLayout()
        '
        'Attiva
        '
        Me.Attiva.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Attiva.Image = My.Resources.Resources.edit_8_16x16
        Me.Attiva.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Attiva.Location = New System.Drawing.Point(295, 341)
        Me.Attiva.Name = "Attiva"
        Me.Attiva.Size = New System.Drawing.Size(95, 30)
        Me.Attiva.TabIndex = 5
        Me.Attiva.Text = "    Attiva!"
        Me.Attiva.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(64, 361)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(51, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Licenza"
        '
        'tKey1
        '
        Me.tKey1.Location = New System.Drawing.Point(128, 358)
        Me.tKey1.MaxLength = 4
        Me.tKey1.Name = "tKey1"
        Me.tKey1.Size = New System.Drawing.Size(30, 20)
        Me.tKey1.TabIndex = 2
        '
        'tKey2
        '
        Me.tKey2.Location = New System.Drawing.Point(184, 358)
        Me.tKey2.MaxLength = 4
        Me.tKey2.Name = "tKey2"
        Me.tKey2.Size = New System.Drawing.Size(30, 20)
        Me.tKey2.TabIndex = 3
        '
        'tKey3
        '
        Me.tKey3.Location = New System.Drawing.Point(240, 358)
        Me.tKey3.MaxLength = 4
        Me.tKey3.Name = "tKey3"
        Me.tKey3.Size = New System.Drawing.Size(30, 20)
        Me.tKey3.TabIndex = 4
        '
        'Chiudi
        '
        Me.Chiudi.Image = My.Resources.Resources.button_cancel_3_32x32
        Me.Chiudi.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Chiudi.Location = New System.Drawing.Point(392, 12)
        Me.Chiudi.Name = "Chiudi"
        Me.Chiudi.Size = New System.Drawing.Size(52, 54)
        Me.Chiudi.TabIndex = 99
        Me.Chiudi.Text = "Esci"
        Me.Chiudi.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Chiudi.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(78, 340)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(37, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Email"
        '
        'tMail
        '
        Me.tMail.Location = New System.Drawing.Point(128, 337)
        Me.tMail.MaxLength = 100
        Me.tMail.Name = "tMail"
        Me.tMail.Size = New System.Drawing.Size(142, 20)
        Me.tMail.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(221, 361)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(11, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "-"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(165, 361)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(11, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "-"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(61, 383)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(213, 13)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Oppure... utilizza il periodo di prova!"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(183, 397)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(70, 13)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Giorni residui:"
        '
        'lGiorni
        '
        Me.lGiorni.AutoSize = True
        Me.lGiorni.BackColor = System.Drawing.Color.Transparent
        Me.lGiorni.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lGiorni.Location = New System.Drawing.Point(250, 397)
        Me.lGiorni.Name = "lGiorni"
        Me.lGiorni.Size = New System.Drawing.Size(21, 13)
        Me.lGiorni.TabIndex = 13
        Me.lGiorni.Text = "30"
        '
        'DemoStart
        '
        Me.DemoStart.Image = My.Resources.Resources.play_10_16x16
        Me.DemoStart.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.DemoStart.Location = New System.Drawing.Point(295, 384)
        Me.DemoStart.Name = "DemoStart"
        Me.DemoStart.Size = New System.Drawing.Size(95, 24)
        Me.DemoStart.TabIndex = 6
        Me.DemoStart.Text = "Avvia Demo"
        Me.DemoStart.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DemoStart.UseVisualStyleBackColor = True
        '
        'lLicenza
        '
        Me.lLicenza.AutoSize = True
        Me.lLicenza.BackColor = System.Drawing.Color.Transparent
        Me.lLicenza.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lLicenza.ForeColor = System.Drawing.Color.White
        Me.lLicenza.Location = New System.Drawing.Point(12, 417)
        Me.lLicenza.Name = "lLicenza"
        Me.lLicenza.Size = New System.Drawing.Size(79, 13)
        Me.lLicenza.TabIndex = 100
        Me.lLicenza.Text = "<strLicenza>"
        '
        'debugStart
        '
        Me.debugStart.BackColor = System.Drawing.Color.White
        Me.debugStart.Image = CType(resources.GetObject("debugStart.Image"), System.Drawing.Image)
        Me.debugStart.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.debugStart.Location = New System.Drawing.Point(392, 84)
        Me.debugStart.Name = "debugStart"
        Me.debugStart.Size = New System.Drawing.Size(52, 69)
        Me.debugStart.TabIndex = 101
        Me.debugStart.Text = "Debug"
        Me.debugStart.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.debugStart.UseVisualStyleBackColor = False
        Me.debugStart.Visible = False
        '
        'pSblocca1
        '
        Me.pSblocca1.BackColor = System.Drawing.Color.Transparent
        Me.pSblocca1.Location = New System.Drawing.Point(12, 28)
        Me.pSblocca1.Name = "pSblocca1"
        Me.pSblocca1.Size = New System.Drawing.Size(55, 50)
        Me.pSblocca1.TabIndex = 102
        Me.pSblocca1.Tag = "0"
        '
        'pSblocca2
        '
        Me.pSblocca2.BackColor = System.Drawing.Color.Transparent
        Me.pSblocca2.Location = New System.Drawing.Point(128, 54)
        Me.pSblocca2.Name = "pSblocca2"
        Me.pSblocca2.Size = New System.Drawing.Size(55, 71)
        Me.pSblocca2.TabIndex = 103
        Me.pSblocca2.Tag = "0"
        '
        'pSblocca3
        '
        Me.pSblocca3.BackColor = System.Drawing.Color.Transparent
        Me.pSblocca3.Location = New System.Drawing.Point(36, 216)
        Me.pSblocca3.Name = "pSblocca3"
        Me.pSblocca3.Size = New System.Drawing.Size(57, 71)
        Me.pSblocca3.TabIndex = 104
        Me.pSblocca3.Tag = "0"
        '
        'frmInit
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackgroundImage = My.Resources.Resources.inserire_codici_450
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ClientSize = New System.Drawing.Size(456, 439)
        Me.ControlBox = False
        Me.Controls.Add(Me.pSblocca3)
        Me.Controls.Add(Me.pSblocca2)
        Me.Controls.Add(Me.pSblocca1)
        Me.Controls.Add(Me.debugStart)
        Me.Controls.Add(Me.lLicenza)
        Me.Controls.Add(Me.DemoStart)
        Me.Controls.Add(Me.lGiorni)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.tMail)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Chiudi)
        Me.Controls.Add(Me.tKey3)
        Me.Controls.Add(Me.tKey2)
        Me.Controls.Add(Me.tKey1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Attiva)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Benvenuti in lanneVex Wellness!"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Attiva As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tKey1 As System.Windows.Forms.TextBox
    Friend WithEvents tKey2 As System.Windows.Forms.TextBox
    Friend WithEvents tKey3 As System.Windows.Forms.TextBox
    Friend WithEvents Chiudi As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tMail As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lGiorni As System.Windows.Forms.Label
    Friend WithEvents DemoStart As System.Windows.Forms.Button
    Friend WithEvents lLicenza As System.Windows.Forms.Label
    Friend WithEvents debugStart As System.Windows.Forms.Button
    Friend WithEvents pSblocca1 As System.Windows.Forms.Panel
    Friend WithEvents pSblocca2 As System.Windows.Forms.Panel
    Friend WithEvents pSblocca3 As System.Windows.Forms.Panel
End Class
