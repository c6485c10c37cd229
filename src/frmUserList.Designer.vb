<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUserList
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

    'Richiesto da Progettazione form Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUserList))
        Me.txUtenti_Cerca = New System.Windows.Forms.TextBox()
        Me.listUtenti = New System.Windows.Forms.ListView()
        Me.colIco = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colID = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colNome = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colNascita = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colStato = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.rTutti = New System.Windows.Forms.RadioButton()
        Me.rAttivi = New System.Windows.Forms.RadioButton()
        Me.SetColonne = New System.Windows.Forms.Button()
        Me.Export = New System.Windows.Forms.Button()
        Me.UtentiCerca_pulisci = New System.Windows.Forms.Button()
        Me.pictUtenteCerca = New System.Windows.Forms.PictureBox()
        Me.rScaduti = New System.Windows.Forms.RadioButton()
        CType(Me.pictUtenteCerca, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txUtenti_Cerca
        '
        Me.txUtenti_Cerca.Location = New System.Drawing.Point(26, 3)
        Me.txUtenti_Cerca.MaxLength = 100
        Me.txUtenti_Cerca.Name = "txUtenti_Cerca"
        Me.txUtenti_Cerca.Size = New System.Drawing.Size(228, 20)
        Me.txUtenti_Cerca.TabIndex = 1
        '
        'listUtenti
        '
        Me.listUtenti.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.listUtenti.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colIco, Me.colID, Me.colNome, Me.colNascita, Me.colStato})
        Me.listUtenti.FullRowSelect = True
        Me.listUtenti.HideSelection = False
        Me.listUtenti.Location = New System.Drawing.Point(2, 28)
        Me.listUtenti.MultiSelect = False
        Me.listUtenti.Name = "listUtenti"
        Me.listUtenti.Size = New System.Drawing.Size(845, 457)
        Me.listUtenti.TabIndex = 11
        Me.listUtenti.UseCompatibleStateImageBehavior = False
        Me.listUtenti.View = System.Windows.Forms.View.Details
        '
        'colIco
        '
        Me.colIco.Text = ""
        Me.colIco.Width = 25
        '
        'colID
        '
        Me.colID.Text = "ID"
        Me.colID.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.colID.Width = 40
        '
        'colNome
        '
        Me.colNome.Text = "Utente"
        Me.colNome.Width = 233
        '
        'colNascita
        '
        Me.colNascita.Text = "Nascita"
        Me.colNascita.Width = 66
        '
        'colStato
        '
        Me.colStato.Text = "Stato"
        Me.colStato.Width = 61
        '
        'rTutti
        '
        Me.rTutti.AutoSize = True
        Me.rTutti.BackColor = System.Drawing.Color.Transparent
        Me.rTutti.Location = New System.Drawing.Point(408, 5)
        Me.rTutti.Name = "rTutti"
        Me.rTutti.Size = New System.Drawing.Size(46, 17)
        Me.rTutti.TabIndex = 5
        Me.rTutti.Text = "Tutti"
        Me.rTutti.UseVisualStyleBackColor = False
        '
        'rAttivi
        '
        Me.rAttivi.AutoSize = True
        Me.rAttivi.BackColor = System.Drawing.Color.Transparent
        Me.rAttivi.Checked = True
        Me.rAttivi.Location = New System.Drawing.Point(291, 5)
        Me.rAttivi.Name = "rAttivi"
        Me.rAttivi.Size = New System.Drawing.Size(48, 17)
        Me.rAttivi.TabIndex = 3
        Me.rAttivi.TabStop = True
        Me.rAttivi.Text = "Attivi"
        Me.rAttivi.UseVisualStyleBackColor = False
        '
        'SetColonne
        '
        Me.SetColonne.Image = My.Resources.Resources.view_multi_column_16x16
        Me.SetColonne.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.SetColonne.Location = New System.Drawing.Point(467, 2)
        Me.SetColonne.Name = "SetColonne"
        Me.SetColonne.Size = New System.Drawing.Size(128, 24)
        Me.SetColonne.TabIndex = 15
        Me.SetColonne.Text = "Seleziona Colonne.." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.SetColonne.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.SetColonne.UseVisualStyleBackColor = True
        '
        'Export
        '
        Me.Export.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Export.Image = My.Resources.Resources.table_edit_16x16
        Me.Export.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Export.Location = New System.Drawing.Point(772, 2)
        Me.Export.Name = "Export"
        Me.Export.Size = New System.Drawing.Size(75, 24)
        Me.Export.TabIndex = 16
        Me.Export.Text = "Esporta"
        Me.Export.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Export.UseVisualStyleBackColor = True
        '
        'UtentiCerca_pulisci
        '
        Me.UtentiCerca_pulisci.AutoSize = True
        Me.UtentiCerca_pulisci.Image = CType(resources.GetObject("UtentiCerca_pulisci.Image"), System.Drawing.Image)
        Me.UtentiCerca_pulisci.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.UtentiCerca_pulisci.Location = New System.Drawing.Point(258, 1)
        Me.UtentiCerca_pulisci.Name = "UtentiCerca_pulisci"
        Me.UtentiCerca_pulisci.Size = New System.Drawing.Size(24, 24)
        Me.UtentiCerca_pulisci.TabIndex = 2
        Me.UtentiCerca_pulisci.UseVisualStyleBackColor = True
        '
        'pictUtenteCerca
        '
        Me.pictUtenteCerca.Image = CType(resources.GetObject("pictUtenteCerca.Image"), System.Drawing.Image)
        Me.pictUtenteCerca.Location = New System.Drawing.Point(2, 3)
        Me.pictUtenteCerca.Name = "pictUtenteCerca"
        Me.pictUtenteCerca.Size = New System.Drawing.Size(21, 20)
        Me.pictUtenteCerca.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pictUtenteCerca.TabIndex = 14
        Me.pictUtenteCerca.TabStop = False
        '
        'rScaduti
        '
        Me.rScaduti.AutoSize = True
        Me.rScaduti.Location = New System.Drawing.Point(343, 5)
        Me.rScaduti.Name = "rScaduti"
        Me.rScaduti.Size = New System.Drawing.Size(61, 17)
        Me.rScaduti.TabIndex = 4
        Me.rScaduti.TabStop = True
        Me.rScaduti.Text = "Scaduti"
        Me.rScaduti.UseVisualStyleBackColor = True
        '
        'frmUserList
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(850, 488)
        Me.Controls.Add(Me.rScaduti)
        Me.Controls.Add(Me.SetColonne)
        Me.Controls.Add(Me.Export)
        Me.Controls.Add(Me.rAttivi)
        Me.Controls.Add(Me.rTutti)
        Me.Controls.Add(Me.UtentiCerca_pulisci)
        Me.Controls.Add(Me.pictUtenteCerca)
        Me.Controls.Add(Me.txUtenti_Cerca)
        Me.Controls.Add(Me.listUtenti)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(640, 300)
        Me.Name = "frmUserList"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "<Elenco iscrizioni>"
        CType(Me.pictUtenteCerca, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents UtentiCerca_pulisci As System.Windows.Forms.Button
    Friend WithEvents pictUtenteCerca As System.Windows.Forms.PictureBox
    Friend WithEvents txUtenti_Cerca As System.Windows.Forms.TextBox
    Friend WithEvents listUtenti As System.Windows.Forms.ListView
    Friend WithEvents rTutti As System.Windows.Forms.RadioButton
    Friend WithEvents rAttivi As System.Windows.Forms.RadioButton
    Friend WithEvents colID As System.Windows.Forms.ColumnHeader
    Friend WithEvents colNome As System.Windows.Forms.ColumnHeader
    Friend WithEvents colStato As System.Windows.Forms.ColumnHeader
    Friend WithEvents colIco As System.Windows.Forms.ColumnHeader
    Friend WithEvents colNascita As System.Windows.Forms.ColumnHeader
    Friend WithEvents Export As System.Windows.Forms.Button
    Friend WithEvents SetColonne As System.Windows.Forms.Button
    Friend WithEvents rScaduti As System.Windows.Forms.RadioButton
End Class
