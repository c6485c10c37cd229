<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRestore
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
        Me.listDB = New System.Windows.Forms.ListBox()
        Me.restore = New System.Windows.Forms.Button()
        Me.pRipristino = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.labDimensione = New System.Windows.Forms.Label()
        Me.labCreatoIl = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pRipristino.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'listDB
        '
        Me.listDB.Dock = System.Windows.Forms.DockStyle.Top
        Me.listDB.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.listDB.FormattingEnabled = True
        Me.listDB.ItemHeight = 17
        Me.listDB.Location = New System.Drawing.Point(5, 5)
        Me.listDB.Name = "listDB"
        Me.listDB.ScrollAlwaysVisible = True
        Me.listDB.Size = New System.Drawing.Size(334, 276)
        Me.listDB.TabIndex = 0
        '
        'restore
        '
        Me.restore.AutoSize = True
        Me.restore.Image = My.Resources.Resources.upload_database_48x48
        Me.restore.Location = New System.Drawing.Point(275, 5)
        Me.restore.Name = "restore"
        Me.restore.Size = New System.Drawing.Size(54, 54)
        Me.restore.TabIndex = 3
        Me.restore.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.restore.UseVisualStyleBackColor = True
        '
        'pRipristino
        '
        Me.pRipristino.BackColor = System.Drawing.Color.Beige
        Me.pRipristino.Controls.Add(Me.PictureBox1)
        Me.pRipristino.Controls.Add(Me.labDimensione)
        Me.pRipristino.Controls.Add(Me.labCreatoIl)
        Me.pRipristino.Controls.Add(Me.Label2)
        Me.pRipristino.Controls.Add(Me.Label1)
        Me.pRipristino.Controls.Add(Me.restore)
        Me.pRipristino.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pRipristino.Location = New System.Drawing.Point(5, 287)
        Me.pRipristino.Name = "pRipristino"
        Me.pRipristino.Size = New System.Drawing.Size(334, 65)
        Me.pRipristino.TabIndex = 4
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.database_48_48x48
        Me.PictureBox1.Location = New System.Drawing.Point(3, 8)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(48, 48)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 9
        Me.PictureBox1.TabStop = False
        '
        'labDimensione
        '
        Me.labDimensione.ForeColor = System.Drawing.Color.Navy
        Me.labDimensione.Location = New System.Drawing.Point(59, 34)
        Me.labDimensione.Name = "labDimensione"
        Me.labDimensione.Size = New System.Drawing.Size(81, 18)
        Me.labDimensione.TabIndex = 8
        Me.labDimensione.Text = "/"
        Me.labDimensione.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'labCreatoIl
        '
        Me.labCreatoIl.ForeColor = System.Drawing.Color.Navy
        Me.labCreatoIl.Location = New System.Drawing.Point(149, 34)
        Me.labCreatoIl.Name = "labCreatoIl"
        Me.labCreatoIl.Size = New System.Drawing.Size(119, 18)
        Me.labCreatoIl.TabIndex = 7
        Me.labCreatoIl.Text = "/"
        Me.labCreatoIl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(56, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 18)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Dimensione:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(146, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 18)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Creato il:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmRestore
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(344, 357)
        Me.Controls.Add(Me.pRipristino)
        Me.Controls.Add(Me.listDB)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRestore"
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ripristino database precedente"
        Me.pRipristino.ResumeLayout(False)
        Me.pRipristino.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents listDB As System.Windows.Forms.ListBox
    Friend WithEvents restore As System.Windows.Forms.Button
    Friend WithEvents pRipristino As System.Windows.Forms.Panel
    Friend WithEvents labDimensione As System.Windows.Forms.Label
    Friend WithEvents labCreatoIl As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
End Class
