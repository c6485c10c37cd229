<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTestDevice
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
        Me.bu_connect = New System.Windows.Forms.Button()
        Me.tblog = New System.Windows.Forms.TextBox()
        Me.bu_disconnect = New System.Windows.Forms.Button()
        Me.flp_commands = New System.Windows.Forms.FlowLayoutPanel()
        Me.bu_testGetPeriodTime = New System.Windows.Forms.Button()
        Me.nud_getperiodtime = New System.Windows.Forms.NumericUpDown()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.flp_commands.SuspendLayout()
        CType(Me.nud_getperiodtime, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'bu_connect
        '
        Me.bu_connect.Location = New System.Drawing.Point(3, 3)
        Me.bu_connect.Name = "bu_connect"
        Me.bu_connect.Size = New System.Drawing.Size(75, 35)
        Me.bu_connect.TabIndex = 0
        Me.bu_connect.Text = "Connect"
        Me.bu_connect.UseVisualStyleBackColor = True
        '
        'tblog
        '
        Me.tblog.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tblog.Location = New System.Drawing.Point(0, 133)
        Me.tblog.Multiline = True
        Me.tblog.Name = "tblog"
        Me.tblog.ReadOnly = True
        Me.tblog.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.tblog.Size = New System.Drawing.Size(648, 330)
        Me.tblog.TabIndex = 1
        '
        'bu_disconnect
        '
        Me.bu_disconnect.Location = New System.Drawing.Point(84, 3)
        Me.bu_disconnect.Name = "bu_disconnect"
        Me.bu_disconnect.Size = New System.Drawing.Size(75, 35)
        Me.bu_disconnect.TabIndex = 2
        Me.bu_disconnect.Text = "Disconnect"
        Me.bu_disconnect.UseVisualStyleBackColor = True
        '
        'flp_commands
        '
        Me.flp_commands.Controls.Add(Me.bu_connect)
        Me.flp_commands.Controls.Add(Me.bu_disconnect)
        Me.flp_commands.Controls.Add(Me.Panel1)
        Me.flp_commands.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flp_commands.Location = New System.Drawing.Point(0, 0)
        Me.flp_commands.Name = "flp_commands"
        Me.flp_commands.Size = New System.Drawing.Size(648, 133)
        Me.flp_commands.TabIndex = 3
        '
        'bu_testGetPeriodTime
        '
        Me.bu_testGetPeriodTime.Location = New System.Drawing.Point(3, 3)
        Me.bu_testGetPeriodTime.Name = "bu_testGetPeriodTime"
        Me.bu_testGetPeriodTime.Size = New System.Drawing.Size(95, 35)
        Me.bu_testGetPeriodTime.TabIndex = 3
        Me.bu_testGetPeriodTime.Text = "GetPeriodTime"
        Me.bu_testGetPeriodTime.UseVisualStyleBackColor = True
        '
        'nud_getperiodtime
        '
        Me.nud_getperiodtime.Location = New System.Drawing.Point(3, 44)
        Me.nud_getperiodtime.Maximum = New Decimal(New Integer() {32, 0, 0, 0})
        Me.nud_getperiodtime.Name = "nud_getperiodtime"
        Me.nud_getperiodtime.Size = New System.Drawing.Size(95, 20)
        Me.nud_getperiodtime.TabIndex = 4
        Me.nud_getperiodtime.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nud_getperiodtime.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.bu_testGetPeriodTime)
        Me.Panel1.Controls.Add(Me.nud_getperiodtime)
        Me.Panel1.Location = New System.Drawing.Point(165, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(104, 76)
        Me.Panel1.TabIndex = 5
        '
        'frmTestDevice
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Azure
        Me.ClientSize = New System.Drawing.Size(648, 463)
        Me.Controls.Add(Me.flp_commands)
        Me.Controls.Add(Me.tblog)
        Me.Name = "frmTestDevice"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Test Device"
        Me.flp_commands.ResumeLayout(False)
        CType(Me.nud_getperiodtime, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents bu_connect As Button
    Friend WithEvents tblog As TextBox
    Friend WithEvents bu_disconnect As Button
    Friend WithEvents flp_commands As FlowLayoutPanel
    Friend WithEvents bu_testGetPeriodTime As Button
    Friend WithEvents nud_getperiodtime As NumericUpDown
    Friend WithEvents Panel1 As Panel
End Class
