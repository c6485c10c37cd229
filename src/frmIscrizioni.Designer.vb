<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmIscrizioni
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
    'Non modificarla mediante l'editor del codice sorgente.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.cUtenti = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.listIscrizioni = New System.Windows.Forms.ListView()
        Me.colIco = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colID = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colNome = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colDal = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colAl = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colPag = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.IscrNew = New System.Windows.Forms.Button()
        Me.IscrDel = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.IscrPag = New System.Windows.Forms.Button()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cUtenti
        '
        Me.cUtenti.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cUtenti.FormattingEnabled = True
        Me.cUtenti.Location = New System.Drawing.Point(124, 12)
        Me.cUtenti.Name = "cUtenti"
        Me.cUtenti.Size = New System.Drawing.Size(222, 21)
        Me.cUtenti.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(30, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(86, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Seleziona utente"
        '
        'listIscrizioni
        '
        Me.listIscrizioni.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colIco, Me.colID, Me.colNome, Me.colDal, Me.colAl, Me.colPag})
        Me.listIscrizioni.FullRowSelect = True
        Me.listIscrizioni.HideSelection = False
        Me.listIscrizioni.Location = New System.Drawing.Point(6, 39)
        Me.listIscrizioni.MultiSelect = False
        Me.listIscrizioni.Name = "listIscrizioni"
        Me.listIscrizioni.Size = New System.Drawing.Size(443, 431)
        Me.listIscrizioni.TabIndex = 2
        Me.listIscrizioni.UseCompatibleStateImageBehavior = False
        Me.listIscrizioni.View = System.Windows.Forms.View.Details
        '
        'colIco
        '
        Me.colIco.Text = ""
        Me.colIco.Width = 24
        '
        'colID
        '
        Me.colID.Text = "ID"
        Me.colID.Width = 36
        '
        'colNome
        '
        Me.colNome.Text = "Nome Utente"
        Me.colNome.Width = 120
        '
        'colDal
        '
        Me.colDal.Text = "Inizio"
        Me.colDal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.colDal.Width = 74
        '
        'colAl
        '
        Me.colAl.Text = "Termine"
        Me.colAl.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.colAl.Width = 74
        '
        'colPag
        '
        Me.colPag.Text = "Pagato €"
        Me.colPag.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.colPag.Width = 90
        '
        'IscrNew
        '
        Me.IscrNew.Image = My.Resources.Resources.add_file_1_32x32
        Me.IscrNew.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.IscrNew.Location = New System.Drawing.Point(6, 476)
        Me.IscrNew.Name = "IscrNew"
        Me.IscrNew.Size = New System.Drawing.Size(97, 39)
        Me.IscrNew.TabIndex = 103
        Me.IscrNew.Text = "Nuova" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Iscrizione"
        Me.IscrNew.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.IscrNew.UseVisualStyleBackColor = True
        '
        'IscrDel
        '
        Me.IscrDel.Image = My.Resources.Resources.delete_file_32x32
        Me.IscrDel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.IscrDel.Location = New System.Drawing.Point(109, 476)
        Me.IscrDel.Name = "IscrDel"
        Me.IscrDel.Size = New System.Drawing.Size(97, 39)
        Me.IscrDel.TabIndex = 104
        Me.IscrDel.Text = "Cancella"
        Me.IscrDel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.IscrDel.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.edit_4_32x32
        Me.PictureBox1.Location = New System.Drawing.Point(416, 4)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 109
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.male_sharp_16x16
        Me.PictureBox2.Location = New System.Drawing.Point(10, 15)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 102
        Me.PictureBox2.TabStop = False
        '
        'IscrPag
        '
        Me.IscrPag.Image = My.Resources.Resources.money_8_32x32
        Me.IscrPag.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.IscrPag.Location = New System.Drawing.Point(352, 476)
        Me.IscrPag.Name = "IscrPag"
        Me.IscrPag.Size = New System.Drawing.Size(97, 39)
        Me.IscrPag.TabIndex = 105
        Me.IscrPag.Text = "Registra" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Pagamento"
        Me.IscrPag.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.IscrPag.UseVisualStyleBackColor = True
        '
        'frmIscrizioni
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(454, 520)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.IscrPag)
        Me.Controls.Add(Me.IscrDel)
        Me.Controls.Add(Me.IscrNew)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.listIscrizioni)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cUtenti)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmIscrizioni"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Registro Iscrizioni"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout

End Sub

    Friend WithEvents cUtenti As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents listIscrizioni As System.Windows.Forms.ListView
    Friend WithEvents colIco As System.Windows.Forms.ColumnHeader
    Friend WithEvents colID As System.Windows.Forms.ColumnHeader
    Friend WithEvents colNome As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDal As System.Windows.Forms.ColumnHeader
    Friend WithEvents colAl As System.Windows.Forms.ColumnHeader
    Friend WithEvents colPag As System.Windows.Forms.ColumnHeader
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents IscrNew As System.Windows.Forms.Button
    Friend WithEvents IscrDel As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents IscrPag As System.Windows.Forms.Button
End Class
