<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegFP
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
        Me.bgFP = New System.ComponentModel.BackgroundWorker()
        Me.lFP = New System.Windows.Forms.ListView()
        Me.Chiudi = New System.Windows.Forms.Button()
        Me.Ok = New System.Windows.Forms.Button()
        Me.pTutto = New System.Windows.Forms.Panel()
        Me.lDebug = New System.Windows.Forms.Label()
        Me.pTutto.SuspendLayout()
        Me.SuspendLayout()
        '
        'bgFP
        '
        Me.bgFP.WorkerSupportsCancellation = True
        '
        'lFP
        '
        Me.lFP.Cursor = System.Windows.Forms.Cursors.Default
        Me.lFP.HideSelection = False
        Me.lFP.Location = New System.Drawing.Point(8, 31)
        Me.lFP.Margin = New System.Windows.Forms.Padding(4)
        Me.lFP.MultiSelect = False
        Me.lFP.Name = "lFP"
        Me.lFP.Size = New System.Drawing.Size(284, 291)
        Me.lFP.TabIndex = 1
        Me.lFP.UseCompatibleStateImageBehavior = False
        '
        'Chiudi
        '
        Me.Chiudi.Cursor = System.Windows.Forms.Cursors.Default
        Me.Chiudi.Image = Global.velriDex.My.Resources.Resources.delete_18_16x16
        Me.Chiudi.Location = New System.Drawing.Point(273, 4)
        Me.Chiudi.Margin = New System.Windows.Forms.Padding(4)
        Me.Chiudi.Name = "Chiudi"
        Me.Chiudi.Size = New System.Drawing.Size(24, 24)
        Me.Chiudi.TabIndex = 99
        Me.Chiudi.UseVisualStyleBackColor = False
        '
        'Ok
        '
        Me.Ok.Cursor = System.Windows.Forms.Cursors.Default
        Me.Ok.Enabled = False
        Me.Ok.Font = New System.Drawing.Font("Arial Rounded MT Bold", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ok.Image = Global.velriDex.My.Resources.Resources.button_ok_2_32x32
        Me.Ok.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Ok.Location = New System.Drawing.Point(31, 327)
        Me.Ok.Margin = New System.Windows.Forms.Padding(4)
        Me.Ok.Name = "Ok"
        Me.Ok.Size = New System.Drawing.Size(234, 42)
        Me.Ok.TabIndex = 11
        Me.Ok.Text = "Usa questa impronta"
        Me.Ok.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Ok.UseVisualStyleBackColor = True
        '
        'pTutto
        '
        Me.pTutto.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pTutto.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pTutto.Controls.Add(Me.lDebug)
        Me.pTutto.Controls.Add(Me.lFP)
        Me.pTutto.Controls.Add(Me.Ok)
        Me.pTutto.Controls.Add(Me.Chiudi)
        Me.pTutto.Cursor = System.Windows.Forms.Cursors.SizeAll
        Me.pTutto.Location = New System.Drawing.Point(5, 5)
        Me.pTutto.Name = "pTutto"
        Me.pTutto.Size = New System.Drawing.Size(300, 375)
        Me.pTutto.TabIndex = 100
        '
        'lDebug
        '
        Me.lDebug.AutoSize = True
        Me.lDebug.Cursor = System.Windows.Forms.Cursors.SizeAll
        Me.lDebug.Font = New System.Drawing.Font("Arial Rounded MT Bold", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lDebug.ForeColor = System.Drawing.Color.Navy
        Me.lDebug.Location = New System.Drawing.Point(7, 10)
        Me.lDebug.Name = "lDebug"
        Me.lDebug.Size = New System.Drawing.Size(63, 15)
        Me.lDebug.TabIndex = 100
        Me.lDebug.Text = "<debug>"
        '
        'frmRegFP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.SteelBlue
        Me.ClientSize = New System.Drawing.Size(310, 385)
        Me.Controls.Add(Me.pTutto)
        Me.Cursor = System.Windows.Forms.Cursors.SizeAll
        Me.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRegFP"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmRegFP"
        Me.pTutto.ResumeLayout(False)
        Me.pTutto.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents bgFP As System.ComponentModel.BackgroundWorker
    Friend WithEvents lFP As System.Windows.Forms.ListView
    Friend WithEvents Chiudi As System.Windows.Forms.Button
    Friend WithEvents Ok As System.Windows.Forms.Button
    Friend WithEvents pTutto As System.Windows.Forms.Panel
    Friend WithEvents lDebug As System.Windows.Forms.Label
End Class
