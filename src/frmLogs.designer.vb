<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLogs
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
        Me.lLogs = New System.Windows.Forms.ListView()
        Me.colIdOp = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colDataOp = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colDescOp = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.giornoPiu = New System.Windows.Forms.Button()
        Me.giornoMeno = New System.Windows.Forms.Button()
        Me.dataSel = New System.Windows.Forms.DateTimePicker()
        Me.SuspendLayout()
        '
        'lLogs
        '
        Me.lLogs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lLogs.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colIdOp, Me.colDataOp, Me.colDescOp})
        Me.lLogs.FullRowSelect = True
        Me.lLogs.Location = New System.Drawing.Point(2, 29)
        Me.lLogs.Name = "lLogs"
        Me.lLogs.Size = New System.Drawing.Size(740, 518)
        Me.lLogs.TabIndex = 0
        Me.lLogs.UseCompatibleStateImageBehavior = False
        Me.lLogs.View = System.Windows.Forms.View.Details
        '
        'colIdOp
        '
        Me.colIdOp.Text = "id"
        Me.colIdOp.Width = 52
        '
        'colDataOp
        '
        Me.colDataOp.Text = "Data/Ora"
        '
        'colDescOp
        '
        Me.colDescOp.Text = "Operazione"
        Me.colDescOp.Width = 70
        '
        'giornoPiu
        '
        Me.giornoPiu.Image = My.Resources.Resources.arrow_right_blue_16x16
        Me.giornoPiu.Location = New System.Drawing.Point(239, 2)
        Me.giornoPiu.Name = "giornoPiu"
        Me.giornoPiu.Size = New System.Drawing.Size(25, 25)
        Me.giornoPiu.TabIndex = 5
        Me.giornoPiu.UseVisualStyleBackColor = True
        '
        'giornoMeno
        '
        Me.giornoMeno.Image = My.Resources.Resources.arrow_left_blue_16x16
        Me.giornoMeno.Location = New System.Drawing.Point(2, 2)
        Me.giornoMeno.Name = "giornoMeno"
        Me.giornoMeno.Size = New System.Drawing.Size(25, 25)
        Me.giornoMeno.TabIndex = 4
        Me.giornoMeno.UseVisualStyleBackColor = True
        '
        'dataSel
        '
        Me.dataSel.Location = New System.Drawing.Point(33, 5)
        Me.dataSel.Name = "dataSel"
        Me.dataSel.Size = New System.Drawing.Size(200, 20)
        Me.dataSel.TabIndex = 3
        '
        'frmLogs
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(746, 552)
        Me.Controls.Add(Me.giornoPiu)
        Me.Controls.Add(Me.giornoMeno)
        Me.Controls.Add(Me.dataSel)
        Me.Controls.Add(Me.lLogs)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmLogs"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "REGISTRO OPERAZIONI"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lLogs As System.Windows.Forms.ListView
    Friend WithEvents colIdOp As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDataOp As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDescOp As System.Windows.Forms.ColumnHeader
    Friend WithEvents giornoPiu As System.Windows.Forms.Button
    Friend WithEvents giornoMeno As System.Windows.Forms.Button
    Friend WithEvents dataSel As System.Windows.Forms.DateTimePicker
End Class
