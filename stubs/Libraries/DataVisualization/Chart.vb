' Stand-in for the Chart control of System.Windows.Forms.DataVisualization.Charting (Mono's copy of
' that assembly throws on use): a plain control that draws its titles above one area of column bars,
' with the X axis range and label interval the program sets and a Y axis from 0 to the largest value.
Imports System.ComponentModel
Imports System.Drawing

Namespace System.Windows.Forms.DataVisualization.Charting

    ''' <summary>
    ''' Paints the chart itself: bold titles centred down from the top, then, for the first chart
    ''' area only (the real Chart lays out every area), gridlines, axis labels and one column per
    ''' point of each series aimed at that area or at none. X spans the axis's Minimum and Maximum
    ''' when set, else the points' range widened by one. Y always runs from 0 to whole steps above
    ''' the largest value. NiceStep picks spacing of 1, 2 or 5 times a power of ten, and bars take
    ''' 0.8 of the closest X spacing.
    ''' </summary>
    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        Private Shared ReadOnly BarBrush As New SolidBrush(Color.FromArgb(65, 140, 240))

        Public Sub New()
            ChartAreas = New ChartNamedElementCollection(Of ChartArea)(Me)
            Series = New ChartNamedElementCollection(Of Global.System.Windows.Forms.DataVisualization.Charting.Series)(Me)
            Titles = New ChartNamedElementCollection(Of Title)(Me)
            BackColor = Color.White
            DoubleBuffered = True
            ResizeRedraw = True
        End Sub

        Public ReadOnly Property ChartAreas As ChartNamedElementCollection(Of ChartArea)
        Public ReadOnly Property Series As ChartNamedElementCollection(Of Global.System.Windows.Forms.DataVisualization.Charting.Series)
        Public ReadOnly Property Titles As ChartNamedElementCollection(Of Title)

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Invalidate()
        End Sub

        ''' <summary>
        ''' Label spacing of about five steps of 1, 2 or 5 times a power of ten over a range.
        ''' </summary>
        Private Shared Function NiceStep(ByVal range As Double) As Double
            If range <= 0 Then Return 1
            Dim raw As Double = range / 5
            Dim unit As Double = 10 ^ Math.Floor(Math.Log10(raw))
            For Each f In {1, 2, 5}
                If f * unit >= raw Then Return f * unit
            Next
            Return 10 * unit
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            Dim top As Single = 4
            Using titleFont As New Font(Font, FontStyle.Bold)
                For Each t As Title In Titles
                    Dim h As Single = g.MeasureString(t.Text, titleFont).Height
                    g.DrawString(t.Text, titleFont, Brushes.Black, New RectangleF(0, top, Width, h), New StringFormat With {.Alignment = StringAlignment.Center})
                    top += h + 2
                Next
            End Using
            If ChartAreas.Count = 0 Then Return
            Dim area As ChartArea = ChartAreas(0)
            Dim points As List(Of DataPoint) = Series.Where(Function(s) s.ChartArea = area.Name OrElse s.ChartArea Is Nothing).SelectMany(Function(s) s.Points).ToList()

            ' The axes' ranges: X as set, else the points' own with a unit either side; Y from 0.
            Dim xMin As Double = area.AxisX.Minimum
            Dim xMax As Double = area.AxisX.Maximum
            If Double.IsNaN(xMin) Then xMin = If(points.Count = 0, 0, Math.Floor(points.Min(Function(p) p.XValue)) - 1)
            If Double.IsNaN(xMax) Then xMax = If(points.Count = 0, xMin + 10, Math.Ceiling(points.Max(Function(p) p.XValue)) + 1)
            If xMax <= xMin Then xMax = xMin + 1
            Dim xStep As Double = If(area.AxisX.Interval > 0, area.AxisX.Interval, NiceStep(xMax - xMin))
            Dim yMaxValue As Double = If(points.Count = 0, 0, points.Max(Function(p) p.YValues(0)))
            Dim yStep As Double = NiceStep(Math.Max(yMaxValue, 1))
            Dim yMax As Double = Math.Max(Math.Ceiling(yMaxValue / yStep), 1) * yStep

            Dim labelHeight As Single = g.MeasureString("0", Font).Height
            Dim labelWidth As Single = g.MeasureString(yMax.ToString(), Font).Width
            Dim plot As New RectangleF(labelWidth + 8, top + labelHeight / 2, Width - labelWidth - 20, Height - top - labelHeight * 2 - 6)
            If plot.Width <= 0 OrElse plot.Height <= 0 Then Return
            Dim toX = Function(x As Double) CSng(plot.Left + (x - xMin) / (xMax - xMin) * plot.Width)
            Dim toY = Function(y As Double) CSng(plot.Bottom - y / yMax * plot.Height)

            Dim right As New StringFormat With {.Alignment = StringAlignment.Far, .LineAlignment = StringAlignment.Center}
            Dim centre As New StringFormat With {.Alignment = StringAlignment.Center}
            For y As Double = 0 To yMax + yStep / 2 Step yStep
                g.DrawLine(Pens.LightGray, plot.Left, toY(y), plot.Right, toY(y))
                g.DrawString(y.ToString(), Font, Brushes.Black, plot.Left - 3, toY(y), right)
            Next
            For x As Double = xMin To xMax + xStep / 1000 Step xStep
                g.DrawLine(Pens.LightGray, toX(x), plot.Top, toX(x), plot.Bottom)
                g.DrawString(Math.Round(x, 6).ToString(), Font, Brushes.Black, toX(x), plot.Bottom + 3, centre)
            Next

            ' Each bar is 0.8 of the closest spacing of the X values, clipped to the axis range.
            Dim xs As List(Of Double) = points.Select(Function(p) p.XValue).Distinct().OrderBy(Function(x) x).ToList()
            Dim spacing As Double = 1
            For i As Integer = 1 To xs.Count - 1
                spacing = If(i = 1, xs(1) - xs(0), Math.Min(spacing, xs(i) - xs(i - 1)))
            Next
            Dim half As Double = spacing * 0.4
            Dim clip As Region = g.Clip
            g.SetClip(plot)
            For Each p In points
                Dim left As Single = toX(p.XValue - half)
                Dim barTop As Single = toY(Math.Max(p.YValues(0), 0))
                g.FillRectangle(BarBrush, left, barTop, toX(p.XValue + half) - left, plot.Bottom - barTop)
            Next
            g.Clip = clip
            g.DrawLine(Pens.Black, plot.Left, plot.Top, plot.Left, plot.Bottom)
            g.DrawLine(Pens.Black, plot.Left, plot.Bottom, plot.Right, plot.Bottom)
        End Sub

    End Class

End Namespace
