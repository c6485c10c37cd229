<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPagList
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
    'Non modificarla utilizzando l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.listPagamenti = New System.Windows.Forms.ListView()
        Me.colIco = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colID = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colNome = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colAbb = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colImporto = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colData = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colTipo = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colStato = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cUser = New System.Windows.Forms.ComboBox()
        Me.cOgg = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PagNew = New System.Windows.Forms.Button()
        Me.PagAnnulla = New System.Windows.Forms.Button()
        Me.PagRipristina = New System.Windows.Forms.Button()
        Me.PagDel = New System.Windows.Forms.Button()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.pictPag = New System.Windows.Forms.PictureBox()
        Me.Export = New System.Windows.Forms.Button()
        Me.PagStampa = New System.Windows.Forms.Button()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pictPag, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'listPagamenti
        '
        Me.listPagamenti.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.listPagamenti.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colIco, Me.colID, Me.colNome, Me.colAbb, Me.colImporto, Me.colData, Me.colTipo, Me.colStato})
        Me.listPagamenti.FullRowSelect = True
        Me.listPagamenti.HideSelection = False
        Me.listPagamenti.Location = New System.Drawing.Point(6, 43)
        Me.listPagamenti.Name = "listPagamenti"
        Me.listPagamenti.Size = New System.Drawing.Size(777, 426)
        Me.listPagamenti.TabIndex = 3
        Me.listPagamenti.UseCompatibleStateImageBehavior = False
        Me.listPagamenti.View = System.Windows.Forms.View.Details
        '
        'colIco
        '
        Me.colIco.Text = ""
        Me.colIco.Width = 25
        '
        'colID
        '
        Me.colID.Text = "Numero"
        Me.colID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colID.Width = 50
        '
        'colNome
        '
        Me.colNome.Text = "Nome"
        Me.colNome.Width = 120
        '
        'colAbb
        '
        Me.colAbb.Text = "Oggetto del pagamento"
        Me.colAbb.Width = 235
        '
        'colImporto
        '
        Me.colImporto.Tag = "Importo "
        Me.colImporto.Text = "Importo €"
        Me.colImporto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'colData
        '
        Me.colData.Text = "Data"
        Me.colData.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.colData.Width = 70
        '
        'colTipo
        '
        Me.colTipo.Text = "Metodo"
        Me.colTipo.Width = 120
        '
        'colStato
        '
        Me.colStato.Text = "Stato"
        Me.colStato.Width = 70
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(67, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Utente"
        '
        'cUser
        '
        Me.cUser.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cUser.FormattingEnabled = True
        Me.cUser.Location = New System.Drawing.Point(70, 16)
        Me.cUser.Name = "cUser"
        Me.cUser.Size = New System.Drawing.Size(206, 21)
        Me.cUser.TabIndex = 1
        '
        'cOgg
        '
        Me.cOgg.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cOgg.FormattingEnabled = True
        Me.cOgg.Location = New System.Drawing.Point(321, 18)
        Me.cOgg.Name = "cOgg"
        Me.cOgg.Size = New System.Drawing.Size(359, 21)
        Me.cOgg.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(320, 2)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(118, 13)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Oggetto del pagamento"
        '
        'PagNew
        '
        Me.PagNew.Image = My.Resources.Resources.payment_32x32
        Me.PagNew.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.PagNew.Location = New System.Drawing.Point(672, 474)
        Me.PagNew.Name = "PagNew"
        Me.PagNew.Size = New System.Drawing.Size(111, 39)
        Me.PagNew.TabIndex = 8
        Me.PagNew.Text = "Nuovo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Pagamento"
        Me.PagNew.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PagNew.UseVisualStyleBackColor = True
        '
        'PagAnnulla
        '
        Me.PagAnnulla.Image = My.Resources.Resources.money_01_yellow_32x32
        Me.PagAnnulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.PagAnnulla.Location = New System.Drawing.Point(6, 474)
        Me.PagAnnulla.Name = "PagAnnulla"
        Me.PagAnnulla.Size = New System.Drawing.Size(111, 39)
        Me.PagAnnulla.TabIndex = 4
        Me.PagAnnulla.Text = "Annulla" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Pagamento"
        Me.PagAnnulla.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PagAnnulla.UseVisualStyleBackColor = True
        '
        'PagRipristina
        '
        Me.PagRipristina.Image = My.Resources.Resources.money_01_green_32x32
        Me.PagRipristina.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.PagRipristina.Location = New System.Drawing.Point(123, 474)
        Me.PagRipristina.Name = "PagRipristina"
        Me.PagRipristina.Size = New System.Drawing.Size(111, 39)
        Me.PagRipristina.TabIndex = 5
        Me.PagRipristina.Text = "Ripristina" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Pagamento"
        Me.PagRipristina.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PagRipristina.UseVisualStyleBackColor = True
        '
        'PagDel
        '
        Me.PagDel.Image = My.Resources.Resources.button_cancel_3_32x32
        Me.PagDel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.PagDel.Location = New System.Drawing.Point(537, 474)
        Me.PagDel.Name = "PagDel"
        Me.PagDel.Size = New System.Drawing.Size(111, 39)
        Me.PagDel.TabIndex = 7
        Me.PagDel.Text = "Elimina" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Pagamento"
        Me.PagDel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PagDel.UseVisualStyleBackColor = True
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.eplanner_16x16
        Me.PictureBox2.Location = New System.Drawing.Point(302, 19)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 12
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.male_sharp_16x16
        Me.PictureBox1.Location = New System.Drawing.Point(52, 19)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 11
        Me.PictureBox1.TabStop = False
        '
        'pictPag
        '
        Me.pictPag.Image = My.Resources.Resources.money_8_32x32
        Me.pictPag.Location = New System.Drawing.Point(6, 5)
        Me.pictPag.Name = "pictPag"
        Me.pictPag.Size = New System.Drawing.Size(32, 32)
        Me.pictPag.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pictPag.TabIndex = 7
        Me.pictPag.TabStop = False
        '
        'Export
        '
        Me.Export.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Export.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Export.Image = My.Resources.Resources.table_edit_16x16
        Me.Export.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Export.Location = New System.Drawing.Point(709, 15)
        Me.Export.Name = "Export"
        Me.Export.Size = New System.Drawing.Size(75, 25)
        Me.Export.TabIndex = 17
        Me.Export.Text = "Esporta"
        Me.Export.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Export.UseVisualStyleBackColor = True
        '
        'PagStampa
        '
        Me.PagStampa.Image = My.Resources.Resources.print_mgr_32x32
        Me.PagStampa.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.PagStampa.Location = New System.Drawing.Point(240, 474)
        Me.PagStampa.Name = "PagStampa"
        Me.PagStampa.Size = New System.Drawing.Size(111, 39)
        Me.PagStampa.TabIndex = 6
        Me.PagStampa.Text = "Stampa" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ricevuta"
        Me.PagStampa.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PagStampa.UseVisualStyleBackColor = True
        '
        'frmPagList
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(789, 518)
        Me.Controls.Add(Me.PagStampa)
        Me.Controls.Add(Me.Export)
        Me.Controls.Add(Me.PagDel)
        Me.Controls.Add(Me.PagRipristina)
        Me.Controls.Add(Me.PagAnnulla)
        Me.Controls.Add(Me.PagNew)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.cOgg)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cUser)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.pictPag)
        Me.Controls.Add(Me.listPagamenti)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPagList"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Storico Pagamenti"
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pictPag, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents listPagamenti As System.Windows.Forms.ListView
    Friend WithEvents pictPag As System.Windows.Forms.PictureBox
    Friend WithEvents colID As System.Windows.Forms.ColumnHeader
    Friend WithEvents colNome As System.Windows.Forms.ColumnHeader
    Friend WithEvents colAbb As System.Windows.Forms.ColumnHeader
    Friend WithEvents colImporto As System.Windows.Forms.ColumnHeader
    Friend WithEvents colData As System.Windows.Forms.ColumnHeader
    Friend WithEvents colIco As System.Windows.Forms.ColumnHeader
    Friend WithEvents colTipo As System.Windows.Forms.ColumnHeader
    Friend WithEvents colStato As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cUser As System.Windows.Forms.ComboBox
    Friend WithEvents cOgg As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PagNew As System.Windows.Forms.Button
    Friend WithEvents PagAnnulla As System.Windows.Forms.Button
    Friend WithEvents PagRipristina As System.Windows.Forms.Button
    Friend WithEvents PagDel As System.Windows.Forms.Button
    Friend WithEvents Export As System.Windows.Forms.Button
    Friend WithEvents PagStampa As System.Windows.Forms.Button
End Class
