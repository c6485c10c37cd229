<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDebug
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.thTerm1 = New System.Windows.Forms.Label()
        Me.thTerm2 = New System.Windows.Forms.Label()
        Me.thUtenti2 = New System.Windows.Forms.Label()
        Me.thUtenti1 = New System.Windows.Forms.Label()
        Me.thAbb2 = New System.Windows.Forms.Label()
        Me.thAbb1 = New System.Windows.Forms.Label()
        Me.thScarico2 = New System.Windows.Forms.Label()
        Me.thScarico1 = New System.Windows.Forms.Label()
        Me.thPag2 = New System.Windows.Forms.Label()
        Me.thPag1 = New System.Windows.Forms.Label()
        Me.thCert2 = New System.Windows.Forms.Label()
        Me.thCert1 = New System.Windows.Forms.Label()
        Me.thAccessi2 = New System.Windows.Forms.Label()
        Me.thAccessi1 = New System.Windows.Forms.Label()
        Me.thOggi2 = New System.Windows.Forms.Label()
        Me.thOggi1 = New System.Windows.Forms.Label()
        Me.thCheckAll = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.butRefresh = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(55, 53)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(124, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Sync Terminali (thTerm) :"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(52, 425)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(127, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Check Certificati (thCert) :"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(48, 369)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(131, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Check Iscr./Abb. (thAbb) :" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(45, 315)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(134, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Check Pagamenti (thPag) :"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(16, 158)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(163, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Scarico da Terminali (thScarico) :"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(36, 209)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(143, 13)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Verifica Accessi (thAccessi) :"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(65, 104)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(114, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Sync Utenti (thUtenti) :"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(30, 260)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(149, 13)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Check Accessi Oggi (thOggi) :"
        '
        'thTerm1
        '
        Me.thTerm1.AutoSize = True
        Me.thTerm1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.thTerm1.ForeColor = System.Drawing.Color.DimGray
        Me.thTerm1.Location = New System.Drawing.Point(185, 53)
        Me.thTerm1.Name = "thTerm1"
        Me.thTerm1.Size = New System.Drawing.Size(76, 13)
        Me.thTerm1.TabIndex = 8
        Me.thTerm1.Text = "Non avviato"
        '
        'thTerm2
        '
        Me.thTerm2.AutoSize = True
        Me.thTerm2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.thTerm2.Location = New System.Drawing.Point(185, 73)
        Me.thTerm2.Name = "thTerm2"
        Me.thTerm2.Size = New System.Drawing.Size(124, 13)
        Me.thTerm2.TabIndex = 9
        Me.thTerm2.Text = "Nessuna Operazione"
        '
        'thUtenti2
        '
        Me.thUtenti2.AutoSize = True
        Me.thUtenti2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.thUtenti2.ForeColor = System.Drawing.Color.DarkOrange
        Me.thUtenti2.Location = New System.Drawing.Point(185, 124)
        Me.thUtenti2.Name = "thUtenti2"
        Me.thUtenti2.Size = New System.Drawing.Size(124, 13)
        Me.thUtenti2.TabIndex = 11
        Me.thUtenti2.Text = "Nessuna Operazione"
        '
        'thUtenti1
        '
        Me.thUtenti1.AutoSize = True
        Me.thUtenti1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.thUtenti1.ForeColor = System.Drawing.Color.SaddleBrown
        Me.thUtenti1.Location = New System.Drawing.Point(185, 104)
        Me.thUtenti1.Name = "thUtenti1"
        Me.thUtenti1.Size = New System.Drawing.Size(76, 13)
        Me.thUtenti1.TabIndex = 10
        Me.thUtenti1.Text = "Non avviato"
        '
        'thAbb2
        '
        Me.thAbb2.AutoSize = True
        Me.thAbb2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.thAbb2.ForeColor = System.Drawing.Color.DarkGreen
        Me.thAbb2.Location = New System.Drawing.Point(185, 389)
        Me.thAbb2.Name = "thAbb2"
        Me.thAbb2.Size = New System.Drawing.Size(124, 13)
        Me.thAbb2.TabIndex = 13
        Me.thAbb2.Text = "Nessuna Operazione"
        '
        'thAbb1
        '
        Me.thAbb1.AutoSize = True
        Me.thAbb1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.thAbb1.ForeColor = System.Drawing.Color.ForestGreen
        Me.thAbb1.Location = New System.Drawing.Point(185, 369)
        Me.thAbb1.Name = "thAbb1"
        Me.thAbb1.Size = New System.Drawing.Size(76, 13)
        Me.thAbb1.TabIndex = 12
        Me.thAbb1.Text = "Non avviato"
        '
        'thScarico2
        '
        Me.thScarico2.AutoSize = True
        Me.thScarico2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.thScarico2.ForeColor = System.Drawing.Color.DarkGoldenrod
        Me.thScarico2.Location = New System.Drawing.Point(185, 178)
        Me.thScarico2.Name = "thScarico2"
        Me.thScarico2.Size = New System.Drawing.Size(124, 13)
        Me.thScarico2.TabIndex = 15
        Me.thScarico2.Text = "Nessuna Operazione"
        '
        'thScarico1
        '
        Me.thScarico1.AutoSize = True
        Me.thScarico1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.thScarico1.ForeColor = System.Drawing.Color.Goldenrod
        Me.thScarico1.Location = New System.Drawing.Point(185, 158)
        Me.thScarico1.Name = "thScarico1"
        Me.thScarico1.Size = New System.Drawing.Size(76, 13)
        Me.thScarico1.TabIndex = 14
        Me.thScarico1.Text = "Non avviato"
        '
        'thPag2
        '
        Me.thPag2.AutoSize = True
        Me.thPag2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.thPag2.ForeColor = System.Drawing.Color.MediumVioletRed
        Me.thPag2.Location = New System.Drawing.Point(185, 335)
        Me.thPag2.Name = "thPag2"
        Me.thPag2.Size = New System.Drawing.Size(124, 13)
        Me.thPag2.TabIndex = 17
        Me.thPag2.Text = "Nessuna Operazione"
        '
        'thPag1
        '
        Me.thPag1.AutoSize = True
        Me.thPag1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.thPag1.ForeColor = System.Drawing.Color.DarkMagenta
        Me.thPag1.Location = New System.Drawing.Point(185, 315)
        Me.thPag1.Name = "thPag1"
        Me.thPag1.Size = New System.Drawing.Size(76, 13)
        Me.thPag1.TabIndex = 16
        Me.thPag1.Text = "Non avviato"
        '
        'thCert2
        '
        Me.thCert2.AutoSize = True
        Me.thCert2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.thCert2.ForeColor = System.Drawing.Color.Red
        Me.thCert2.Location = New System.Drawing.Point(185, 445)
        Me.thCert2.Name = "thCert2"
        Me.thCert2.Size = New System.Drawing.Size(124, 13)
        Me.thCert2.TabIndex = 19
        Me.thCert2.Text = "Nessuna Operazione"
        '
        'thCert1
        '
        Me.thCert1.AutoSize = True
        Me.thCert1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.thCert1.ForeColor = System.Drawing.Color.Brown
        Me.thCert1.Location = New System.Drawing.Point(185, 425)
        Me.thCert1.Name = "thCert1"
        Me.thCert1.Size = New System.Drawing.Size(76, 13)
        Me.thCert1.TabIndex = 18
        Me.thCert1.Text = "Non avviato"
        '
        'thAccessi2
        '
        Me.thAccessi2.AutoSize = True
        Me.thAccessi2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.thAccessi2.ForeColor = System.Drawing.Color.SteelBlue
        Me.thAccessi2.Location = New System.Drawing.Point(185, 229)
        Me.thAccessi2.Name = "thAccessi2"
        Me.thAccessi2.Size = New System.Drawing.Size(124, 13)
        Me.thAccessi2.TabIndex = 21
        Me.thAccessi2.Text = "Nessuna Operazione"
        '
        'thAccessi1
        '
        Me.thAccessi1.AutoSize = True
        Me.thAccessi1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.thAccessi1.ForeColor = System.Drawing.Color.MidnightBlue
        Me.thAccessi1.Location = New System.Drawing.Point(185, 209)
        Me.thAccessi1.Name = "thAccessi1"
        Me.thAccessi1.Size = New System.Drawing.Size(76, 13)
        Me.thAccessi1.TabIndex = 20
        Me.thAccessi1.Text = "Non avviato"
        '
        'thOggi2
        '
        Me.thOggi2.AutoSize = True
        Me.thOggi2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.thOggi2.ForeColor = System.Drawing.Color.Indigo
        Me.thOggi2.Location = New System.Drawing.Point(185, 280)
        Me.thOggi2.Name = "thOggi2"
        Me.thOggi2.Size = New System.Drawing.Size(124, 13)
        Me.thOggi2.TabIndex = 23
        Me.thOggi2.Text = "Nessuna Operazione"
        '
        'thOggi1
        '
        Me.thOggi1.AutoSize = True
        Me.thOggi1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.thOggi1.ForeColor = System.Drawing.Color.DarkSlateBlue
        Me.thOggi1.Location = New System.Drawing.Point(185, 260)
        Me.thOggi1.Name = "thOggi1"
        Me.thOggi1.Size = New System.Drawing.Size(76, 13)
        Me.thOggi1.TabIndex = 22
        Me.thOggi1.Text = "Non avviato"
        '
        'thCheckAll
        '
        Me.thCheckAll.AutoSize = True
        Me.thCheckAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.thCheckAll.ForeColor = System.Drawing.Color.Teal
        Me.thCheckAll.Location = New System.Drawing.Point(185, 15)
        Me.thCheckAll.Name = "thCheckAll"
        Me.thCheckAll.Size = New System.Drawing.Size(95, 15)
        Me.thCheckAll.TabIndex = 24
        Me.thCheckAll.Text = "NON AVVIATO"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(23, 17)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(156, 13)
        Me.Label9.TabIndex = 25
        Me.Label9.Text = "Thread Princiaple (thCheckAll) :"
        '
        'butRefresh
        '
        Me.butRefresh.Location = New System.Drawing.Point(467, 12)
        Me.butRefresh.Name = "butRefresh"
        Me.butRefresh.Size = New System.Drawing.Size(75, 23)
        Me.butRefresh.TabIndex = 26
        Me.butRefresh.Text = "Refresh"
        Me.butRefresh.UseVisualStyleBackColor = True
        '
        'frmDebug
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(569, 477)
        Me.Controls.Add(Me.butRefresh)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.thCheckAll)
        Me.Controls.Add(Me.thOggi2)
        Me.Controls.Add(Me.thOggi1)
        Me.Controls.Add(Me.thAccessi2)
        Me.Controls.Add(Me.thAccessi1)
        Me.Controls.Add(Me.thCert2)
        Me.Controls.Add(Me.thCert1)
        Me.Controls.Add(Me.thPag2)
        Me.Controls.Add(Me.thPag1)
        Me.Controls.Add(Me.thScarico2)
        Me.Controls.Add(Me.thScarico1)
        Me.Controls.Add(Me.thAbb2)
        Me.Controls.Add(Me.thAbb1)
        Me.Controls.Add(Me.thUtenti2)
        Me.Controls.Add(Me.thUtenti1)
        Me.Controls.Add(Me.thTerm2)
        Me.Controls.Add(Me.thTerm1)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmDebug"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmDebug"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents thTerm1 As Label
    Friend WithEvents thTerm2 As Label
    Friend WithEvents thUtenti2 As Label
    Friend WithEvents thUtenti1 As Label
    Friend WithEvents thAbb2 As Label
    Friend WithEvents thAbb1 As Label
    Friend WithEvents thScarico2 As Label
    Friend WithEvents thScarico1 As Label
    Friend WithEvents thPag2 As Label
    Friend WithEvents thPag1 As Label
    Friend WithEvents thCert2 As Label
    Friend WithEvents thCert1 As Label
    Friend WithEvents thAccessi2 As Label
    Friend WithEvents thAccessi1 As Label
    Friend WithEvents thOggi2 As Label
    Friend WithEvents thOggi1 As Label
    Friend WithEvents thCheckAll As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents butRefresh As Button
End Class
