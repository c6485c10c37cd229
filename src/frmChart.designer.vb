<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChart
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
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Series1 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim ChartArea2 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Accessi As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim cAreaPag As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend1 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series2 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Series3 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Series4 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim ChartArea3 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend2 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series5 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Series6 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Me.cTotAccessi = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cAccessiOre = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.dDa = New System.Windows.Forms.DateTimePicker()
        Me.dA = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tChart = New System.Windows.Forms.TabControl()
        Me.tAccessi = New System.Windows.Forms.TabPage()
        Me.tAbb = New System.Windows.Forms.TabPage()
        Me.cAbbonamenti = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.tIncassi = New System.Windows.Forms.TabPage()
        Me.cIncassi = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.Disegna = New System.Windows.Forms.Button()
        Me.alPiu = New System.Windows.Forms.Button()
        Me.alMeno = New System.Windows.Forms.Button()
        Me.dalPiu = New System.Windows.Forms.Button()
        Me.dalMeno = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lIncassi_abb = New System.Windows.Forms.Label()
        Me.lIncassi_iscr = New System.Windows.Forms.Label()
        Me.lIncassi_tot = New System.Windows.Forms.Label()
        Me.pIncassi = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        CType(Me.cTotAccessi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cAccessiOre, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tChart.SuspendLayout()
        Me.tAccessi.SuspendLayout()
        Me.tAbb.SuspendLayout()
        CType(Me.cAbbonamenti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tIncassi.SuspendLayout()
        CType(Me.cIncassi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pIncassi.SuspendLayout()
        Me.SuspendLayout()
        '
        'cTotAccessi
        '
        Me.cTotAccessi.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cTotAccessi.BackColor = System.Drawing.Color.Transparent
        ChartArea1.Name = "ChartArea1"
        Me.cTotAccessi.ChartAreas.Add(ChartArea1)
        Me.cTotAccessi.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cTotAccessi.Location = New System.Drawing.Point(-36, 15)
        Me.cTotAccessi.Name = "cTotAccessi"
        Me.cTotAccessi.Palette = System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.SeaGreen
        Series1.ChartArea = "ChartArea1"
        Series1.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Area
        Series1.Name = "Series1"
        Me.cTotAccessi.Series.Add(Series1)
        Me.cTotAccessi.Size = New System.Drawing.Size(861, 260)
        Me.cTotAccessi.TabIndex = 1
        Me.cTotAccessi.Text = "grafAccessi"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(195, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(109, 16)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "PERIODO DAL"
        '
        'cAccessiOre
        '
        Me.cAccessiOre.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cAccessiOre.BackColor = System.Drawing.Color.Transparent
        ChartArea2.Name = "ChartArea1"
        Me.cAccessiOre.ChartAreas.Add(ChartArea2)
        Me.cAccessiOre.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cAccessiOre.Location = New System.Drawing.Point(-36, 281)
        Me.cAccessiOre.Name = "cAccessiOre"
        Me.cAccessiOre.Palette = System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.EarthTones
        Accessi.BorderWidth = 5
        Accessi.ChartArea = "ChartArea1"
        Accessi.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
        Accessi.Name = "Accessi"
        Accessi.YValuesPerPoint = 6
        Me.cAccessiOre.Series.Add(Accessi)
        Me.cAccessiOre.Size = New System.Drawing.Size(861, 260)
        Me.cAccessiOre.TabIndex = 2
        Me.cAccessiOre.Text = "grafAccessi"
        '
        'dDa
        '
        Me.dDa.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dDa.Location = New System.Drawing.Point(333, 6)
        Me.dDa.MaxDate = New Date(2098, 12, 31, 0, 0, 0, 0)
        Me.dDa.MinDate = New Date(1993, 1, 1, 0, 0, 0, 0)
        Me.dDa.Name = "dDa"
        Me.dDa.Size = New System.Drawing.Size(268, 22)
        Me.dDa.TabIndex = 2
        '
        'dA
        '
        Me.dA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dA.Location = New System.Drawing.Point(333, 32)
        Me.dA.Name = "dA"
        Me.dA.Size = New System.Drawing.Size(268, 22)
        Me.dA.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(278, 34)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(26, 16)
        Me.Label2.TabIndex = 27
        Me.Label2.Text = "AL"
        '
        'tChart
        '
        Me.tChart.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tChart.Controls.Add(Me.tAccessi)
        Me.tChart.Controls.Add(Me.tAbb)
        Me.tChart.Controls.Add(Me.tIncassi)
        Me.tChart.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tChart.ItemSize = New System.Drawing.Size(128, 18)
        Me.tChart.Location = New System.Drawing.Point(1, 56)
        Me.tChart.Name = "tChart"
        Me.tChart.SelectedIndex = 0
        Me.tChart.Size = New System.Drawing.Size(814, 559)
        Me.tChart.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tChart.TabIndex = 1
        '
        'tAccessi
        '
        Me.tAccessi.BackgroundImage = My.Resources.Resources.bgChart
        Me.tAccessi.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.tAccessi.Controls.Add(Me.cTotAccessi)
        Me.tAccessi.Controls.Add(Me.cAccessiOre)
        Me.tAccessi.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tAccessi.Location = New System.Drawing.Point(4, 22)
        Me.tAccessi.Name = "tAccessi"
        Me.tAccessi.Padding = New System.Windows.Forms.Padding(3)
        Me.tAccessi.Size = New System.Drawing.Size(806, 533)
        Me.tAccessi.TabIndex = 0
        Me.tAccessi.Text = "ACCESSI"
        '
        'tAbb
        '
        Me.tAbb.BackgroundImage = My.Resources.Resources.bgChart
        Me.tAbb.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.tAbb.Controls.Add(Me.cAbbonamenti)
        Me.tAbb.Location = New System.Drawing.Point(4, 22)
        Me.tAbb.Name = "tAbb"
        Me.tAbb.Padding = New System.Windows.Forms.Padding(3)
        Me.tAbb.Size = New System.Drawing.Size(806, 533)
        Me.tAbb.TabIndex = 1
        Me.tAbb.Text = "ABBONAMENTI"
        '
        'cAbbonamenti
        '
        Me.cAbbonamenti.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cAbbonamenti.BackColor = System.Drawing.Color.Transparent
        cAreaPag.Name = "cAreaPag"
        Me.cAbbonamenti.ChartAreas.Add(cAreaPag)
        Me.cAbbonamenti.Cursor = System.Windows.Forms.Cursors.Hand
        Legend1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Legend1.IsTextAutoFit = False
        Legend1.Name = "Legend1"
        Legend1.TitleFont = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cAbbonamenti.Legends.Add(Legend1)
        Me.cAbbonamenti.Location = New System.Drawing.Point(-28, 6)
        Me.cAbbonamenti.Name = "cAbbonamenti"
        Me.cAbbonamenti.Palette = System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.None
        Me.cAbbonamenti.PaletteCustomColors = New System.Drawing.Color() {System.Drawing.Color.SpringGreen, System.Drawing.Color.Coral, System.Drawing.Color.RoyalBlue}
        Series2.ChartArea = "cAreaPag"
        Series2.Legend = "Legend1"
        Series2.Name = "Nuovi"
        Series3.ChartArea = "cAreaPag"
        Series3.Legend = "Legend1"
        Series3.Name = "Scaduti"
        Series4.BorderWidth = 3
        Series4.ChartArea = "cAreaPag"
        Series4.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
        Series4.Legend = "Legend1"
        Series4.Name = "Attivi"
        Me.cAbbonamenti.Series.Add(Series2)
        Me.cAbbonamenti.Series.Add(Series3)
        Me.cAbbonamenti.Series.Add(Series4)
        Me.cAbbonamenti.Size = New System.Drawing.Size(847, 545)
        Me.cAbbonamenti.TabIndex = 4
        Me.cAbbonamenti.Text = "Abbonamenti"
        '
        'tIncassi
        '
        Me.tIncassi.BackgroundImage = My.Resources.Resources.bgChart
        Me.tIncassi.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.tIncassi.Controls.Add(Me.pIncassi)
        Me.tIncassi.Controls.Add(Me.cIncassi)
        Me.tIncassi.Location = New System.Drawing.Point(4, 22)
        Me.tIncassi.Name = "tIncassi"
        Me.tIncassi.Padding = New System.Windows.Forms.Padding(3)
        Me.tIncassi.Size = New System.Drawing.Size(806, 533)
        Me.tIncassi.TabIndex = 2
        Me.tIncassi.Text = "PAGAMENTI"
        '
        'cIncassi
        '
        Me.cIncassi.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cIncassi.BackColor = System.Drawing.Color.Transparent
        ChartArea3.AxisY.TitleAlignment = System.Drawing.StringAlignment.Near
        ChartArea3.Name = "ChartArea1"
        Me.cIncassi.ChartAreas.Add(ChartArea3)
        Me.cIncassi.Cursor = System.Windows.Forms.Cursors.Hand
        Legend2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Legend2.IsTextAutoFit = False
        Legend2.Name = "Legend1"
        Me.cIncassi.Legends.Add(Legend2)
        Me.cIncassi.Location = New System.Drawing.Point(-30, -4)
        Me.cIncassi.Name = "cIncassi"
        Series5.BorderWidth = 3
        Series5.ChartArea = "ChartArea1"
        Series5.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.StackedColumn
        Series5.Legend = "Legend1"
        Series5.LegendText = "Abbonam."
        Series5.Name = "Series1"
        Series6.BorderWidth = 3
        Series6.ChartArea = "ChartArea1"
        Series6.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.StackedColumn
        Series6.Legend = "Legend1"
        Series6.LegendText = "Iscrizioni"
        Series6.Name = "Series2"
        Me.cIncassi.Series.Add(Series5)
        Me.cIncassi.Series.Add(Series6)
        Me.cIncassi.Size = New System.Drawing.Size(851, 556)
        Me.cIncassi.TabIndex = 4
        Me.cIncassi.Text = "Chart1"
        '
        'Disegna
        '
        Me.Disegna.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Disegna.Image = My.Resources.Resources.stats_up_32x32
        Me.Disegna.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Disegna.Location = New System.Drawing.Point(633, 3)
        Me.Disegna.Name = "Disegna"
        Me.Disegna.Size = New System.Drawing.Size(51, 54)
        Me.Disegna.TabIndex = 11
        Me.Disegna.Text = "Crea!"
        Me.Disegna.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Disegna.UseVisualStyleBackColor = True
        '
        'alPiu
        '
        Me.alPiu.Image = My.Resources.Resources.arrow_right_blue_16x16
        Me.alPiu.Location = New System.Drawing.Point(603, 30)
        Me.alPiu.Name = "alPiu"
        Me.alPiu.Size = New System.Drawing.Size(25, 25)
        Me.alPiu.TabIndex = 7
        Me.alPiu.UseVisualStyleBackColor = True
        '
        'alMeno
        '
        Me.alMeno.Image = My.Resources.Resources.arrow_left_blue_16x16
        Me.alMeno.Location = New System.Drawing.Point(306, 30)
        Me.alMeno.Name = "alMeno"
        Me.alMeno.Size = New System.Drawing.Size(25, 25)
        Me.alMeno.TabIndex = 6
        Me.alMeno.UseVisualStyleBackColor = True
        '
        'dalPiu
        '
        Me.dalPiu.Image = My.Resources.Resources.arrow_right_blue_16x16
        Me.dalPiu.Location = New System.Drawing.Point(603, 5)
        Me.dalPiu.Name = "dalPiu"
        Me.dalPiu.Size = New System.Drawing.Size(25, 25)
        Me.dalPiu.TabIndex = 4
        Me.dalPiu.UseVisualStyleBackColor = True
        '
        'dalMeno
        '
        Me.dalMeno.Image = My.Resources.Resources.arrow_left_blue_16x16
        Me.dalMeno.Location = New System.Drawing.Point(306, 4)
        Me.dalMeno.Name = "dalMeno"
        Me.dalMeno.Size = New System.Drawing.Size(25, 25)
        Me.dalMeno.TabIndex = 3
        Me.dalMeno.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.Image = My.Resources.Resources.statistics_64x64
        Me.PictureBox1.Location = New System.Drawing.Point(743, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(64, 64)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 29
        Me.PictureBox1.TabStop = False
        '
        'lIncassi_abb
        '
        Me.lIncassi_abb.BackColor = System.Drawing.Color.Transparent
        Me.lIncassi_abb.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lIncassi_abb.Location = New System.Drawing.Point(5, 46)
        Me.lIncassi_abb.Name = "lIncassi_abb"
        Me.lIncassi_abb.Size = New System.Drawing.Size(103, 38)
        Me.lIncassi_abb.TabIndex = 5
        Me.lIncassi_abb.Text = "Abbonamenti:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "€ 1000.00"
        Me.lIncassi_abb.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lIncassi_iscr
        '
        Me.lIncassi_iscr.BackColor = System.Drawing.Color.Transparent
        Me.lIncassi_iscr.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lIncassi_iscr.Location = New System.Drawing.Point(8, 102)
        Me.lIncassi_iscr.Name = "lIncassi_iscr"
        Me.lIncassi_iscr.Size = New System.Drawing.Size(100, 32)
        Me.lIncassi_iscr.TabIndex = 6
        Me.lIncassi_iscr.Text = "Iscrizioni:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "€ 500.00"
        Me.lIncassi_iscr.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lIncassi_tot
        '
        Me.lIncassi_tot.BackColor = System.Drawing.Color.Transparent
        Me.lIncassi_tot.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lIncassi_tot.Location = New System.Drawing.Point(8, 152)
        Me.lIncassi_tot.Name = "lIncassi_tot"
        Me.lIncassi_tot.Size = New System.Drawing.Size(99, 32)
        Me.lIncassi_tot.TabIndex = 7
        Me.lIncassi_tot.Text = "Totale:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "€ 1500.00"
        Me.lIncassi_tot.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pIncassi
        '
        Me.pIncassi.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pIncassi.BackColor = System.Drawing.Color.Transparent
        Me.pIncassi.Controls.Add(Me.Label3)
        Me.pIncassi.Controls.Add(Me.lIncassi_iscr)
        Me.pIncassi.Controls.Add(Me.lIncassi_tot)
        Me.pIncassi.Controls.Add(Me.lIncassi_abb)
        Me.pIncassi.Location = New System.Drawing.Point(674, 315)
        Me.pIncassi.Name = "pIncassi"
        Me.pIncassi.Size = New System.Drawing.Size(123, 193)
        Me.pIncassi.TabIndex = 8
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(36, 5)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(71, 18)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "INCASSI:"
        '
        'frmChart
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(814, 611)
        Me.Controls.Add(Me.Disegna)
        Me.Controls.Add(Me.alPiu)
        Me.Controls.Add(Me.alMeno)
        Me.Controls.Add(Me.dalPiu)
        Me.Controls.Add(Me.dalMeno)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.tChart)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.dA)
        Me.Controls.Add(Me.dDa)
        Me.Controls.Add(Me.Label1)
        Me.DoubleBuffered = True
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(824, 643)
        Me.Name = "frmChart"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Grafici e Andamenti"
        CType(Me.cTotAccessi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cAccessiOre, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tChart.ResumeLayout(False)
        Me.tAccessi.ResumeLayout(False)
        Me.tAbb.ResumeLayout(False)
        CType(Me.cAbbonamenti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tIncassi.ResumeLayout(False)
        CType(Me.cIncassi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pIncassi.ResumeLayout(False)
        Me.pIncassi.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents cTotAccessi As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cAccessiOre As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents dDa As System.Windows.Forms.DateTimePicker
    Friend WithEvents dA As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tChart As System.Windows.Forms.TabControl
    Friend WithEvents tAccessi As System.Windows.Forms.TabPage
    Friend WithEvents tAbb As System.Windows.Forms.TabPage
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents dalPiu As System.Windows.Forms.Button
    Friend WithEvents dalMeno As System.Windows.Forms.Button
    Friend WithEvents alPiu As System.Windows.Forms.Button
    Friend WithEvents alMeno As System.Windows.Forms.Button
    Friend WithEvents Disegna As System.Windows.Forms.Button
    Friend WithEvents tIncassi As System.Windows.Forms.TabPage
    Friend WithEvents cAbbonamenti As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents cIncassi As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents pIncassi As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lIncassi_iscr As System.Windows.Forms.Label
    Friend WithEvents lIncassi_tot As System.Windows.Forms.Label
    Friend WithEvents lIncassi_abb As System.Windows.Forms.Label
End Class
