<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWebcam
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
        Me.components = New System.ComponentModel.Container()
        Me.pictPreview = New System.Windows.Forms.PictureBox()
        Me.Scatta = New System.Windows.Forms.Button()
        Me.Annulla = New System.Windows.Forms.Button()
        Me.tmrPreview = New System.Windows.Forms.Timer(Me.components)
        CType(Me.pictPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pictPreview
        '
        Me.pictPreview.BackColor = System.Drawing.Color.Black
        Me.pictPreview.Location = New System.Drawing.Point(6, 6)
        Me.pictPreview.Name = "pictPreview"
        Me.pictPreview.Size = New System.Drawing.Size(320, 240)
        Me.pictPreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pictPreview.TabIndex = 0
        Me.pictPreview.TabStop = False
        '
        'Scatta
        '
        Me.Scatta.Location = New System.Drawing.Point(176, 252)
        Me.Scatta.Name = "Scatta"
        Me.Scatta.Size = New System.Drawing.Size(72, 24)
        Me.Scatta.TabIndex = 1
        Me.Scatta.Text = "Scatta"
        Me.Scatta.UseVisualStyleBackColor = True
        '
        'Annulla
        '
        Me.Annulla.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Annulla.Location = New System.Drawing.Point(254, 252)
        Me.Annulla.Name = "Annulla"
        Me.Annulla.Size = New System.Drawing.Size(72, 24)
        Me.Annulla.TabIndex = 2
        Me.Annulla.Text = "Annulla"
        Me.Annulla.UseVisualStyleBackColor = True
        '
        'tmrPreview
        '
        Me.tmrPreview.Interval = 100
        '
        'frmWebcam
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.Annulla
        Me.ClientSize = New System.Drawing.Size(332, 282)
        Me.Controls.Add(Me.pictPreview)
        Me.Controls.Add(Me.Scatta)
        Me.Controls.Add(Me.Annulla)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWebcam"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Foto da webcam"
        CType(Me.pictPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pictPreview As System.Windows.Forms.PictureBox
    Friend WithEvents Scatta As System.Windows.Forms.Button
    Friend WithEvents Annulla As System.Windows.Forms.Button
    Friend WithEvents tmrPreview As System.Windows.Forms.Timer
End Class
