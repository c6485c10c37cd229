<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAccessi_MultiAbb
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
        Me.components = New System.ComponentModel.Container()
        Me.dataSel = New System.Windows.Forms.DateTimePicker()
        Me.giornoPiu = New System.Windows.Forms.Button()
        Me.giornoMeno = New System.Windows.Forms.Button()
        Me.lwAccessi = New System.Windows.Forms.ListView()
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Ok = New System.Windows.Forms.Button()
        Me.Edit = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'dataSel
        '
        Me.dataSel.Location = New System.Drawing.Point(38, 8)
        Me.dataSel.Name = "dataSel"
        Me.dataSel.Size = New System.Drawing.Size(200, 20)
        Me.dataSel.TabIndex = 0
        '
        'giornoPiu
        '
        Me.giornoPiu.Image = My.Resources.Resources.arrow_right_blue_16x16
        Me.giornoPiu.Location = New System.Drawing.Point(244, 5)
        Me.giornoPiu.Name = "giornoPiu"
        Me.giornoPiu.Size = New System.Drawing.Size(25, 25)
        Me.giornoPiu.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.giornoPiu, "giorno successivo")
        Me.giornoPiu.UseVisualStyleBackColor = True
        '
        'giornoMeno
        '
        Me.giornoMeno.Image = My.Resources.Resources.arrow_left_blue_16x16
        Me.giornoMeno.Location = New System.Drawing.Point(7, 5)
        Me.giornoMeno.Name = "giornoMeno"
        Me.giornoMeno.Size = New System.Drawing.Size(25, 25)
        Me.giornoMeno.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.giornoMeno, "giorno precedente")
        Me.giornoMeno.UseVisualStyleBackColor = True
        '
        'lwAccessi
        '
        Me.lwAccessi.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5})
        Me.lwAccessi.FullRowSelect = True
        Me.lwAccessi.HideSelection = False
        Me.lwAccessi.Location = New System.Drawing.Point(2, 35)
        Me.lwAccessi.Name = "lwAccessi"
        Me.lwAccessi.Size = New System.Drawing.Size(491, 411)
        Me.lwAccessi.TabIndex = 3
        Me.lwAccessi.UseCompatibleStateImageBehavior = False
        Me.lwAccessi.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Orario"
        Me.ColumnHeader2.Width = 45
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Nome Completo"
        Me.ColumnHeader3.Width = 180
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Abbonamento"
        Me.ColumnHeader4.Width = 155
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Stato"
        Me.ColumnHeader5.Width = 85
        '
        'Ok
        '
        Me.Ok.Image = My.Resources.Resources.button_ok_16x16
        Me.Ok.Location = New System.Drawing.Point(458, 3)
        Me.Ok.Name = "Ok"
        Me.Ok.Size = New System.Drawing.Size(29, 29)
        Me.Ok.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.Ok, "Gestito")
        Me.Ok.UseVisualStyleBackColor = True
        '
        'Edit
        '
        Me.Edit.Image = My.Resources.Resources.edit_8_16x16
        Me.Edit.Location = New System.Drawing.Point(423, 3)
        Me.Edit.Name = "Edit"
        Me.Edit.Size = New System.Drawing.Size(29, 29)
        Me.Edit.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.Edit, "Modifica ...")
        Me.Edit.UseVisualStyleBackColor = True
        '
        'frmAccessi_MultiAbb
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(496, 450)
        Me.Controls.Add(Me.Edit)
        Me.Controls.Add(Me.Ok)
        Me.Controls.Add(Me.lwAccessi)
        Me.Controls.Add(Me.giornoPiu)
        Me.Controls.Add(Me.giornoMeno)
        Me.Controls.Add(Me.dataSel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAccessi_MultiAbb"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Elenco accessi con abbonamenti multipli"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dataSel As System.Windows.Forms.DateTimePicker
    Friend WithEvents giornoMeno As System.Windows.Forms.Button
    Friend WithEvents giornoPiu As System.Windows.Forms.Button
    Friend WithEvents lwAccessi As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Ok As System.Windows.Forms.Button
    Friend WithEvents Edit As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
