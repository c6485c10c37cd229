<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUserNote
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txNote = New System.Windows.Forms.TextBox()
        Me.Salva = New System.Windows.Forms.Button()
        Me.Annulla = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'txNote
        '
        Me.txNote.Location = New System.Drawing.Point(6, 6)
        Me.txNote.Multiline = True
        Me.txNote.Name = "txNote"
        Me.txNote.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txNote.Size = New System.Drawing.Size(350, 150)
        Me.txNote.TabIndex = 1
        '
        'Salva
        '
        Me.Salva.Location = New System.Drawing.Point(206, 162)
        Me.Salva.Name = "Salva"
        Me.Salva.Size = New System.Drawing.Size(72, 24)
        Me.Salva.TabIndex = 2
        Me.Salva.Text = "Salva"
        Me.Salva.UseVisualStyleBackColor = True
        '
        'Annulla
        '
        Me.Annulla.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Annulla.Location = New System.Drawing.Point(284, 162)
        Me.Annulla.Name = "Annulla"
        Me.Annulla.Size = New System.Drawing.Size(72, 24)
        Me.Annulla.TabIndex = 3
        Me.Annulla.Text = "Annulla"
        Me.Annulla.UseVisualStyleBackColor = True
        '
        'frmUserNote
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.Annulla
        Me.ClientSize = New System.Drawing.Size(363, 192)
        Me.Controls.Add(Me.txNote)
        Me.Controls.Add(Me.Salva)
        Me.Controls.Add(Me.Annulla)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUserNote"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Note"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txNote As System.Windows.Forms.TextBox
    Friend WithEvents Salva As System.Windows.Forms.Button
    Friend WithEvents Annulla As System.Windows.Forms.Button
End Class
