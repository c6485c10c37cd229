<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUserList_set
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
        Me.ckID = New System.Windows.Forms.CheckBox()
        Me.ckNome = New System.Windows.Forms.CheckBox()
        Me.ckCard = New System.Windows.Forms.CheckBox()
        Me.ckPsw = New System.Windows.Forms.CheckBox()
        Me.ckMail = New System.Windows.Forms.CheckBox()
        Me.ckTel1 = New System.Windows.Forms.CheckBox()
        Me.ckNascita = New System.Windows.Forms.CheckBox()
        Me.ckStato = New System.Windows.Forms.CheckBox()
        Me.Ok = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.ckTel2 = New System.Windows.Forms.CheckBox()
        Me.ckUltimaReg = New System.Windows.Forms.CheckBox()
        Me.ckScadenza = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'ckID
        '
        Me.ckID.AutoSize = True
        Me.ckID.Checked = True
        Me.ckID.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckID.Enabled = False
        Me.ckID.Location = New System.Drawing.Point(12, 12)
        Me.ckID.Name = "ckID"
        Me.ckID.Size = New System.Drawing.Size(41, 21)
        Me.ckID.TabIndex = 0
        Me.ckID.Text = "ID"
        Me.ckID.UseVisualStyleBackColor = True
        '
        'ckNome
        '
        Me.ckNome.AutoSize = True
        Me.ckNome.Checked = True
        Me.ckNome.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckNome.Enabled = False
        Me.ckNome.Location = New System.Drawing.Point(12, 35)
        Me.ckNome.Name = "ckNome"
        Me.ckNome.Size = New System.Drawing.Size(112, 21)
        Me.ckNome.TabIndex = 1
        Me.ckNome.Text = "Nome Utente"
        Me.ckNome.UseVisualStyleBackColor = True
        '
        'ckCard
        '
        Me.ckCard.AutoSize = True
        Me.ckCard.Checked = True
        Me.ckCard.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckCard.Location = New System.Drawing.Point(12, 58)
        Me.ckCard.Name = "ckCard"
        Me.ckCard.Size = New System.Drawing.Size(59, 21)
        Me.ckCard.TabIndex = 2
        Me.ckCard.Text = "Card"
        Me.ckCard.UseVisualStyleBackColor = True
        '
        'ckPsw
        '
        Me.ckPsw.AutoSize = True
        Me.ckPsw.Checked = True
        Me.ckPsw.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckPsw.Location = New System.Drawing.Point(12, 81)
        Me.ckPsw.Name = "ckPsw"
        Me.ckPsw.Size = New System.Drawing.Size(93, 21)
        Me.ckPsw.TabIndex = 3
        Me.ckPsw.Text = "Password"
        Me.ckPsw.UseVisualStyleBackColor = True
        '
        'ckMail
        '
        Me.ckMail.AutoSize = True
        Me.ckMail.Checked = True
        Me.ckMail.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckMail.Location = New System.Drawing.Point(12, 104)
        Me.ckMail.Name = "ckMail"
        Me.ckMail.Size = New System.Drawing.Size(64, 21)
        Me.ckMail.TabIndex = 4
        Me.ckMail.Text = "Email"
        Me.ckMail.UseVisualStyleBackColor = True
        '
        'ckTel1
        '
        Me.ckTel1.AutoSize = True
        Me.ckTel1.Checked = True
        Me.ckTel1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckTel1.Location = New System.Drawing.Point(12, 127)
        Me.ckTel1.Name = "ckTel1"
        Me.ckTel1.Size = New System.Drawing.Size(136, 21)
        Me.ckTel1.TabIndex = 5
        Me.ckTel1.Text = "Telefono (Mobile)"
        Me.ckTel1.UseVisualStyleBackColor = True
        '
        'ckNascita
        '
        Me.ckNascita.AutoSize = True
        Me.ckNascita.Checked = True
        Me.ckNascita.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckNascita.Location = New System.Drawing.Point(12, 173)
        Me.ckNascita.Name = "ckNascita"
        Me.ckNascita.Size = New System.Drawing.Size(124, 21)
        Me.ckNascita.TabIndex = 7
        Me.ckNascita.Text = "Data di nascita"
        Me.ckNascita.UseVisualStyleBackColor = True
        '
        'ckStato
        '
        Me.ckStato.AutoSize = True
        Me.ckStato.Checked = True
        Me.ckStato.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckStato.Location = New System.Drawing.Point(12, 196)
        Me.ckStato.Name = "ckStato"
        Me.ckStato.Size = New System.Drawing.Size(61, 21)
        Me.ckStato.TabIndex = 8
        Me.ckStato.Text = "Stato"
        Me.ckStato.UseVisualStyleBackColor = True
        '
        'Ok
        '
        Me.Ok.Image = Global.velriDex.My.Resources.Resources.button_ok_2_32x32
        Me.Ok.Location = New System.Drawing.Point(163, 12)
        Me.Ok.Name = "Ok"
        Me.Ok.Size = New System.Drawing.Size(48, 48)
        Me.Ok.TabIndex = 98
        Me.Ok.UseVisualStyleBackColor = True
        '
        'Cancel
        '
        Me.Cancel.Image = Global.velriDex.My.Resources.Resources.button_cancel_3_32x32
        Me.Cancel.Location = New System.Drawing.Point(163, 63)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(48, 48)
        Me.Cancel.TabIndex = 99
        Me.Cancel.UseVisualStyleBackColor = True
        '
        'ckTel2
        '
        Me.ckTel2.AutoSize = True
        Me.ckTel2.Checked = True
        Me.ckTel2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckTel2.Location = New System.Drawing.Point(12, 150)
        Me.ckTel2.Name = "ckTel2"
        Me.ckTel2.Size = New System.Drawing.Size(131, 21)
        Me.ckTel2.TabIndex = 6
        Me.ckTel2.Text = "Telefono (Fisso)"
        Me.ckTel2.UseVisualStyleBackColor = True
        '
        'ckUltimaReg
        '
        Me.ckUltimaReg.AutoSize = True
        Me.ckUltimaReg.Checked = True
        Me.ckUltimaReg.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckUltimaReg.Location = New System.Drawing.Point(12, 219)
        Me.ckUltimaReg.Name = "ckUltimaReg"
        Me.ckUltimaReg.Size = New System.Drawing.Size(128, 21)
        Me.ckUltimaReg.TabIndex = 9
        Me.ckUltimaReg.Text = "Ultimo accesso"
        Me.ckUltimaReg.UseVisualStyleBackColor = True
        '
        'ckScadenza
        '
        Me.ckScadenza.AutoSize = True
        Me.ckScadenza.Checked = True
        Me.ckScadenza.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckScadenza.Location = New System.Drawing.Point(12, 242)
        Me.ckScadenza.Name = "ckScadenza"
        Me.ckScadenza.Size = New System.Drawing.Size(93, 21)
        Me.ckScadenza.TabIndex = 10
        Me.ckScadenza.Text = "Scadenza"
        Me.ckScadenza.UseVisualStyleBackColor = True
        '
        'frmUserList_set
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(219, 269)
        Me.Controls.Add(Me.ckScadenza)
        Me.Controls.Add(Me.ckUltimaReg)
        Me.Controls.Add(Me.ckTel2)
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.Ok)
        Me.Controls.Add(Me.ckStato)
        Me.Controls.Add(Me.ckNascita)
        Me.Controls.Add(Me.ckTel1)
        Me.Controls.Add(Me.ckMail)
        Me.Controls.Add(Me.ckPsw)
        Me.Controls.Add(Me.ckCard)
        Me.Controls.Add(Me.ckNome)
        Me.Controls.Add(Me.ckID)
        Me.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUserList_set"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Campi visualizzati:"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ckID As System.Windows.Forms.CheckBox
    Friend WithEvents ckNome As System.Windows.Forms.CheckBox
    Friend WithEvents ckCard As System.Windows.Forms.CheckBox
    Friend WithEvents ckPsw As System.Windows.Forms.CheckBox
    Friend WithEvents ckMail As System.Windows.Forms.CheckBox
    Friend WithEvents ckTel1 As System.Windows.Forms.CheckBox
    Friend WithEvents ckNascita As System.Windows.Forms.CheckBox
    Friend WithEvents ckStato As System.Windows.Forms.CheckBox
    Friend WithEvents Ok As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents ckTel2 As System.Windows.Forms.CheckBox
    Friend WithEvents ckUltimaReg As System.Windows.Forms.CheckBox
    Friend WithEvents ckScadenza As System.Windows.Forms.CheckBox
End Class
