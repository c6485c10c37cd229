<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmScreen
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
        Me.components = New System.ComponentModel.Container()
        Me.lAbbScad = New System.Windows.Forms.Label()
        Me.lCert = New System.Windows.Forms.Label()
        Me.lNome = New System.Windows.Forms.Label()
        Me.lIscr = New System.Windows.Forms.Label()
        Me.lRientri = New System.Windows.Forms.Label()
        Me.lCustom = New System.Windows.Forms.Label()
        Me.pIscr = New System.Windows.Forms.PictureBox()
        Me.pCert = New System.Windows.Forms.PictureBox()
        Me.pictCopri = New System.Windows.Forms.PictureBox()
        Me.pAbb = New System.Windows.Forms.PictureBox()
        Me.tmrTick = New System.Windows.Forms.Timer(Me.components)
        Me.pCustom = New System.Windows.Forms.Panel()
        Me.pNome = New System.Windows.Forms.Panel()
        Me.lAbbGiorni = New System.Windows.Forms.Label()
        Me.pRientri = New System.Windows.Forms.PictureBox()
        CType(Me.pIscr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pCert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pictCopri, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pAbb, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pCustom.SuspendLayout()
        Me.pNome.SuspendLayout()
        CType(Me.pRientri, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lAbbScad
        '
        Me.lAbbScad.AutoSize = True
        Me.lAbbScad.BackColor = System.Drawing.Color.Transparent
        Me.lAbbScad.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lAbbScad.ForeColor = System.Drawing.Color.Green
        Me.lAbbScad.Location = New System.Drawing.Point(22, 125)
        Me.lAbbScad.Name = "lAbbScad"
        Me.lAbbScad.Size = New System.Drawing.Size(722, 42)
        Me.lAbbScad.TabIndex = 1
        Me.lAbbScad.Text = "Il tuo abbonamento scadrà il 01/01/2020"
        '
        'lCert
        '
        Me.lCert.AutoSize = True
        Me.lCert.BackColor = System.Drawing.Color.Transparent
        Me.lCert.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lCert.ForeColor = System.Drawing.Color.DarkRed
        Me.lCert.Location = New System.Drawing.Point(82, 318)
        Me.lCert.Name = "lCert"
        Me.lCert.Size = New System.Drawing.Size(551, 78)
        Me.lCert.TabIndex = 7
        Me.lCert.Text = "ATTENZIONE!" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Consegnare certificazione medica!"
        '
        'lNome
        '
        Me.lNome.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lNome.BackColor = System.Drawing.Color.Transparent
        Me.lNome.Font = New System.Drawing.Font("Microsoft Sans Serif", 39.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lNome.Location = New System.Drawing.Point(0, 0)
        Me.lNome.Name = "lNome"
        Me.lNome.Size = New System.Drawing.Size(789, 70)
        Me.lNome.TabIndex = 0
        Me.lNome.Text = "Ciao, Mario!"
        Me.lNome.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lIscr
        '
        Me.lIscr.AutoSize = True
        Me.lIscr.BackColor = System.Drawing.Color.Transparent
        Me.lIscr.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lIscr.ForeColor = System.Drawing.Color.Green
        Me.lIscr.Location = New System.Drawing.Point(82, 268)
        Me.lIscr.Name = "lIscr"
        Me.lIscr.Size = New System.Drawing.Size(547, 39)
        Me.lIscr.TabIndex = 6
        Me.lIscr.Text = "Iscrizione valida fino al 01/01/2020"
        '
        'lRientri
        '
        Me.lRientri.AutoSize = True
        Me.lRientri.BackColor = System.Drawing.Color.Transparent
        Me.lRientri.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lRientri.ForeColor = System.Drawing.Color.Chocolate
        Me.lRientri.Location = New System.Drawing.Point(23, 209)
        Me.lRientri.Name = "lRientri"
        Me.lRientri.Size = New System.Drawing.Size(469, 42)
        Me.lRientri.TabIndex = 3
        Me.lRientri.Text = "Ingressi residui:  10 su 25"
        '
        'lCustom
        '
        Me.lCustom.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lCustom.BackColor = System.Drawing.Color.Transparent
        Me.lCustom.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lCustom.ForeColor = System.Drawing.Color.Indigo
        Me.lCustom.Location = New System.Drawing.Point(0, 0)
        Me.lCustom.Name = "lCustom"
        Me.lCustom.Size = New System.Drawing.Size(791, 42)
        Me.lCustom.TabIndex = 7
        Me.lCustom.Text = "<Messaggio Personalizzato>"
        Me.lCustom.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pIscr
        '
        Me.pIscr.BackColor = System.Drawing.Color.Transparent
        Me.pIscr.BackgroundImage = Global.velriDex.My.Resources.Resources.wellness_iscrizione_ico
        Me.pIscr.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pIscr.Location = New System.Drawing.Point(29, 419)
        Me.pIscr.Name = "pIscr"
        Me.pIscr.Size = New System.Drawing.Size(64, 64)
        Me.pIscr.TabIndex = 9
        Me.pIscr.TabStop = False
        '
        'pCert
        '
        Me.pCert.BackColor = System.Drawing.Color.Transparent
        Me.pCert.BackgroundImage = Global.velriDex.My.Resources.Resources.doctor_assistant_128x128
        Me.pCert.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pCert.Location = New System.Drawing.Point(99, 419)
        Me.pCert.Name = "pCert"
        Me.pCert.Size = New System.Drawing.Size(64, 64)
        Me.pCert.TabIndex = 8
        Me.pCert.TabStop = False
        '
        'pictCopri
        '
        Me.pictCopri.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pictCopri.BackColor = System.Drawing.Color.White
        Me.pictCopri.BackgroundImage = Global.velriDex.My.Resources.Resources.fondo_wellness
        Me.pictCopri.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pictCopri.Location = New System.Drawing.Point(0, 0)
        Me.pictCopri.Name = "pictCopri"
        Me.pictCopri.Size = New System.Drawing.Size(23, 21)
        Me.pictCopri.TabIndex = 5
        Me.pictCopri.TabStop = False
        '
        'pAbb
        '
        Me.pAbb.BackgroundImage = Global.velriDex.My.Resources.Resources.maciste
        Me.pAbb.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pAbb.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pAbb.Location = New System.Drawing.Point(169, 419)
        Me.pAbb.Name = "pAbb"
        Me.pAbb.Size = New System.Drawing.Size(64, 64)
        Me.pAbb.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pAbb.TabIndex = 10
        Me.pAbb.TabStop = False
        '
        'tmrTick
        '
        '
        'pCustom
        '
        Me.pCustom.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pCustom.BackColor = System.Drawing.Color.Transparent
        Me.pCustom.BackgroundImage = Global.velriDex.My.Resources.Resources.box_azzurro_70
        Me.pCustom.Controls.Add(Me.lCustom)
        Me.pCustom.Location = New System.Drawing.Point(0, 486)
        Me.pCustom.Name = "pCustom"
        Me.pCustom.Size = New System.Drawing.Size(791, 42)
        Me.pCustom.TabIndex = 11
        '
        'pNome
        '
        Me.pNome.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pNome.BackColor = System.Drawing.Color.Transparent
        Me.pNome.BackgroundImage = Global.velriDex.My.Resources.Resources.box_bianco_70
        Me.pNome.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pNome.Controls.Add(Me.lNome)
        Me.pNome.Location = New System.Drawing.Point(0, 36)
        Me.pNome.Name = "pNome"
        Me.pNome.Size = New System.Drawing.Size(791, 70)
        Me.pNome.TabIndex = 12
        '
        'lAbbGiorni
        '
        Me.lAbbGiorni.AutoSize = True
        Me.lAbbGiorni.BackColor = System.Drawing.Color.Transparent
        Me.lAbbGiorni.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lAbbGiorni.ForeColor = System.Drawing.Color.Chocolate
        Me.lAbbGiorni.Location = New System.Drawing.Point(23, 167)
        Me.lAbbGiorni.Name = "lAbbGiorni"
        Me.lAbbGiorni.Size = New System.Drawing.Size(414, 42)
        Me.lAbbGiorni.TabIndex = 2
        Me.lAbbGiorni.Text = "Giorni residui:  2 su 10"
        '
        'pRientri
        '
        Me.pRientri.BackColor = System.Drawing.Color.Transparent
        Me.pRientri.BackgroundImage = Global.velriDex.My.Resources.Resources.wellness_ingressi_ico
        Me.pRientri.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pRientri.Location = New System.Drawing.Point(239, 419)
        Me.pRientri.Name = "pRientri"
        Me.pRientri.Size = New System.Drawing.Size(64, 64)
        Me.pRientri.TabIndex = 13
        Me.pRientri.TabStop = False
        '
        'frmScreen
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(194, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(237, Byte), Integer))
        Me.BackgroundImage = Global.velriDex.My.Resources.Resources.bg_dualscreen
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ClientSize = New System.Drawing.Size(791, 532)
        Me.Controls.Add(Me.pRientri)
        Me.Controls.Add(Me.lAbbGiorni)
        Me.Controls.Add(Me.pNome)
        Me.Controls.Add(Me.pCustom)
        Me.Controls.Add(Me.pAbb)
        Me.Controls.Add(Me.pIscr)
        Me.Controls.Add(Me.pCert)
        Me.Controls.Add(Me.lIscr)
        Me.Controls.Add(Me.pictCopri)
        Me.Controls.Add(Me.lCert)
        Me.Controls.Add(Me.lRientri)
        Me.Controls.Add(Me.lAbbScad)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(600, 400)
        Me.Name = "frmScreen"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        CType(Me.pIscr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pCert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pictCopri, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pAbb, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pCustom.ResumeLayout(False)
        Me.pNome.ResumeLayout(False)
        CType(Me.pRientri, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lAbbScad As Label
    Friend WithEvents lCert As Label
    Friend WithEvents pictCopri As PictureBox
    Friend WithEvents lNome As Label
    Friend WithEvents lIscr As Label
    Friend WithEvents lRientri As Label
    Friend WithEvents lCustom As Label
    Friend WithEvents pCert As PictureBox
    Friend WithEvents pIscr As PictureBox
    Friend WithEvents pAbb As PictureBox
    Friend WithEvents tmrTick As Timer
    Friend WithEvents pCustom As Panel
    Friend WithEvents pNome As Panel
    Friend WithEvents lAbbGiorni As Label
    Friend WithEvents pRientri As PictureBox
End Class
