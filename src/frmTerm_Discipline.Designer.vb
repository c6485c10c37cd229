<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTerm_Discipline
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTerm_Discipline))
        Me.listElencoDisc = New System.Windows.Forms.ListView()
        Me.ckAccessi = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SelNulla = New System.Windows.Forms.Button()
        Me.Annulla = New System.Windows.Forms.Button()
        Me.Salva = New System.Windows.Forms.Button()
        Me.SelezionaAll = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'listElencoDisc
        '
        Me.listElencoDisc.CheckBoxes = True
        Me.listElencoDisc.Location = New System.Drawing.Point(3, 2)
        Me.listElencoDisc.Name = "listElencoDisc"
        Me.listElencoDisc.Size = New System.Drawing.Size(299, 304)
        Me.listElencoDisc.TabIndex = 6
        Me.listElencoDisc.UseCompatibleStateImageBehavior = False
        Me.listElencoDisc.View = System.Windows.Forms.View.List
        '
        'ckAccessi
        '
        Me.ckAccessi.AutoSize = True
        Me.ckAccessi.BackColor = System.Drawing.Color.Transparent
        Me.ckAccessi.Checked = True
        Me.ckAccessi.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckAccessi.Location = New System.Drawing.Point(10, 311)
        Me.ckAccessi.Name = "ckAccessi"
        Me.ckAccessi.Size = New System.Drawing.Size(109, 17)
        Me.ckAccessi.TabIndex = 11
        Me.ckAccessi.Text = "Registra Accessi*"
        Me.ckAccessi.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(27, 326)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(224, 12)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "*consumerà un ingresso per gli abbonamenti a scalare"
        '
        'SelNulla
        '
        Me.SelNulla.Image = CType(resources.GetObject("SelNulla.Image"), System.Drawing.Image)
        Me.SelNulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.SelNulla.Location = New System.Drawing.Point(10, 373)
        Me.SelNulla.Name = "SelNulla"
        Me.SelNulla.Size = New System.Drawing.Size(154, 25)
        Me.SelNulla.TabIndex = 8
        Me.SelNulla.Text = "Deseleziona Tutto"
        Me.SelNulla.UseVisualStyleBackColor = True
        '
        'Annulla
        '
        Me.Annulla.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Annulla.Image = CType(resources.GetObject("Annulla.Image"), System.Drawing.Image)
        Me.Annulla.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Annulla.Location = New System.Drawing.Point(180, 344)
        Me.Annulla.Name = "Annulla"
        Me.Annulla.Size = New System.Drawing.Size(54, 54)
        Me.Annulla.TabIndex = 9
        Me.Annulla.Text = "Annulla"
        Me.Annulla.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Annulla.UseVisualStyleBackColor = True
        '
        'Salva
        '
        Me.Salva.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Salva.Image = CType(resources.GetObject("Salva.Image"), System.Drawing.Image)
        Me.Salva.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Salva.Location = New System.Drawing.Point(241, 344)
        Me.Salva.Name = "Salva"
        Me.Salva.Size = New System.Drawing.Size(54, 54)
        Me.Salva.TabIndex = 10
        Me.Salva.Text = "Salva"
        Me.Salva.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Salva.UseVisualStyleBackColor = True
        '
        'SelezionaAll
        '
        Me.SelezionaAll.Image = CType(resources.GetObject("SelezionaAll.Image"), System.Drawing.Image)
        Me.SelezionaAll.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.SelezionaAll.Location = New System.Drawing.Point(10, 344)
        Me.SelezionaAll.Name = "SelezionaAll"
        Me.SelezionaAll.Size = New System.Drawing.Size(154, 25)
        Me.SelezionaAll.TabIndex = 7
        Me.SelezionaAll.Text = "Seleziona Tutto"
        Me.SelezionaAll.UseVisualStyleBackColor = True
        '
        'frmTerm_Discipline
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(306, 403)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ckAccessi)
        Me.Controls.Add(Me.SelNulla)
        Me.Controls.Add(Me.Annulla)
        Me.Controls.Add(Me.Salva)
        Me.Controls.Add(Me.SelezionaAll)
        Me.Controls.Add(Me.listElencoDisc)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTerm_Discipline"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Abbinare discipline a lettore.."
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SelNulla As Button
    Friend WithEvents Annulla As Button
    Friend WithEvents Salva As Button
    Friend WithEvents SelezionaAll As Button
    Friend WithEvents listElencoDisc As ListView
    Friend WithEvents ckAccessi As CheckBox
    Friend WithEvents Label1 As Label
End Class
