<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCert_List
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCert_List))
        Me.listCert = New System.Windows.Forms.ListView()
        Me.colDesc = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colPres = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colScad = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.groupCertSel = New System.Windows.Forms.GroupBox()
        Me.labDesc = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txNote = New System.Windows.Forms.TextBox()
        Me.CertElimina = New System.Windows.Forms.Button()
        Me.CertModifica = New System.Windows.Forms.Button()
        Me.groupCertSel.SuspendLayout()
        Me.SuspendLayout()
        '
        'listCert
        '
        Me.listCert.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colDesc, Me.colPres, Me.colScad})
        Me.listCert.FullRowSelect = True
        Me.listCert.HideSelection = False
        Me.listCert.Location = New System.Drawing.Point(2, 5)
        Me.listCert.MultiSelect = False
        Me.listCert.Name = "listCert"
        Me.listCert.Size = New System.Drawing.Size(416, 147)
        Me.listCert.TabIndex = 1
        Me.listCert.UseCompatibleStateImageBehavior = False
        Me.listCert.View = System.Windows.Forms.View.Details
        '
        'colDesc
        '
        Me.colDesc.Text = "Descrizione"
        Me.colDesc.Width = 244
        '
        'colPres
        '
        Me.colPres.Text = "Presentato il"
        Me.colPres.Width = 73
        '
        'colScad
        '
        Me.colScad.Text = "Scadenza"
        Me.colScad.Width = 77
        '
        'groupCertSel
        '
        Me.groupCertSel.Controls.Add(Me.labDesc)
        Me.groupCertSel.Controls.Add(Me.Label1)
        Me.groupCertSel.Controls.Add(Me.txNote)
        Me.groupCertSel.Controls.Add(Me.CertElimina)
        Me.groupCertSel.Controls.Add(Me.CertModifica)
        Me.groupCertSel.Location = New System.Drawing.Point(424, 3)
        Me.groupCertSel.Name = "groupCertSel"
        Me.groupCertSel.Size = New System.Drawing.Size(223, 147)
        Me.groupCertSel.TabIndex = 2
        Me.groupCertSel.TabStop = False
        '
        'labDesc
        '
        Me.labDesc.AutoSize = True
        Me.labDesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labDesc.Location = New System.Drawing.Point(6, 12)
        Me.labDesc.Name = "labDesc"
        Me.labDesc.Size = New System.Drawing.Size(99, 13)
        Me.labDesc.TabIndex = 5
        Me.labDesc.Text = "[DESCRIZIONE]"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(33, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Note:"
        '
        'txNote
        '
        Me.txNote.Location = New System.Drawing.Point(10, 45)
        Me.txNote.Multiline = True
        Me.txNote.Name = "txNote"
        Me.txNote.ReadOnly = True
        Me.txNote.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txNote.Size = New System.Drawing.Size(207, 68)
        Me.txNote.TabIndex = 3
        Me.txNote.TabStop = False
        '
        'CertElimina
        '
        Me.CertElimina.Image = CType(resources.GetObject("CertElimina.Image"), System.Drawing.Image)
        Me.CertElimina.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CertElimina.Location = New System.Drawing.Point(10, 118)
        Me.CertElimina.Name = "CertElimina"
        Me.CertElimina.Size = New System.Drawing.Size(99, 23)
        Me.CertElimina.TabIndex = 11
        Me.CertElimina.Text = "Elimina"
        Me.CertElimina.UseVisualStyleBackColor = True
        '
        'CertModifica
        '
        Me.CertModifica.Image = CType(resources.GetObject("CertModifica.Image"), System.Drawing.Image)
        Me.CertModifica.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CertModifica.Location = New System.Drawing.Point(118, 118)
        Me.CertModifica.Name = "CertModifica"
        Me.CertModifica.Size = New System.Drawing.Size(99, 23)
        Me.CertModifica.TabIndex = 12
        Me.CertModifica.Text = "Modifica"
        Me.CertModifica.UseVisualStyleBackColor = True
        '
        'frmCert_List
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(651, 156)
        Me.Controls.Add(Me.groupCertSel)
        Me.Controls.Add(Me.listCert)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCert_List"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Certificati"
        Me.groupCertSel.ResumeLayout(False)
        Me.groupCertSel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents listCert As System.Windows.Forms.ListView
    Friend WithEvents groupCertSel As System.Windows.Forms.GroupBox
    Friend WithEvents CertElimina As System.Windows.Forms.Button
    Friend WithEvents CertModifica As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txNote As System.Windows.Forms.TextBox
    Friend WithEvents colDesc As System.Windows.Forms.ColumnHeader
    Friend WithEvents colPres As System.Windows.Forms.ColumnHeader
    Friend WithEvents colScad As System.Windows.Forms.ColumnHeader
    Friend WithEvents labDesc As System.Windows.Forms.Label
End Class
