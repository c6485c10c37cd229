<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbb_Discipline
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
        Me.listElencoDisc = New System.Windows.Forms.ListView()
        Me.SelNulla = New System.Windows.Forms.Button()
        Me.Annulla = New System.Windows.Forms.Button()
        Me.Salva = New System.Windows.Forms.Button()
        Me.SelezionaAll = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'listElencoDisc
        '
        Me.listElencoDisc.CheckBoxes = true
        Me.listElencoDisc.Location = New System.Drawing.Point(2, 5)
        Me.listElencoDisc.Name = "listElencoDisc"
        Me.listElencoDisc.Size = New System.Drawing.Size(299, 304)
        Me.listElencoDisc.TabIndex = 1
        Me.listElencoDisc.UseCompatibleStateImageBehavior = false
        Me.listElencoDisc.View = System.Windows.Forms.View.List
        '
        'SelNulla
        '
        Me.SelNulla.Image = My.Resources.Resources.unordered_list2_16x16
        Me.SelNulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.SelNulla.Location = New System.Drawing.Point(7, 344)
        Me.SelNulla.Name = "SelNulla"
        Me.SelNulla.Size = New System.Drawing.Size(154, 25)
        Me.SelNulla.TabIndex = 3
        Me.SelNulla.Text = "Deseleziona Tutto"
        Me.SelNulla.UseVisualStyleBackColor = true
        '
        'Annulla
        '
        Me.Annulla.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Annulla.Image = My.Resources.Resources.undo_32x32
        Me.Annulla.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Annulla.Location = New System.Drawing.Point(177, 315)
        Me.Annulla.Name = "Annulla"
        Me.Annulla.Size = New System.Drawing.Size(54, 54)
        Me.Annulla.TabIndex = 4
        Me.Annulla.Text = "Annulla"
        Me.Annulla.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Annulla.UseVisualStyleBackColor = true
        '
        'Salva
        '
        Me.Salva.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Salva.Image = My.Resources.Resources.filesaveas_32x32
        Me.Salva.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Salva.Location = New System.Drawing.Point(238, 315)
        Me.Salva.Name = "Salva"
        Me.Salva.Size = New System.Drawing.Size(54, 54)
        Me.Salva.TabIndex = 5
        Me.Salva.Text = "Salva"
        Me.Salva.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Salva.UseVisualStyleBackColor = true
        '
        'SelezionaAll
        '
        Me.SelezionaAll.Image = My.Resources.Resources.unordered_list_16x16
        Me.SelezionaAll.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.SelezionaAll.Location = New System.Drawing.Point(7, 315)
        Me.SelezionaAll.Name = "SelezionaAll"
        Me.SelezionaAll.Size = New System.Drawing.Size(154, 25)
        Me.SelezionaAll.TabIndex = 2
        Me.SelezionaAll.Text = "Seleziona Tutto"
        Me.SelezionaAll.UseVisualStyleBackColor = true
        '
        'frmAbb_Discipline
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(304, 373)
        Me.Controls.Add(Me.SelNulla)
        Me.Controls.Add(Me.Annulla)
        Me.Controls.Add(Me.Salva)
        Me.Controls.Add(Me.SelezionaAll)
        Me.Controls.Add(Me.listElencoDisc)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "frmAbb_Discipline"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Seleziona Discipline.."
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents SelezionaAll As System.Windows.Forms.Button
    Friend WithEvents Annulla As System.Windows.Forms.Button
    Friend WithEvents Salva As System.Windows.Forms.Button
    Friend WithEvents listElencoDisc As System.Windows.Forms.ListView
    Friend WithEvents SelNulla As System.Windows.Forms.Button
End Class
