<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPwd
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
        Me.txPwd = New System.Windows.Forms.TextBox()
        Me.labTitolo = New System.Windows.Forms.Label()
        Me.pPwd = New System.Windows.Forms.Panel()
        Me.labRecuperoPwd = New System.Windows.Forms.Label()
        Me.pictKey = New System.Windows.Forms.PictureBox()
        Me.Ok = New System.Windows.Forms.Button()
        Me.Annulla = New System.Windows.Forms.Button()
        Me.pPwd.SuspendLayout()
        CType(Me.pictKey, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txPwd
        '
        Me.txPwd.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txPwd.Location = New System.Drawing.Point(47, 32)
        Me.txPwd.MaxLength = 27
        Me.txPwd.Name = "txPwd"
        Me.txPwd.Size = New System.Drawing.Size(279, 26)
        Me.txPwd.TabIndex = 0
        Me.txPwd.UseSystemPasswordChar = True
        '
        'labTitolo
        '
        Me.labTitolo.AutoSize = True
        Me.labTitolo.BackColor = System.Drawing.Color.Transparent
        Me.labTitolo.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labTitolo.ForeColor = System.Drawing.Color.Black
        Me.labTitolo.Location = New System.Drawing.Point(42, 3)
        Me.labTitolo.Name = "labTitolo"
        Me.labTitolo.Size = New System.Drawing.Size(101, 26)
        Me.labTitolo.TabIndex = 3
        Me.labTitolo.Text = "[labTitolo]"
        '
        'pPwd
        '
        Me.pPwd.BackColor = System.Drawing.Color.AliceBlue
        Me.pPwd.BackgroundImage = Global.velriDex.My.Resources.Resources.bg_binary
        Me.pPwd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pPwd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pPwd.Controls.Add(Me.labRecuperoPwd)
        Me.pPwd.Controls.Add(Me.labTitolo)
        Me.pPwd.Controls.Add(Me.pictKey)
        Me.pPwd.Controls.Add(Me.txPwd)
        Me.pPwd.Controls.Add(Me.Ok)
        Me.pPwd.Controls.Add(Me.Annulla)
        Me.pPwd.Location = New System.Drawing.Point(8, 176)
        Me.pPwd.Name = "pPwd"
        Me.pPwd.Size = New System.Drawing.Size(439, 67)
        Me.pPwd.TabIndex = 5
        '
        'labRecuperoPwd
        '
        Me.labRecuperoPwd.AutoSize = True
        Me.labRecuperoPwd.BackColor = System.Drawing.Color.Transparent
        Me.labRecuperoPwd.Font = New System.Drawing.Font("Calibri", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labRecuperoPwd.Location = New System.Drawing.Point(300, 0)
        Me.labRecuperoPwd.Name = "labRecuperoPwd"
        Me.labRecuperoPwd.Size = New System.Drawing.Size(134, 30)
        Me.labRecuperoPwd.TabIndex = 6
        Me.labRecuperoPwd.Text = "Password dimenticata?" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Digita la licenza!"
        Me.labRecuperoPwd.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.labRecuperoPwd.Visible = False
        '
        'pictKey
        '
        Me.pictKey.BackColor = System.Drawing.Color.Transparent
        Me.pictKey.Image = Global.velriDex.My.Resources.Resources.password_3_32x32
        Me.pictKey.Location = New System.Drawing.Point(8, 26)
        Me.pictKey.Name = "pictKey"
        Me.pictKey.Size = New System.Drawing.Size(32, 32)
        Me.pictKey.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pictKey.TabIndex = 4
        Me.pictKey.TabStop = False
        '
        'Ok
        '
        Me.Ok.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Ok.Image = Global.velriDex.My.Resources.Resources.button_ok_2_16x16
        Me.Ok.Location = New System.Drawing.Point(330, 32)
        Me.Ok.Name = "Ok"
        Me.Ok.Size = New System.Drawing.Size(25, 25)
        Me.Ok.TabIndex = 1
        Me.Ok.UseVisualStyleBackColor = True
        '
        'Annulla
        '
        Me.Annulla.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Annulla.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Annulla.Image = Global.velriDex.My.Resources.Resources.button_cancel_3_16x16
        Me.Annulla.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Annulla.Location = New System.Drawing.Point(359, 32)
        Me.Annulla.Name = "Annulla"
        Me.Annulla.Size = New System.Drawing.Size(68, 25)
        Me.Annulla.TabIndex = 2
        Me.Annulla.Text = "Annulla"
        Me.Annulla.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Annulla.UseVisualStyleBackColor = True
        '
        'frmPwd
        '
        Me.AcceptButton = Me.Ok
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImage = Global.velriDex.My.Resources.Resources.bgpwd
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.CancelButton = Me.Annulla
        Me.ClientSize = New System.Drawing.Size(455, 252)
        Me.Controls.Add(Me.pPwd)
        Me.Cursor = System.Windows.Forms.Cursors.SizeAll
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.Name = "frmPwd"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Digitare Password"
        Me.pPwd.ResumeLayout(False)
        Me.pPwd.PerformLayout()
        CType(Me.pictKey, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txPwd As System.Windows.Forms.TextBox
    Friend WithEvents Ok As System.Windows.Forms.Button
    Friend WithEvents Annulla As System.Windows.Forms.Button
    Friend WithEvents labTitolo As System.Windows.Forms.Label
    Friend WithEvents pictKey As System.Windows.Forms.PictureBox
    Friend WithEvents pPwd As System.Windows.Forms.Panel
    Friend WithEvents labRecuperoPwd As System.Windows.Forms.Label
End Class
