<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgExportAnagrafiche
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
        Me.ckb_anagrafici = New System.Windows.Forms.CheckBox()
        Me.ckb_certificato = New System.Windows.Forms.CheckBox()
        Me.ckb_iscrizione = New System.Windows.Forms.CheckBox()
        Me.ckb_abbonamenti = New System.Windows.Forms.CheckBox()
        Me.Conferma = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ckb_anagrafici
        '
        Me.ckb_anagrafici.AutoSize = True
        Me.ckb_anagrafici.Checked = True
        Me.ckb_anagrafici.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckb_anagrafici.Enabled = False
        Me.ckb_anagrafici.Location = New System.Drawing.Point(3, 3)
        Me.ckb_anagrafici.Name = "ckb_anagrafici"
        Me.ckb_anagrafici.Size = New System.Drawing.Size(95, 17)
        Me.ckb_anagrafici.TabIndex = 0
        Me.ckb_anagrafici.Text = "Dati Anagrafici"
        Me.ckb_anagrafici.UseVisualStyleBackColor = True
        '
        'ckb_certificato
        '
        Me.ckb_certificato.AutoSize = True
        Me.ckb_certificato.Location = New System.Drawing.Point(3, 49)
        Me.ckb_certificato.Name = "ckb_certificato"
        Me.ckb_certificato.Size = New System.Drawing.Size(73, 17)
        Me.ckb_certificato.TabIndex = 5
        Me.ckb_certificato.Text = "Certificato"
        Me.ckb_certificato.UseVisualStyleBackColor = True
        '
        'ckb_iscrizione
        '
        Me.ckb_iscrizione.AutoSize = True
        Me.ckb_iscrizione.Location = New System.Drawing.Point(3, 26)
        Me.ckb_iscrizione.Name = "ckb_iscrizione"
        Me.ckb_iscrizione.Size = New System.Drawing.Size(70, 17)
        Me.ckb_iscrizione.TabIndex = 7
        Me.ckb_iscrizione.Text = "Iscrizione"
        Me.ckb_iscrizione.UseVisualStyleBackColor = True
        '
        'ckb_abbonamenti
        '
        Me.ckb_abbonamenti.AutoSize = True
        Me.ckb_abbonamenti.Location = New System.Drawing.Point(3, 72)
        Me.ckb_abbonamenti.Name = "ckb_abbonamenti"
        Me.ckb_abbonamenti.Size = New System.Drawing.Size(88, 17)
        Me.ckb_abbonamenti.TabIndex = 9
        Me.ckb_abbonamenti.Text = "Abbonamenti"
        Me.ckb_abbonamenti.UseVisualStyleBackColor = True
        '
        'Conferma
        '
        Me.Conferma.Image = Global.velriDex.My.Resources.Resources.print_mgr_32x32
        Me.Conferma.Location = New System.Drawing.Point(40, 125)
        Me.Conferma.Name = "Conferma"
        Me.Conferma.Size = New System.Drawing.Size(123, 45)
        Me.Conferma.TabIndex = 11
        Me.Conferma.Text = "Crea Scheda PDF"
        Me.Conferma.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Conferma.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.ckb_anagrafici)
        Me.FlowLayoutPanel1.Controls.Add(Me.ckb_iscrizione)
        Me.FlowLayoutPanel1.Controls.Add(Me.ckb_certificato)
        Me.FlowLayoutPanel1.Controls.Add(Me.ckb_abbonamenti)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(0, 5)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(203, 107)
        Me.FlowLayoutPanel1.TabIndex = 13
        '
        'dlgExportAnagrafiche
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(203, 176)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.Conferma)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgExportAnagrafiche"
        Me.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Crea Scheda PDF"
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ckb_anagrafici As System.Windows.Forms.CheckBox
    Friend WithEvents ckb_certificato As System.Windows.Forms.CheckBox
    Friend WithEvents ckb_iscrizione As System.Windows.Forms.CheckBox
    Friend WithEvents ckb_abbonamenti As System.Windows.Forms.CheckBox
    Friend WithEvents Conferma As System.Windows.Forms.Button
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
End Class
