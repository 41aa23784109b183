' Stand-in for System.Windows.Forms.DataVisualization.Charting.Chart (Mono's copy is not implemented: BeginInit,
' EndInit and Points.AddXY throw), written from the project's calls: a control that holds chart areas, legends and
' series and draws them plainly: for each chart area a value axis (Y) and a category axis (X, one place per data
' point, labelled with the points' X texts), the series as columns side by side, value labels on request, and each
' legend as a box of colour and series name at the chart's right edge.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Namespace Global.System.Windows.Forms.DataVisualization.Charting

    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly _areas As ChartAreaCollection
        Private ReadOnly _legends As LegendCollection
        Private ReadOnly _series As SeriesCollection
        Private _initializing As Boolean

        ' The colours the series take in turn.
        Private Shared ReadOnly Palette() As Color = {Color.SteelBlue, Color.DarkOrange, Color.SeaGreen, Color.Firebrick,
                                                       Color.MediumPurple, Color.Goldenrod, Color.Teal, Color.SlateGray}

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
            _areas = New ChartAreaCollection(Me)
            _legends = New LegendCollection(Me)
            _series = New SeriesCollection(Me)
            MyBase.BackColor = Color.White
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _initializing = False
            Invalidate()
        End Sub

        Public ReadOnly Property ChartAreas() As ChartAreaCollection
            Get
                Return _areas
            End Get
        End Property

        Public ReadOnly Property Legends() As LegendCollection
            Get
                Return _legends
            End Get
        End Property

        Public ReadOnly Property Series() As SeriesCollection
            Get
                Return _series
            End Get
        End Property

        Friend Sub PartChanged()
            If Not _initializing Then Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Draw(e.Graphics, New RectangleF(0, 0, ClientSize.Width, ClientSize.Height))
        End Sub

#Region "Drawing"
        ''' <summary>
        ''' Each series takes its colour only from its position in the series collection, cycling
        ''' through the fixed palette above. The real Chart uses a series' own Color when one is set
        ''' and otherwise the chart's Palette, which is BrightPastel by default.
        ''' </summary>
        Private Function SeriesColor(ByVal s As Series) As Color
            Return Palette(Math.Max(0, _series.IndexOf(s)) Mod Palette.Length)
        End Function

        Private Function AreaOf(ByVal s As Series) As ChartArea
            Dim i As Integer = _areas.IndexOf(s.ChartArea)
            If i >= 0 Then Return _areas(i)
            Return If(_areas.Count > 0 AndAlso s.ChartArea = "", _areas(0), Nothing)
        End Function

        Private Function LegendOf(ByVal s As Series) As Legend
            Dim i As Integer = _legends.IndexOf(s.Legend)
            If i >= 0 Then Return _legends(i)
            Return If(_legends.Count > 0 AndAlso s.Legend = "", _legends(0), Nothing)
        End Function

        Private Sub Draw(ByVal g As Graphics, ByVal bounds As RectangleF)
            g.Clear(BackColor)
            If bounds.Width < 4 OrElse bounds.Height < 4 Then Return
            ' Legend boxes first, so that chart areas laid out automatically leave their column free.
            Dim boxes As New List(Of KeyValuePair(Of Legend, RectangleF))
            Dim legendWidth As Single = 0
            Dim used As New Dictionary(Of StringAlignment, Single)
            For Each lg As Legend In _legends
                Dim entries As List(Of Series) = _series.Where(Function(s) LegendOf(s) Is lg).ToList()
                If entries.Count = 0 Then Continue For
                Dim size As SizeF = LegendSize(g, lg, entries)
                Dim y As Single, before As Single = 0
                used.TryGetValue(lg.Alignment, before)
                Select Case lg.Alignment
                    Case StringAlignment.Center : y = bounds.Top + (bounds.Height - size.Height) / 2 + before
                    Case StringAlignment.Far : y = bounds.Bottom - 4 - size.Height - before
                    Case Else : y = bounds.Top + 4 + before
                End Select
                used(lg.Alignment) = before + size.Height + 4
                boxes.Add(New KeyValuePair(Of Legend, RectangleF)(lg, New RectangleF(bounds.Right - 4 - size.Width, y, size.Width, size.Height)))
                legendWidth = Math.Max(legendWidth, size.Width + 8)
            Next
            Dim autoRect As New RectangleF(bounds.X, bounds.Y, Math.Max(10, bounds.Width - legendWidth), bounds.Height)
            Dim autoAreas As List(Of ChartArea) = _areas.Where(Function(a) a.Position.Auto).ToList()
            For Each a As ChartArea In _areas
                Dim rect As RectangleF
                If a.Position.Auto Then
                    Dim k As Integer = autoAreas.IndexOf(a)
                    Dim h As Single = autoRect.Height / autoAreas.Count
                    rect = New RectangleF(autoRect.X, autoRect.Y + k * h, autoRect.Width, h)
                Else
                    rect = a.Position.Within(bounds)
                End If
                DrawArea(g, a, rect)
            Next
            For Each b As KeyValuePair(Of Legend, RectangleF) In boxes
                DrawLegend(g, b.Key, b.Value, _series.Where(Function(s) LegendOf(s) Is b.Key).ToList())
            Next
        End Sub

        Private Shared Function LegendSize(ByVal g As Graphics, ByVal lg As Legend, ByVal entries As List(Of Series)) As SizeF
            Dim w As Single = 0, h As Single = 6
            For Each s As Series In entries
                Dim t As SizeF = g.MeasureString(s.Name, lg.Font)
                w = Math.Max(w, t.Width)
                h += Math.Max(t.Height, 12) + 2
            Next
            Return New SizeF(w + 28, h)
        End Function

        Private Sub DrawLegend(ByVal g As Graphics, ByVal lg As Legend, ByVal box As RectangleF, ByVal entries As List(Of Series))
            g.FillRectangle(Brushes.White, box)
            g.DrawRectangle(Pens.Gray, box.X, box.Y, box.Width, box.Height)
            Dim y As Single = box.Y + 4
            For Each s As Series In entries
                Dim t As SizeF = g.MeasureString(s.Name, lg.Font)
                Dim lineH As Single = Math.Max(t.Height, 12)
                Using b As New SolidBrush(SeriesColor(s))
                    g.FillRectangle(b, box.X + 6, y + (lineH - 10) / 2, 14, 10)
                End Using
                g.DrawString(s.Name, lg.Font, Brushes.Black, box.X + 24, y + (lineH - t.Height) / 2)
                y += lineH + 2
            Next
        End Sub

        ' A round step (1, 2 or 5 times a power of ten) near range / 5.
        Private Shared Function NiceStep(ByVal range As Double) As Double
            If range <= 0 OrElse Double.IsNaN(range) OrElse Double.IsInfinity(range) Then Return 1
            Dim raw As Double = range / 5
            Dim p As Double = Math.Pow(10, Math.Floor(Math.Log10(raw)))
            Dim m As Double = raw / p
            If m <= 1 Then Return p
            If m <= 2 Then Return 2 * p
            If m <= 5 Then Return 5 * p
            Return 10 * p
        End Function

        Private Shared Function CategoryText(ByVal list As List(Of Series), ByVal i As Integer) As String
            For Each s As Series In list
                If i < s.Points.Count Then
                    Dim p As DataPoint = s.Points(i)
                    If p.AxisLabel <> "" Then Return p.AxisLabel
                    If p.XValue <> 0 Then Return p.XValue.ToString("G")
                End If
            Next
            Return CStr(i + 1)
        End Function

        Private Sub DrawArea(ByVal g As Graphics, ByVal a As ChartArea, ByVal rect As RectangleF)
            If rect.Width < 4 OrElse rect.Height < 4 Then Return
            ' Every series in the area is drawn as columns, whatever chart type it might name,
            ' whereas the real Chart draws each series according to its ChartType.
            Dim list As List(Of Series) = _series.Where(Function(s) AreaOf(s) Is a).ToList()
            Dim n As Integer = 0
            Dim lo As Double = 0, hi As Double = 0
            For Each s As Series In list
                n = Math.Max(n, s.Points.Count)
                For Each p As DataPoint In s.Points
                    lo = Math.Min(lo, p.YValues(0)) : hi = Math.Max(hi, p.YValues(0))
                Next
            Next
            ' The value axis: from 0 (or below, for negative values) to the axis' Maximum, or a round value above the data.
            Dim yStep As Double = If(a.AxisY.Interval > 0, a.AxisY.Interval, NiceStep(If(Double.IsNaN(a.AxisY.Maximum), hi, a.AxisY.Maximum) - lo))
            Dim yMin As Double = If(lo < 0, Math.Floor(lo / yStep) * yStep, 0)
            Dim yMax As Double = If(Double.IsNaN(a.AxisY.Maximum), Math.Ceiling(hi / yStep) * yStep, a.AxisY.Maximum)
            If yMax <= yMin Then yMax = yMin + yStep
            Dim yFont As Font = a.AxisY.LabelStyle.Font, xFont As Font = a.AxisX.LabelStyle.Font

            ' The category labels and how much room they need below the plot.
            Dim xInterval As Integer = If(a.AxisX.Interval >= 1, CInt(Math.Floor(a.AxisX.Interval)), 1)
            Dim texts As New List(Of String)
            Dim widest As SizeF = SizeF.Empty
            For i As Integer = 0 To n - 1
                Dim t As String = CategoryText(list, i)
                texts.Add(t)
                If i Mod xInterval = 0 Then
                    Dim sz As SizeF = g.MeasureString(t, xFont)
                    widest = New SizeF(Math.Max(widest.Width, sz.Width), Math.Max(widest.Height, sz.Height))
                End If
            Next
            Dim yLabelW As Single = 0
            Dim v As Double = yMin
            While v <= yMax + yStep / 1000
                yLabelW = Math.Max(yLabelW, g.MeasureString(v.ToString("G"), yFont).Width)
                v += yStep
            End While

            Dim plot As RectangleF
            Dim angle As Integer = a.AxisX.LabelStyle.Angle
            If a.InnerPlotPosition.Auto Then
                Dim slotGuess As Single = (rect.Width - yLabelW - 12) / Math.Max(1, n)
                ' Auto-fit here does one thing only: it turns the labels to -90 degrees when the
                ' widest label is wider than its share of the axis. The real axis's auto-fit can
                ' instead shrink the font, stagger the labels, wrap them or turn them in 30- or
                ' 45-degree steps, as its LabelAutoFitStyle allows.
                If a.AxisX.IsLabelAutoFit AndAlso angle = 0 AndAlso widest.Width > slotGuess * xInterval Then angle = -90
                Dim below As Single = If(angle = 0, widest.Height, CSng(Math.Abs(widest.Width * Math.Sin(angle * Math.PI / 180)) + Math.Abs(widest.Height * Math.Cos(angle * Math.PI / 180))))
                below = Math.Min(below + 6, rect.Height / 2)
                plot = New RectangleF(rect.X + yLabelW + 8, rect.Y + 6, rect.Width - yLabelW - 14, rect.Height - 6 - below)
            Else
                plot = a.InnerPlotPosition.Within(rect)
            End If
            If plot.Width < 2 OrElse plot.Height < 2 Then Return
            Dim toY = Function(value As Double) CSng(plot.Bottom - (value - yMin) / (yMax - yMin) * plot.Height)

            ' Value axis: labels and grid lines at each step.
            v = yMin
            While v <= yMax + yStep / 1000
                Dim y As Single = toY(v)
                Dim t As String = v.ToString("G")
                Dim sz As SizeF = g.MeasureString(t, yFont)
                g.DrawString(t, yFont, Brushes.Black, plot.Left - 4 - sz.Width, y - sz.Height / 2)
                If a.AxisY.MajorGrid.Enabled AndAlso v > yMin Then g.DrawLine(Pens.LightGray, plot.Left, y, plot.Right, y)
                g.DrawLine(Pens.Black, plot.Left - 3, y, plot.Left, y)
                v += yStep
            End While

            ' Category axis: labels under each place, grid lines through them.
            Dim slot As Single = plot.Width / Math.Max(1, n)
            For i As Integer = 0 To n - 1
                Dim cx As Single = plot.Left + slot * (i + 0.5F)
                If a.AxisX.MajorGrid.Enabled Then g.DrawLine(Pens.LightGray, cx, plot.Top, cx, plot.Bottom)
                If i Mod xInterval = 0 Then DrawRotated(g, texts(i), xFont, Brushes.Black, cx, plot.Bottom + 3, angle, True)
            Next

            ' The columns: the area's series side by side in each place.
            Dim clip As Region = g.Clip
            g.SetClip(plot)
            Dim group As Single = slot * 0.8F
            Dim colW As Single = group / Math.Max(1, list.Count)
            Dim zeroY As Single = toY(Math.Max(yMin, 0))
            For j As Integer = 0 To list.Count - 1
                Dim s As Series = list(j)
                Using b As New SolidBrush(SeriesColor(s)), edge As New Pen(ControlPaint.Dark(SeriesColor(s)))
                    For i As Integer = 0 To s.Points.Count - 1
                        Dim x As Single = plot.Left + slot * i + (slot - group) / 2 + colW * j
                        Dim y As Single = toY(s.Points(i).YValues(0))
                        Dim top As Single = Math.Min(y, zeroY), h As Single = Math.Abs(zeroY - y)
                        g.FillRectangle(b, x, top, colW, h)
                        g.DrawRectangle(edge, x, top, colW, h)
                    Next
                End Using
            Next
            g.Clip = clip
            ' Value labels at the end of each column.
            For j As Integer = 0 To list.Count - 1
                Dim s As Series = list(j)
                If Not s.IsValueShownAsLabel Then Continue For
                Using b As New SolidBrush(s.LabelForeColor)
                    For i As Integer = 0 To s.Points.Count - 1
                        Dim value As Double = s.Points(i).YValues(0)
                        Dim cx As Single = plot.Left + slot * i + (slot - group) / 2 + colW * (j + 0.5F)
                        Dim y As Single = Math.Max(plot.Top, Math.Min(plot.Bottom, toY(value)))
                        DrawRotated(g, value.ToString("G"), s.Font, b, cx, If(value >= 0, y - 2, y + 2), s.LabelAngle, value < 0)
                    Next
                End Using
            Next
            g.DrawLine(Pens.Black, plot.Left, plot.Top, plot.Left, plot.Bottom)
            g.DrawLine(Pens.Black, plot.Left, plot.Bottom, plot.Right, plot.Bottom)
        End Sub

        ' Draws text anchored at (x, y), turned by angle degrees: below the anchor when 'below', above it otherwise,
        ' centred across; turned text starts (or, below, ends) at the anchor.
        Private Shared Sub DrawRotated(ByVal g As Graphics, ByVal text As String, ByVal font As Font, ByVal brush As Brush,
                                       ByVal x As Single, ByVal y As Single, ByVal angle As Integer, ByVal below As Boolean)
            Dim sz As SizeF = g.MeasureString(text, font)
            Using sf As New StringFormat()
                sf.Alignment = StringAlignment.Center
                If angle = 0 Then
                    g.DrawString(text, font, brush, New RectangleF(x - sz.Width / 2, If(below, y, y - sz.Height), sz.Width, sz.Height), sf)
                    Return
                End If
                Dim state As GraphicsState = g.Save()
                g.TranslateTransform(x, y)
                g.RotateTransform(angle)
                ' Along the turned text: -90 reads upwards, so text above starts at the anchor and text below ends there.
                Dim startsHere As Boolean = (angle < 0) Xor below
                Dim left As Single = If(startsHere, 0, -sz.Width)
                g.DrawString(text, font, brush, New RectangleF(left, -sz.Height / 2, sz.Width, sz.Height), sf)
                g.Restore(state)
            End Using
        End Sub
#End Region

    End Class

End Namespace
