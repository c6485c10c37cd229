<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmPopUp
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.lNome = New System.Windows.Forms.Label()
        Me.lTerm = New System.Windows.Forms.Label()
        Me.lAbb = New System.Windows.Forms.Label()
        Me.lIscr = New System.Windows.Forms.Label()
        Me.lCert = New System.Windows.Forms.Label()
        Me.lAbbData = New System.Windows.Forms.Label()
        Me.lCertData = New System.Windows.Forms.Label()
        Me.lIscrData = New System.Windows.Forms.Label()
        Me.pFoto = New System.Windows.Forms.PictureBox()
        Me.bgPopUp = New System.ComponentModel.BackgroundWorker()
        Me.bgChiudi = New System.ComponentModel.BackgroundWorker()
        CType(Me.pFoto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lNome
        '
        Me.lNome.BackColor = System.Drawing.Color.Transparent
        Me.lNome.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lNome.ForeColor = System.Drawing.Color.DarkBlue
        Me.lNome.Location = New System.Drawing.Point(199, 12)
        Me.lNome.Name = "lNome"
        Me.lNome.Size = New System.Drawing.Size(328, 25)
        Me.lNome.TabIndex = 0
        Me.lNome.Text = "<COGNOME NOME>"
        '
        'lTerm
        '
        Me.lTerm.AutoSize = True
        Me.lTerm.BackColor = System.Drawing.Color.Transparent
        Me.lTerm.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lTerm.ForeColor = System.Drawing.Color.Black
        Me.lTerm.Location = New System.Drawing.Point(200, 200)
        Me.lTerm.Name = "lTerm"
        Me.lTerm.Size = New System.Drawing.Size(119, 20)
        Me.lTerm.TabIndex = 32
        Me.lTerm.Text = "<TERMINALE>"
        '
        'lAbb
        '
        Me.lAbb.AutoSize = True
        Me.lAbb.BackColor = System.Drawing.Color.Transparent
        Me.lAbb.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lAbb.ForeColor = System.Drawing.Color.Indigo
        Me.lAbb.Location = New System.Drawing.Point(200, 40)
        Me.lAbb.Name = "lAbb"
        Me.lAbb.Size = New System.Drawing.Size(150, 20)
        Me.lAbb.TabIndex = 33
        Me.lAbb.Text = "<ABBONAMENTO>"
        '
        'lIscr
        '
        Me.lIscr.AutoSize = True
        Me.lIscr.BackColor = System.Drawing.Color.Transparent
        Me.lIscr.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lIscr.Location = New System.Drawing.Point(200, 89)
        Me.lIscr.Name = "lIscr"
        Me.lIscr.Size = New System.Drawing.Size(94, 20)
        Me.lIscr.TabIndex = 34
        Me.lIscr.Text = "<Iscrizione>"
        '
        'lCert
        '
        Me.lCert.AutoSize = True
        Me.lCert.BackColor = System.Drawing.Color.Transparent
        Me.lCert.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lCert.Location = New System.Drawing.Point(200, 142)
        Me.lCert.Name = "lCert"
        Me.lCert.Size = New System.Drawing.Size(123, 20)
        Me.lCert.TabIndex = 35
        Me.lCert.Text = "<Certificazione>"
        '
        'lAbbData
        '
        Me.lAbbData.AutoSize = True
        Me.lAbbData.BackColor = System.Drawing.Color.Transparent
        Me.lAbbData.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lAbbData.ForeColor = System.Drawing.Color.Indigo
        Me.lAbbData.Location = New System.Drawing.Point(200, 60)
        Me.lAbbData.Name = "lAbbData"
        Me.lAbbData.Size = New System.Drawing.Size(91, 20)
        Me.lAbbData.TabIndex = 36
        Me.lAbbData.Text = "<DataAbb>"
        '
        'lCertData
        '
        Me.lCertData.AutoSize = True
        Me.lCertData.BackColor = System.Drawing.Color.Transparent
        Me.lCertData.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lCertData.Location = New System.Drawing.Point(200, 162)
        Me.lCertData.Name = "lCertData"
        Me.lCertData.Size = New System.Drawing.Size(158, 20)
        Me.lCertData.TabIndex = 38
        Me.lCertData.Text = "<DataCertificazione>"
        '
        'lIscrData
        '
        Me.lIscrData.AutoSize = True
        Me.lIscrData.BackColor = System.Drawing.Color.Transparent
        Me.lIscrData.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lIscrData.Location = New System.Drawing.Point(200, 109)
        Me.lIscrData.Name = "lIscrData"
        Me.lIscrData.Size = New System.Drawing.Size(129, 20)
        Me.lIscrData.TabIndex = 37
        Me.lIscrData.Text = "<DataIscrizione>"
        '
        'pFoto
        '
        Me.pFoto.BackgroundImage = My.Resources.Resources.maciste
        Me.pFoto.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pFoto.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pFoto.Location = New System.Drawing.Point(12, 12)
        Me.pFoto.Name = "pFoto"
        Me.pFoto.Size = New System.Drawing.Size(172, 208)
        Me.pFoto.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pFoto.TabIndex = 31
        Me.pFoto.TabStop = False
        '
        'frmPopUp
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BackgroundImage = My.Resources.Resources.bgpopup
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(543, 232)
        Me.ControlBox = False
        Me.Controls.Add(Me.lCertData)
        Me.Controls.Add(Me.lIscrData)
        Me.Controls.Add(Me.lAbbData)
        Me.Controls.Add(Me.lCert)
        Me.Controls.Add(Me.lIscr)
        Me.Controls.Add(Me.lAbb)
        Me.Controls.Add(Me.lTerm)
        Me.Controls.Add(Me.pFoto)
        Me.Controls.Add(Me.lNome)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPopUp"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "frmPopUp"
        CType(Me.pFoto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lNome As Label
    Friend WithEvents lTerm As Label
    Friend WithEvents pFoto As PictureBox
    Friend WithEvents lAbb As Label
    Friend WithEvents lIscr As Label
    Friend WithEvents lCert As Label
    Friend WithEvents lAbbData As Label
    Friend WithEvents lCertData As Label
    Friend WithEvents lIscrData As Label
    Friend WithEvents bgPopUp As System.ComponentModel.BackgroundWorker
    Friend WithEvents bgChiudi As System.ComponentModel.BackgroundWorker
End Class
