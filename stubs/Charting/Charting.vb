' A plain stand-in for the chart control System.Windows.Forms.DataVisualization.Charting, whose Mono
' build is not implemented (ChartAreas.Add throws NotImplementedException). Written from frmChart's
' call sites: only the types and members frmChart.vb and frmChart.designer.vb use. It keeps the
' series and points the program gives it and paints them plainly: columns, stacked columns, lines
' and areas over one plot area with its value grid, axis labels, the titles and a legend.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports ChartSeries = System.Windows.Forms.DataVisualization.Charting.Series

Namespace System.Windows.Forms.DataVisualization.Charting

    ''' <summary>
    ''' Only four of the library's chart types exist here, with the library's numbers; PaintChart
    ''' leaves a series of any other type value undrawn.
    ''' </summary>
    Public Enum SeriesChartType
        Line = 3
        Column = 10
        StackedColumn = 11
        Area = 13
    End Enum

    ''' <summary>Colour sets for the series; None uses PaletteCustomColors, or a default set.</summary>
    Public Enum ChartColorPalette
        None = 0
        EarthTones = 6
        SeaGreen = 11
    End Enum

    ''' <summary>A list of chart elements that repaints its chart when it changes.</summary>
    Public Class ChartElementCollection(Of T)
        Inherits Collection(Of T)

        Friend Owner As Chart

        Friend Sub New(owner As Chart)
            Me.Owner = owner
        End Sub

        Protected Overridable Sub Changed()
            If Owner IsNot Nothing Then Owner.Invalidate()
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            MyBase.InsertItem(index, item)
            Changed()
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As T)
            MyBase.SetItem(index, item)
            Changed()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            Changed()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Changed()
        End Sub
    End Class

    Public Class Axis
        ''' <summary>Lowest value shown; NaN (the default) lets the chart choose.</summary>
        Public Property Minimum As Double = Double.NaN
        ''' <summary>
        ''' Kept but never read: this stub draws no axis titles, unlike the library's Axis, which
        ''' places its title by this alignment.
        ''' </summary>
        Public Property TitleAlignment As StringAlignment = StringAlignment.Center
    End Class

    Public Class ChartArea
        Public Property Name As String = ""
        Public ReadOnly Property AxisX As New Axis
        Public ReadOnly Property AxisY As New Axis
        Friend Chart As Chart

        ''' <summary>The scale follows the points at every paint; this repaints with the new points.</summary>
        Public Sub RecalculateAxesScale()
            If Chart IsNot Nothing Then Chart.Invalidate()
        End Sub
    End Class

    Public Class ChartAreaCollection
        Inherits ChartElementCollection(Of ChartArea)

        Friend Sub New(owner As Chart)
            MyBase.New(owner)
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As ChartArea)
            item.Chart = Owner
            MyBase.InsertItem(index, item)
        End Sub
    End Class

    Public Class DataPoint
        ''' <summary>The X value; 0 when the point was given a text label instead.</summary>
        Public Property XValue As Double
        Public Property YValues As Double()
        Public Property AxisLabel As String = ""
        ''' <summary>True when the point was given no number (Nothing or DBNull); it is drawn as 0.</summary>
        Public Property IsEmpty As Boolean
    End Class

    Public Class DataPointCollection
        Inherits ChartElementCollection(Of DataPoint)

        Private ReadOnly series As ChartSeries

        Friend Sub New(series As ChartSeries)
            MyBase.New(Nothing)
            Me.series = series
        End Sub

        Protected Overrides Sub Changed()
            If series.Chart IsNot Nothing Then series.Chart.Invalidate()
        End Sub

        ''' <summary>Adds a point: a number for X is its X value, anything else its label.</summary>
        Public Function AddXY(xValue As Object, ParamArray yValue As Object()) As Integer
            Dim p As New DataPoint
            If xValue IsNot Nothing AndAlso Not IsDBNull(xValue) AndAlso Not TypeOf xValue Is String AndAlso IsNumeric(xValue) Then
                p.XValue = CDbl(xValue)
            ElseIf xValue IsNot Nothing Then
                p.AxisLabel = xValue.ToString
            End If
            Dim n As Integer = If(yValue Is Nothing, 0, yValue.Length)
            p.YValues = New Double(Math.Max(n, 1) - 1) {}
            p.IsEmpty = True
            For i As Integer = 0 To n - 1
                If yValue(i) IsNot Nothing AndAlso Not IsDBNull(yValue(i)) Then
                    p.YValues(i) = CDbl(yValue(i))
                    p.IsEmpty = False
                End If
            Next
            Add(p)
            Return Count - 1
        End Function
    End Class

    Public Class Series
        Public Property Name As String = ""
        Public Property ChartArea As String = ""
        Public Property Legend As String = ""
        Public Property LegendText As String = ""
        Public Property ChartType As SeriesChartType = SeriesChartType.Column
        Public Property BorderWidth As Integer = 1
        ''' <summary>
        ''' Ignored here: PaintChart reads only YValues(0) of each point, whatever this is set to.
        ''' </summary>
        Public Property YValuesPerPoint As Integer = 1
        Public ReadOnly Property Points As DataPointCollection
        Friend Chart As Chart

        Public Sub New()
            Points = New DataPointCollection(Me)
        End Sub
    End Class

    Public Class SeriesCollection
        Inherits ChartElementCollection(Of ChartSeries)

        Friend Sub New(owner As Chart)
            MyBase.New(owner)
        End Sub

        ''' <summary>A series without a name gets the first free "SeriesN".</summary>
        Protected Overrides Sub InsertItem(index As Integer, item As ChartSeries)
            If String.IsNullOrEmpty(item.Name) Then
                Dim n As Integer = 1
                Do While Me.Any(Function(s) String.Equals(s.Name, "Series" & n, StringComparison.OrdinalIgnoreCase))
                    n += 1
                Loop
                item.Name = "Series" & n
            End If
            item.Chart = Owner
            MyBase.InsertItem(index, item)
        End Sub
    End Class

    Public Class Legend
        Public Property Name As String = ""
        Public Property Font As Font = New Font("Microsoft Sans Serif", 8.0!)
        Public Property TitleFont As Font = New Font("Microsoft Sans Serif", 8.0!, FontStyle.Bold)
        ''' <summary>
        ''' IsTextAutoFit and TitleFont are never read, and Series.Legend is ignored: the stub sizes
        ''' the legend text with the first legend's Font and lists every series there, unlike the
        ''' library, where each series goes to the legend named by its Legend property.
        ''' </summary>
        Public Property IsTextAutoFit As Boolean = True
    End Class

    Public Class LegendCollection
        Inherits ChartElementCollection(Of Legend)

        Friend Sub New(owner As Chart)
            MyBase.New(owner)
        End Sub
    End Class

    Public Class Title
        Public Property Text As String = ""
        Public Property Font As Font = New Font("Microsoft Sans Serif", 10.0!, FontStyle.Bold)
    End Class

    Public Class TitleCollection
        Inherits ChartElementCollection(Of Title)

        Friend Sub New(owner As Chart)
            MyBase.New(owner)
        End Sub

        Public Overloads Function Add(text As String) As Title
            Dim t As New Title With {.Text = text}
            Add(t)
            Return t
        End Function
    End Class

    ''' <summary>
    ''' The chart: all series are drawn in the first chart area, with the titles on top and, when
    ''' the chart has a legend, one entry per series on the right.
    ''' </summary>
    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        Public ReadOnly Property ChartAreas As ChartAreaCollection
        Public ReadOnly Property Series As SeriesCollection
        Public ReadOnly Property Legends As LegendCollection
        Public ReadOnly Property Titles As TitleCollection
        ''' <summary>
        ''' Defaults to None here, so a chart that never sets a palette gets the stub's own five
        ''' default colours; the library's Chart defaults to BrightPastel.
        ''' </summary>
        Public Property Palette As ChartColorPalette = ChartColorPalette.None
        Public Property PaletteCustomColors As Color() = New Color() {}

        Private initializing As Boolean

        Public Sub New()
            SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or
                     ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            BackColor = Color.White
            ChartAreas = New ChartAreaCollection(Me)
            Series = New SeriesCollection(Me)
            Legends = New LegendCollection(Me)
            Titles = New TitleCollection(Me)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            initializing = False
            Invalidate()
        End Sub

        ''' <summary>The colour of the series at index i.</summary>
        Private Function SeriesColor(i As Integer) As Color
            Dim colors As Color()
            If PaletteCustomColors IsNot Nothing AndAlso PaletteCustomColors.Length > 0 Then
                colors = PaletteCustomColors
            ElseIf Palette = ChartColorPalette.SeaGreen Then
                colors = {Color.SeaGreen, Color.MediumAquamarine, Color.SteelBlue, Color.DarkCyan, Color.CadetBlue}
            ElseIf Palette = ChartColorPalette.EarthTones Then
                colors = {Color.Sienna, Color.OliveDrab, Color.DarkGoldenrod, Color.Peru, Color.SaddleBrown}
            Else
                colors = {Color.RoyalBlue, Color.DarkOrange, Color.ForestGreen, Color.Firebrick, Color.MediumPurple}
            End If
            Return colors(i Mod colors.Length)
        End Function

        ''' <summary>A round step (1, 2 or 5 times a power of ten) giving about five grid lines.</summary>
        Private Shared Function NiceStep(range As Double) As Double
            Dim raw As Double = range / 5
            Dim p As Double = Math.Pow(10, Math.Floor(Math.Log10(raw)))
            For Each m As Double In {1, 2, 5}
                If m * p >= raw Then Return m * p
            Next
            Return 10 * p
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If Not initializing Then PaintChart(e.Graphics)
        End Sub

        ' Mono's DrawToBitmap paints a control without its child controls, and the program saves a
        ' chart by drawing its tab page (mdlComune.ControlToImageFile). So the chart also paints
        ' itself on its parent's surface, where on screen its own window covers it.
        Protected Overrides Sub OnParentChanged(e As EventArgs)
            If paintedParent IsNot Nothing Then RemoveHandler paintedParent.Paint, AddressOf ParentPaint
            paintedParent = Parent
            If paintedParent IsNot Nothing Then AddHandler paintedParent.Paint, AddressOf ParentPaint
            MyBase.OnParentChanged(e)
        End Sub

        Private paintedParent As Control

        Private Sub ParentPaint(sender As Object, e As PaintEventArgs)
            If initializing OrElse Not Visible Then Exit Sub
            Dim state As GraphicsState = e.Graphics.Save()
            e.Graphics.TranslateTransform(Left, Top)
            e.Graphics.IntersectClip(New Rectangle(0, 0, Width, Height))
            If BackColor.A > 0 Then
                Using b As New SolidBrush(BackColor)
                    e.Graphics.FillRectangle(b, 0, 0, Width, Height)
                End Using
            End If
            PaintChart(e.Graphics)
            e.Graphics.Restore(state)
        End Sub

        Private Sub PaintChart(g As Graphics)
            g.SmoothingMode = SmoothingMode.AntiAlias
            ' a twentieth of the size as margin left, right and below: the program places its charts
            ' partly out of view
            Dim side As Single = Math.Max(10, Width / 20.0F)
            Dim area As New RectangleF(side, 8, Width - 2 * side, Height - 8 - Math.Max(8, Height / 20.0F))

            ' titles, one under the other
            For Each t As Title In Titles
                Dim sz As SizeF = g.MeasureString(t.Text, t.Font, CInt(Math.Max(area.Width, 1)))
                Using sf As New StringFormat With {.Alignment = StringAlignment.Center}
                    g.DrawString(t.Text, t.Font, Brushes.Black, New RectangleF(area.X, area.Y, area.Width, sz.Height), sf)
                End Using
                area.Y += sz.Height + 4
                area.Height -= sz.Height + 4
            Next

            Dim all As List(Of ChartSeries) = Series.ToList

            ' legend on the right: a colour box and the series' LegendText (or name)
            If Legends.Count > 0 AndAlso all.Count > 0 Then
                Dim lf As Font = Legends(0).Font
                Dim texts = all.Select(Function(s) If(String.IsNullOrEmpty(s.LegendText), s.Name, s.LegendText)).ToList
                Dim lw As Single = texts.Max(Function(t) g.MeasureString(t, lf).Width) + 30
                Dim lh As Single = lf.GetHeight(g) + 4
                Dim ly As Single = area.Y + (area.Height - lh * texts.Count) / 2
                Dim lx As Single = area.Right - lw
                g.FillRectangle(Brushes.White, lx, ly - 4, lw, lh * texts.Count + 8)
                g.DrawRectangle(Pens.Gray, lx, ly - 4, lw, lh * texts.Count + 8)
                For i As Integer = 0 To texts.Count - 1
                    Using b As New SolidBrush(SeriesColor(i))
                        g.FillRectangle(b, lx + 6, ly + i * lh + 2, 14, lh - 6)
                    End Using
                    g.DrawString(texts(i), lf, Brushes.Black, lx + 24, ly + i * lh)
                Next
                area.Width -= lw + 8
            End If
            If ChartAreas.Count = 0 OrElse area.Width < 40 OrElse area.Height < 40 Then Exit Sub

            ' value scale: from 0 (or the lowest value) to the highest, stacked columns summed
            Dim n As Integer = If(all.Count = 0, 0, all.Max(Function(s) s.Points.Count))
            Dim stacked = all.Where(Function(s) s.ChartType = SeriesChartType.StackedColumn).ToList
            Dim values As New List(Of Double) From {0}
            For Each s As ChartSeries In all
                values.AddRange(s.Points.Select(Function(p) p.YValues(0)))
            Next
            For i As Integer = 0 To n - 1
                Dim k As Integer = i
                values.Add(stacked.Where(Function(s) k < s.Points.Count).Sum(Function(s) Math.Max(s.Points(k).YValues(0), 0)))
            Next
            Dim axisY As Axis = ChartAreas(0).AxisY
            Dim yMin As Double = If(Double.IsNaN(axisY.Minimum), values.Min, axisY.Minimum)
            Dim yMax As Double = Math.Max(values.Max, yMin + 1)
            Dim yStep As Double = NiceStep(yMax - yMin)
            yMin = Math.Floor(yMin / yStep) * yStep
            yMax = Math.Ceiling(yMax / yStep) * yStep

            ' plot rectangle: room for the value labels on the left and the X labels below
            Dim f As Font = Font
            Dim fh As Single = f.GetHeight(g)
            Dim labelW As Single = 0
            For v As Double = yMin To yMax + yStep / 2 Step yStep
                labelW = Math.Max(labelW, g.MeasureString(v.ToString("0.##"), f).Width)
            Next
            Dim plot As New RectangleF(area.X + labelW + 6, area.Y + fh / 2, area.Width - labelW - 6 - 10, area.Height - fh * 2 - 6)
            If plot.Width < 10 OrElse plot.Height < 10 Then Exit Sub
            Dim axisX As Axis = ChartAreas(0).AxisX
            Dim xMin As Double = If(Double.IsNaN(axisX.Minimum), 0, axisX.Minimum)
            Dim xMax As Double = n + 1
            Dim catW As Single = CSng(plot.Width / Math.Max(xMax - xMin, 1))
            Dim px = Function(i As Integer) CSng(plot.Left + (i + 1 - xMin) * catW)
            Dim py = Function(v As Double) CSng(plot.Bottom - (v - yMin) / (yMax - yMin) * plot.Height)

            ' grid and value labels
            Using sf As New StringFormat With {.Alignment = StringAlignment.Far, .LineAlignment = StringAlignment.Center}
                For v As Double = yMin To yMax + yStep / 2 Step yStep
                    g.DrawLine(Pens.LightGray, plot.Left, py(v), plot.Right, py(v))
                    g.DrawString(v.ToString("0.##"), f, Brushes.Black, plot.Left - 3, py(v), sf)
                Next
            End Using

            ' X labels, every k-th one when they would overlap
            If n > 0 Then
                Dim labels As New List(Of String)
                For i As Integer = 0 To n - 1
                    Dim k As Integer = i
                    Dim p As DataPoint = all.First(Function(s) k < s.Points.Count).Points(k)
                    labels.Add(If(p.AxisLabel <> "", p.AxisLabel, p.XValue.ToString("0.##")))
                Next
                Dim widest As Single = labels.Max(Function(t) g.MeasureString(t, f).Width) + 6
                Dim every As Integer = CInt(Math.Max(1, Math.Ceiling(widest / catW)))
                Using sf As New StringFormat With {.Alignment = StringAlignment.Center}
                    For i As Integer = 0 To n - 1 Step every
                        g.DrawLine(Pens.Black, px(i), plot.Bottom, px(i), plot.Bottom + 3)
                        g.DrawString(labels(i), f, Brushes.Black, px(i), plot.Bottom + 4, sf)
                    Next
                End Using
            End If

            ' series: areas first, then columns side by side, stacked columns, lines on top
            Dim baseY As Single = py(Math.Max(yMin, Math.Min(0, yMax)))
            Dim columns = all.Where(Function(s) s.ChartType = SeriesChartType.Column).ToList
            Dim groups As Integer = columns.Count + If(stacked.Count > 0, 1, 0)
            Dim barW As Single = catW * 0.8F / Math.Max(groups, 1)
            For Each s As ChartSeries In all.Where(Function(x) x.ChartType = SeriesChartType.Area)
                If s.Points.Count = 0 Then Continue For
                Dim pts As New List(Of PointF) From {New PointF(px(0), baseY)}
                For i As Integer = 0 To s.Points.Count - 1
                    pts.Add(New PointF(px(i), py(s.Points(i).YValues(0))))
                Next
                pts.Add(New PointF(px(s.Points.Count - 1), baseY))
                Using b As New SolidBrush(Color.FromArgb(200, SeriesColor(all.IndexOf(s))))
                    g.FillPolygon(b, pts.ToArray)
                End Using
            Next
            For c As Integer = 0 To columns.Count - 1
                Using b As New SolidBrush(SeriesColor(all.IndexOf(columns(c))))
                    For i As Integer = 0 To columns(c).Points.Count - 1
                        Dim x As Single = px(i) - catW * 0.4F + c * barW
                        Dim y As Single = py(columns(c).Points(i).YValues(0))
                        g.FillRectangle(b, x, Math.Min(y, baseY), barW - 1, Math.Abs(baseY - y))
                    Next
                End Using
            Next
            For i As Integer = 0 To n - 1
                Dim sum As Double = 0
                Dim x As Single = px(i) - catW * 0.4F + columns.Count * barW
                For Each s As ChartSeries In stacked
                    ' Zero and negative stacked values are skipped, and the value scale sums only
                    ' the positive ones; the library instead stacks negative values downward from
                    ' zero.
                    If i >= s.Points.Count OrElse s.Points(i).YValues(0) <= 0 Then Continue For
                    Dim top As Single = py(sum + s.Points(i).YValues(0))
                    Using b As New SolidBrush(SeriesColor(all.IndexOf(s)))
                        g.FillRectangle(b, x, top, barW - 1, py(sum) - top)
                    End Using
                    sum += s.Points(i).YValues(0)
                Next
            Next
            For Each s As ChartSeries In all.Where(Function(x) x.ChartType = SeriesChartType.Line)
                Dim pts = Enumerable.Range(0, s.Points.Count).Select(Function(i) New PointF(px(i), py(s.Points(i).YValues(0)))).ToArray
                Using pen As New Pen(SeriesColor(all.IndexOf(s)), Math.Max(s.BorderWidth, 1))
                    If pts.Length > 1 Then g.DrawLines(pen, pts)
                    If pts.Length = 1 Then g.DrawEllipse(pen, pts(0).X - 2, pts(0).Y - 2, 4, 4)
                End Using
            Next

            ' axes
            g.DrawLine(Pens.Black, plot.Left, plot.Top, plot.Left, plot.Bottom)
            g.DrawLine(Pens.Black, plot.Left, plot.Bottom, plot.Right, plot.Bottom)
        End Sub
    End Class

End Namespace
