' Stand-in for System.Windows.Forms.DataVisualization.Charting (Mono's copy throws NotImplementedException,
' no other is to be had here): the Chart control. It holds series, chart areas, legends and titles (the model
' is in ChartModel.vb) and draws them plainly with GDI+: each visible area at its position, its axes and
' labels, the series as lines, points, columns or areas, polar series around the area's centre, the first
' title and the legends. Points show their ToolTip under the mouse; dragging over an area whose cursor
' allows selection zooms it, a double-click or right-click shows all again.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Namespace Global.System.Windows.Forms.DataVisualization.Charting

    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        ''' <summary>
        ''' Series without a Color take these fixed colours by their position in Series. The Chart
        ''' instead takes them from its Palette property, BrightPastel by default, which this stub
        ''' does not have.
        ''' </summary>
        Private Shared ReadOnly Palette As Color() = {Color.RoyalBlue, Color.OrangeRed, Color.SeaGreen, Color.Goldenrod,
            Color.MediumPurple, Color.Crimson, Color.Teal, Color.SaddleBrown, Color.DeepPink, Color.DimGray,
            Color.OliveDrab, Color.SteelBlue, Color.DarkOrange, Color.DarkCyan}

        Public ReadOnly Property Series As SeriesCollection
        Public ReadOnly Property ChartAreas As ChartAreaCollection
        Public ReadOnly Property Legends As LegendCollection
        Public ReadOnly Property Titles As TitleCollection

        Private ReadOnly mTip As New ToolTip
        Private mTipText As String = ""
        Private ReadOnly mHits As New List(Of KeyValuePair(Of PointF, DataPoint))
        Private mDragArea As ChartArea
        Private mDragStart, mDragNow As Point

        ' Scale of one axis as drawn: bounds, tick values and their labels.
        Private Class AxisScale
            Public Min, Max, StepValue As Double
            Public IsDate As Boolean
            Public Ticks As New List(Of Double)
            Public Labels As New List(Of String)
        End Class

        Public Sub New()
            Series = New SeriesCollection(Me)
            ChartAreas = New ChartAreaCollection(Me)
            Legends = New LegendCollection(Me)
            Titles = New TitleCollection(Me)
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
            BackColor = Color.White
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Invalidate()
        End Sub

        ' A new series goes to the first chart area and legend unless it names its own.
        Friend Sub ElementAdded(element As ChartNamedElement)
            Dim s = TryCast(element, Series)
            If s Is Nothing Then Return
            If s.ChartArea = "" AndAlso ChartAreas.Count > 0 Then s.ChartArea = ChartAreas(0).Name
            If s.Legend = "" AndAlso Legends.Count > 0 Then s.Legend = Legends(0).Name
        End Sub

        Private Function SeriesColor(s As Series) As Color
            If Not s.Color.IsEmpty Then Return s.Color
            Return Palette(Math.Max(0, Series.IndexOf(s)) Mod Palette.Length)
        End Function

        ' Series drawn in an area: those naming it, and on the first area those naming no existing area.
        Private Function SeriesOfArea(a As ChartArea) As List(Of Series)
            Dim first = ChartAreas.Count > 0 AndAlso ChartAreas(0) Is a
            Return Series.Where(Function(s) s.ChartArea = a.Name OrElse (first AndAlso ChartAreas.IndexOf(s.ChartArea) < 0)).ToList()
        End Function

        Private Function SeriesOfLegend(l As Legend) As List(Of Series)
            Dim first = Legends.Count > 0 AndAlso Legends(0) Is l
            Return Series.Where(Function(s) s.Legend = l.Name OrElse (first AndAlso Legends.IndexOf(s.Legend) < 0)).ToList()
        End Function

        Private Function LegendShown(l As Legend) As Boolean
            If l.DockedToChartArea = "" Then Return True
            Dim a = ChartAreas.FindByName(l.DockedToChartArea)
            Return a Is Nothing OrElse a.Visible
        End Function

        ' 0 line, 1 points, 2 columns, 3 area, 4 polar.
        Private Shared Function Kind(t As SeriesChartType) As Integer
            ' Bar and every stacked type fall in the column group and are drawn as upright columns
            ' side by side, and stacked areas simply overlap. The Chart, by contrast, draws Bar
            ' horizontally and stacks the stacked types.
            Select Case t
                Case SeriesChartType.Point, SeriesChartType.FastPoint, SeriesChartType.Bubble
                    Return 1
                Case SeriesChartType.Bar, SeriesChartType.StackedBar, SeriesChartType.StackedBar100, SeriesChartType.Column,
                     SeriesChartType.StackedColumn, SeriesChartType.StackedColumn100, SeriesChartType.RangeBar, SeriesChartType.RangeColumn
                    Return 2
                Case SeriesChartType.Area, SeriesChartType.SplineArea, SeriesChartType.StackedArea, SeriesChartType.StackedArea100,
                     SeriesChartType.Range, SeriesChartType.SplineRange
                    Return 3
                Case SeriesChartType.Polar, SeriesChartType.Radar
                    Return 4
                Case Else
                    Return 0
            End Select
        End Function

        Private Shared Function XOf(s As Series, i As Integer) As Double
            Return If(s.IsXValueIndexed, i + 1, s.Points(i).XValue)
        End Function

        Private Shared Function YOf(s As Series, i As Integer) As Double
            ' Only the first Y value is read. Range, Bubble and the other types with several Y
            ' values therefore lose the rest, which the Chart uses for the range's other edge or
            ' the bubble's size.
            Dim ys = s.Points(i).YValues
            Return If(ys Is Nothing OrElse ys.Length = 0, Double.NaN, ys(0))
        End Function

#Region "Scales"

        Private Shared Function NiceStep(span As Double, count As Double, isDate As Boolean) As Double
            Dim raw = span / Math.Max(1, count)
            If raw <= 0 OrElse Double.IsNaN(raw) OrElse Double.IsInfinity(raw) Then Return 1
            If isDate Then
                For Each d In {1 / 1440, 2 / 1440, 5 / 1440, 10 / 1440, 15 / 1440, 30 / 1440, 1 / 24, 2 / 24, 3 / 24, 6 / 24, 12 / 24,
                               1, 2, 7, 14, 30, 61, 91, 182, 365}
                    If d >= raw Then Return d
                Next
                Return 365 * Math.Ceiling(raw / 365)
            End If
            Dim mag = Math.Pow(10, Math.Floor(Math.Log10(raw)))
            For Each m In {1, 2, 5, 10}
                If m * mag >= raw * 0.999 Then Return m * mag
            Next
            Return 10 * mag
        End Function

        Private Shared Function FormatValue(v As Double, fmt As String, isDate As Boolean, stepValue As Double) As String
            Try
                If isDate Then
                    Dim d = Date.FromOADate(v)
                    If fmt <> "" Then Return d.ToString(fmt)
                    ' Without a Format, dates are written day/month/year whatever the culture,
                    ' with hour and minute on a second line when the step is under a day. The
                    ' Chart's automatic date labels follow the current culture instead.
                    Return If(stepValue >= 1, d.ToString("dd/MM/yyyy"), d.ToString("dd/MM/yyyy" & vbCrLf & "HH:mm"))
                End If
                If fmt <> "" Then Return v.ToString(fmt)
                Dim dec = Math.Max(0, Math.Min(10, CInt(-Math.Floor(Math.Log10(stepValue)))))
                Return Math.Round(v, dec).ToString()
            Catch ex As Exception
                Return v.ToString()
            End Try
        End Function

        ' Bounds from the axis (Minimum/Maximum) or the data, the user's zoom if any, and ticks
        ' (the axis' Interval, or about one per pxPerTick pixels).
        Private Shared Function MakeScale(ax As Axis, dmin As Double, dmax As Double, isDate As Boolean, vmin As Double, vmax As Double,
                                          pixels As Double, pxPerTick As Double) As AxisScale
            Dim sc As New AxisScale With {.IsDate = isDate}
            If dmin > dmax Then
                dmin = If(isDate, Date.Today.ToOADate(), 0)
                dmax = dmin + 1
            End If
            Dim lo = If(Double.IsNaN(ax.Minimum), dmin, ax.Minimum)
            Dim hi = If(Double.IsNaN(ax.Maximum), dmax, ax.Maximum)
            If hi <= lo Then
                Dim pad = If(isDate, 1 / 24, Math.Max(Math.Abs(lo) * 0.1, 1))
                If Double.IsNaN(ax.Minimum) Then lo -= pad
                If Double.IsNaN(ax.Maximum) OrElse hi <= lo Then hi = lo + 2 * pad
            End If
            Dim zoomed = Not Double.IsNaN(vmin) AndAlso vmax > vmin
            If zoomed Then lo = vmin : hi = vmax
            Dim stepValue = ax.Interval
            If stepValue > 0 AndAlso isDate Then
                ' Only Minutes and Hours are converted. Every other IntervalType, including
                ' Seconds, Weeks, Months and Years, is read as days here, whereas the Chart
                ' honours each one.
                Select Case ax.IntervalType
                    Case DateTimeIntervalType.Minutes : stepValue /= 1440
                    Case DateTimeIntervalType.Hours : stepValue /= 24
                End Select
            End If
            ' An Interval is replaced by an automatic step when it would give more than 200 ticks,
            ' or fewer than 2 in a zoomed view. The Chart keeps the Interval it is given.
            If stepValue <= 0 OrElse (hi - lo) / stepValue > 200 OrElse (zoomed AndAlso (hi - lo) / stepValue < 2) Then
                stepValue = NiceStep(hi - lo, pixels / pxPerTick, isDate)
            End If
            If Not isDate AndAlso Not zoomed AndAlso ax.IsMarginVisible Then
                If Double.IsNaN(ax.Minimum) Then lo = Math.Floor(lo / stepValue + 0.000000001) * stepValue
                If Double.IsNaN(ax.Maximum) Then hi = Math.Ceiling(hi / stepValue - 0.000000001) * stepValue
            End If
            sc.Min = lo : sc.Max = hi : sc.StepValue = stepValue
            Dim first = Math.Ceiling(lo / stepValue - 0.000000001) * stepValue
            For k = 0 To 200
                Dim t = first + k * stepValue
                If t > hi + stepValue * 0.000000001 Then Exit For
                sc.Ticks.Add(t)
                sc.Labels.Add(FormatValue(t, ax.LabelStyle.Format, isDate, stepValue))
            Next
            Return sc
        End Function

        Private Shared Function Fraction(v As Double, sc As AxisScale, reversed As Boolean) As Double
            Dim f = (v - sc.Min) / (sc.Max - sc.Min)
            Return If(reversed, 1 - f, f)
        End Function

        Private Shared Function Clip(v As Double) As Single
            Return CSng(Math.Max(-100000.0, Math.Min(100000.0, v)))
        End Function

#End Region

#Region "Painting"

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g = e.Graphics
            mHits.Clear()
            Try
                g.SmoothingMode = SmoothingMode.AntiAlias
                Dim bounds As New RectangleF(0, 0, ClientSize.Width, ClientSize.Height)
                Dim free = bounds
                ' Only the first title is drawn, always centred at the top in a bold font 2 points
                ' larger than the control's. The Chart draws every title with its own Docking,
                ' Font and colours.
                If Titles.Count > 0 AndAlso Not String.IsNullOrEmpty(Titles(0).Text) Then
                    Using f As New Font(Font.FontFamily, Font.Size + 2, FontStyle.Bold)
                        Dim h = g.MeasureString(Titles(0).Text, f).Height
                        Using sf As New StringFormat With {.Alignment = StringAlignment.Center}
                            g.DrawString(Titles(0).Text, f, Brushes.Black, New RectangleF(0, 3, bounds.Width, h), sf)
                        End Using
                        free = New RectangleF(0, h + 6, bounds.Width, Math.Max(0, bounds.Height - h - 6))
                    End Using
                End If

                ' Legends placed automatically share a strip on the right.
                Dim autoLegends = Legends.Where(Function(l) l.Position.Auto AndAlso LegendShown(l)).ToList()
                Dim strip As RectangleF = RectangleF.Empty
                Dim names = autoLegends.SelectMany(Function(l) SeriesOfLegend(l)).Select(Function(s) s.Name).ToList()
                If names.Count > 0 Then
                    Dim w = Math.Min(free.Width * 0.35F, names.Max(Function(n) g.MeasureString(n, Font).Width) + 34)
                    strip = New RectangleF(free.Right - w, free.Y + 8, w, free.Height - 8)
                    free.Width -= w
                End If

                Dim shown = ChartAreas.Where(Function(a) a.Visible).ToList()
                Dim autos = shown.Where(Function(a) a.Position.Auto).ToList()
                For Each a In shown
                    Dim r As RectangleF
                    If a.Position.Auto Then
                        Dim h = free.Height / autos.Count
                        r = New RectangleF(free.X, free.Y + autos.IndexOf(a) * h, free.Width, h)
                    Else
                        r = a.Position.ToRectangle(bounds)
                    End If
                    DrawArea(g, a, r)
                Next

                Dim y = strip.Y
                For Each l In autoLegends
                    y = DrawLegend(g, l, New RectangleF(strip.X, y, strip.Width, strip.Bottom - y), True) + 6
                Next
                For Each l In Legends.Where(Function(x) Not x.Position.Auto AndAlso LegendShown(x))
                    DrawLegend(g, l, l.Position.ToRectangle(bounds), False)
                Next

                If mDragArea IsNot Nothing Then
                    Using p As New Pen(Color.Gray) With {.DashStyle = DashStyle.Dash}
                        g.DrawRectangle(p, SelectionRect())
                    End Using
                End If
            Catch ex As Exception
                g.DrawString(ex.Message, Font, Brushes.Red, 4, 4)
            End Try
        End Sub

        ' Draws the legend's series (colour and name); returns the bottom of what was drawn.
        Private Function DrawLegend(g As Graphics, l As Legend, r As RectangleF, vertical As Boolean) As Single
            Dim lineH = Font.Height + 3
            Dim x = r.X + 4, y = r.Y + 2
            For Each s In SeriesOfLegend(l)
                Dim w = g.MeasureString(s.Name, Font).Width + 28
                If Not vertical AndAlso x + w > r.Right AndAlso x > r.X + 4 Then
                    x = r.X + 4 : y += lineH
                End If
                Using b As New SolidBrush(SeriesColor(s))
                    g.FillRectangle(b, x, y + lineH / 2.0F - 4, 16, 7)
                End Using
                g.DrawString(s.Name, Font, Brushes.Black, x + 20, y)
                If vertical Then y += lineH Else x += w
            Next
            Return If(vertical, y, y + lineH)
        End Function

        Private Sub DrawArea(g As Graphics, a As ChartArea, r As RectangleF)
            If r.Width < 20 OrElse r.Height < 20 Then Return
            Dim list = SeriesOfArea(a)
            a.IsPolar = list.Any(Function(s) Kind(s.ChartType) = 4)
            If a.IsPolar Then DrawPolar(g, a, r, list) Else DrawCartesian(g, a, r, list)
        End Sub

        Private Sub DrawCartesian(g As Graphics, a As ChartArea, r As RectangleF, list As List(Of Series))
            Dim isDate = list.Any(Function(s) s.XValueType = ChartValueType.DateTime AndAlso Not s.IsXValueIndexed)
            Dim hasBars = list.Any(Function(s) Kind(s.ChartType) = 2)
            Dim xmin = Double.MaxValue, xmax = Double.MinValue, ymin = Double.MaxValue, ymax = Double.MinValue
            For Each s In list
                For i = 0 To s.Points.Count - 1
                    Dim x = XOf(s, i), y = YOf(s, i)
                    If Double.IsNaN(x) OrElse Double.IsNaN(y) Then Continue For
                    xmin = Math.Min(xmin, x) : xmax = Math.Max(xmax, x)
                    ymin = Math.Min(ymin, y) : ymax = Math.Max(ymax, y)
                Next
            Next
            If hasBars AndAlso ymin <= ymax Then ymin = Math.Min(ymin, 0) : ymax = Math.Max(ymax, 0)
            If xmin > xmax Then
                ' No data: only the frame.
                a.PlotRect = New RectangleF(r.X + 6, r.Y + 8, r.Width - 20, r.Height - 14)
                g.DrawRectangle(Pens.Gray, a.PlotRect.X, a.PlotRect.Y, a.PlotRect.Width, a.PlotRect.Height)
                Return
            End If

            ' Scales first from an estimate of the plot size, then margins from the labels' sizes.
            Dim fh = Font.Height
            Dim angle = a.AxisX.LabelStyle.Angle
            Dim rad = angle * Math.PI / 180
            Dim sample = g.MeasureString(FormatValue(If(xmin <= xmax, xmin, 0), a.AxisX.LabelStyle.Format, isDate, 1), Font)
            Dim pxX = If(angle = 0, sample.Width + 16, sample.Width * Math.Abs(Math.Cos(rad)) + sample.Height * Math.Abs(Math.Sin(rad)) + 8)
            Dim sx = MakeScale(a.AxisX, xmin, xmax, isDate, a.ViewXMin, a.ViewXMax, r.Width - 80, pxX)
            Dim sy = MakeScale(a.AxisY, ymin, ymax, False, a.ViewYMin, a.ViewYMax, r.Height - 60, fh * 2.5)

            Dim left As Single = 6, bottom As Single = 6
            If a.AxisY.LabelStyle.Enabled AndAlso sy.Labels.Count > 0 Then left += sy.Labels.Max(Function(t) g.MeasureString(t, Font).Width) + 4
            If a.AxisY.Title <> "" Then left += fh + 4
            Dim xlabelH As Single = 0
            If a.AxisX.LabelStyle.Enabled Then
                For Each t In sx.Labels
                    Dim sz = g.MeasureString(t, Font)
                    xlabelH = Math.Max(xlabelH, If(angle = 0, sz.Height, CSng(sz.Width * Math.Abs(Math.Sin(rad)) + sz.Height * Math.Abs(Math.Cos(rad)))))
                Next
            End If
            bottom += xlabelH + 4
            If a.AxisX.Title <> "" Then bottom += fh + 4
            left = Math.Min(left, r.Width * 0.4F) : bottom = Math.Min(bottom, r.Height * 0.45F)
            Dim plot As New RectangleF(r.X + left, r.Y + 8, r.Width - left - 14, r.Height - 8 - bottom)
            If plot.Width < 10 OrElse plot.Height < 10 Then Return
            a.PlotRect = plot : a.XMin = sx.Min : a.XMax = sx.Max : a.YMin = sy.Min : a.YMax = sy.Max
            Dim revX = a.AxisX.IsReversed, revY = a.AxisY.IsReversed

            ' Grid, labels and titles.
            Using grid As New Pen(Color.Gainsboro), fmtCenter As New StringFormat With {.Alignment = StringAlignment.Center},
                  fmtRight As New StringFormat With {.Alignment = StringAlignment.Far, .LineAlignment = StringAlignment.Center}
                For i = 0 To sx.Ticks.Count - 1
                    Dim px = Clip(plot.Left + Fraction(sx.Ticks(i), sx, revX) * plot.Width)
                    g.DrawLine(grid, px, plot.Top, px, plot.Bottom)
                    If Not a.AxisX.LabelStyle.Enabled Then Continue For
                    If angle = 0 Then
                        g.DrawString(sx.Labels(i), Font, Brushes.Black, px, plot.Bottom + 4, fmtCenter)
                    Else
                        Dim st = g.Save()
                        g.TranslateTransform(px, plot.Bottom + 4)
                        g.RotateTransform(angle)
                        g.DrawString(sx.Labels(i), Font, Brushes.Black, 0, 0, fmtRight)
                        g.Restore(st)
                    End If
                Next
                For i = 0 To sy.Ticks.Count - 1
                    Dim py = Clip(plot.Bottom - Fraction(sy.Ticks(i), sy, revY) * plot.Height)
                    g.DrawLine(grid, plot.Left, py, plot.Right, py)
                    If a.AxisY.LabelStyle.Enabled Then g.DrawString(sy.Labels(i), Font, Brushes.Black, plot.Left - 3, py, fmtRight)
                Next
                g.DrawRectangle(Pens.Gray, plot.X, plot.Y, plot.Width, plot.Height)
                If a.AxisX.Title <> "" Then g.DrawString(a.AxisX.Title, Font, Brushes.Black, plot.X + plot.Width / 2, r.Bottom - fh - 2, fmtCenter)
                If a.AxisY.Title <> "" Then
                    Dim st = g.Save()
                    g.TranslateTransform(r.X + 2, plot.Y + plot.Height / 2)
                    g.RotateTransform(-90)
                    g.DrawString(a.AxisY.Title, Font, Brushes.Black, 0, 0, fmtCenter)
                    g.Restore(st)
                End If
            End Using

            ' Series.
            Dim clipState = g.Save()
            g.SetClip(RectangleF.Inflate(plot, 4, 4))
            Dim barSeries = list.Where(Function(s) Kind(s.ChartType) = 2).ToList()
            Dim y0 = Clip(plot.Bottom - Fraction(Math.Max(sy.Min, Math.Min(sy.Max, 0)), sy, revY) * plot.Height)
            For Each s In list
                Dim pts As New List(Of PointF)
                For i = 0 To s.Points.Count - 1
                    Dim x = XOf(s, i), y = YOf(s, i)
                    If Double.IsNaN(x) OrElse Double.IsNaN(y) Then Continue For
                    Dim p As New PointF(Clip(plot.Left + Fraction(x, sx, revX) * plot.Width), Clip(plot.Bottom - Fraction(y, sy, revY) * plot.Height))
                    pts.Add(p)
                    If plot.Contains(p) Then mHits.Add(New KeyValuePair(Of PointF, DataPoint)(p, s.Points(i)))
                Next
                If pts.Count = 0 Then Continue For
                Dim col = SeriesColor(s)
                Dim k = Kind(s.ChartType)
                Using pen As New Pen(col, Math.Max(1, s.BorderWidth)) With {.LineJoin = LineJoin.Round}, brush As New SolidBrush(col)
                    Select Case k
                        Case 2
                            Dim w = CSng(Math.Max(2, Math.Min(40, plot.Width / pts.Count * 0.7 / barSeries.Count)))
                            Dim off = (barSeries.IndexOf(s) - (barSeries.Count - 1) / 2.0F) * w
                            For Each p In pts
                                g.FillRectangle(brush, p.X - w / 2 + off, Math.Min(p.Y, y0), w, Math.Max(1, Math.Abs(p.Y - y0)))
                            Next
                        Case 3
                            If pts.Count > 1 Then
                                Dim poly = New List(Of PointF)(pts)
                                poly.Add(New PointF(pts.Last.X, y0)) : poly.Add(New PointF(pts.First.X, y0))
                                Using fill As New SolidBrush(Color.FromArgb(110, col))
                                    g.FillPolygon(fill, poly.ToArray())
                                End Using
                                g.DrawLines(pen, pts.ToArray())
                            End If
                        Case 0
                            DrawLine(g, pen, pts, s.ChartType)
                    End Select
                    ' Every marker style is drawn as a filled circle 5 plus BorderWidth pixels
                    ' wide (7 for point types). The Chart draws the shape that MarkerStyle names
                    ' and sizes it by MarkerSize.
                    If k = 1 OrElse s.MarkerStyle <> MarkerStyle.None Then
                        Dim m = If(k = 1, 7, 5 + s.BorderWidth)
                        For Each p In pts
                            g.FillEllipse(brush, p.X - m / 2.0F, p.Y - m / 2.0F, m, m)
                        Next
                    End If
                End Using
            Next
            g.Restore(clipState)
        End Sub

        Private Shared Sub DrawLine(g As Graphics, pen As Pen, pts As List(Of PointF), t As SeriesChartType)
            If pts.Count < 2 Then Return
            If t = SeriesChartType.StepLine Then
                Dim stepped As New List(Of PointF) From {pts(0)}
                For i = 1 To pts.Count - 1
                    stepped.Add(New PointF(pts(i).X, pts(i - 1).Y))
                    stepped.Add(pts(i))
                Next
                g.DrawLines(pen, stepped.ToArray())
            ElseIf t = SeriesChartType.Spline AndAlso pts.Count < 2000 Then
                g.DrawCurve(pen, pts.ToArray())
            Else
                g.DrawLines(pen, pts.ToArray())
            End If
        End Sub

        ' Angle = X in degrees clockwise from north (0..360 unless the X axis sets its bounds), radius = Y.
        Private Sub DrawPolar(g As Graphics, a As ChartArea, r As RectangleF, list As List(Of Series))
            Dim fh = Font.Height
            Dim top = r.Y
            Dim radius = Math.Min(r.Width, r.Height) / 2 - fh * 1.6F - 4
            If radius < 10 Then Return
            Dim c As New PointF(r.X + r.Width / 2, top + r.Height / 2)
            Dim ymin = 0.0, ymax = Double.MinValue
            For Each s In list
                For i = 0 To s.Points.Count - 1
                    Dim y = YOf(s, i)
                    If Not Double.IsNaN(y) Then ymin = Math.Min(ymin, y) : ymax = Math.Max(ymax, y)
                Next
            Next
            Dim sr = MakeScale(a.AxisY, ymin, If(ymax < ymin, ymin + 1, ymax), False, Double.NaN, Double.NaN, radius, fh * 2.5)
            Dim amin = If(Double.IsNaN(a.AxisX.Minimum), 0, a.AxisX.Minimum)
            Dim amax = If(Double.IsNaN(a.AxisX.Maximum), 360, a.AxisX.Maximum)
            If amax <= amin Then amax = amin + 360
            Dim astep = If(a.AxisX.Interval > 0 AndAlso (amax - amin) / a.AxisX.Interval <= 72, a.AxisX.Interval, (amax - amin) / 12)
            a.PlotRect = New RectangleF(c.X - radius, c.Y - radius, 2 * radius, 2 * radius)
            a.XMin = amin : a.XMax = amax : a.YMin = sr.Min : a.YMax = sr.Max

            Dim toPoint = Function(x As Double, y As Double) As PointF
                              Dim ang = (x - amin) / (amax - amin) * 2 * Math.PI
                              Dim rr = Math.Max(0, Fraction(y, sr, a.AxisY.IsReversed)) * radius
                              Return New PointF(Clip(c.X + rr * Math.Sin(ang)), Clip(c.Y - rr * Math.Cos(ang)))
                          End Function

            Using grid As New Pen(Color.Gainsboro), fmt As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                For i = 0 To sr.Ticks.Count - 1
                    Dim rr = CSng(Fraction(sr.Ticks(i), sr, a.AxisY.IsReversed) * radius)
                    If rr > 0.5 Then g.DrawEllipse(grid, c.X - rr, c.Y - rr, 2 * rr, 2 * rr)
                    If a.AxisY.LabelStyle.Enabled Then g.DrawString(sr.Labels(i), Font, Brushes.DimGray, c.X + 2, c.Y - rr, fmt)
                Next
                For k = 0 To 72
                    Dim t = amin + k * astep
                    If t >= amax - astep * 0.000001 Then Exit For
                    Dim p = toPoint(t, sr.Max)
                    g.DrawLine(grid, c, p)
                    If a.AxisX.LabelStyle.Enabled Then
                        Dim ang = (t - amin) / (amax - amin) * 2 * Math.PI
                        g.DrawString(FormatValue(t, a.AxisX.LabelStyle.Format, False, astep), Font, Brushes.Black,
                                     CSng(c.X + (radius + fh) * Math.Sin(ang)), CSng(c.Y - (radius + fh) * Math.Cos(ang)), fmt)
                    End If
                Next
                g.DrawEllipse(Pens.Gray, c.X - radius, c.Y - radius, 2 * radius, 2 * radius)
            End Using

            For Each s In list
                Dim pts As New List(Of PointF)
                For i = 0 To s.Points.Count - 1
                    Dim x = XOf(s, i), y = YOf(s, i)
                    If Double.IsNaN(x) OrElse Double.IsNaN(y) Then Continue For
                    Dim p = toPoint(x, y)
                    pts.Add(p)
                    mHits.Add(New KeyValuePair(Of PointF, DataPoint)(p, s.Points(i)))
                Next
                If pts.Count = 0 Then Continue For
                Dim col = SeriesColor(s)
                Using pen As New Pen(col, Math.Max(1, s.BorderWidth)) With {.LineJoin = LineJoin.Round}, brush As New SolidBrush(col)
                    Dim k = Kind(s.ChartType)
                    If k <> 1 AndAlso pts.Count > 1 Then
                        If s.ChartType = SeriesChartType.Radar Then g.DrawPolygon(pen, pts.ToArray()) Else g.DrawLines(pen, pts.ToArray())
                    End If
                    If k = 1 OrElse s.MarkerStyle <> MarkerStyle.None Then
                        For Each p In pts
                            g.FillEllipse(brush, p.X - 3, p.Y - 3, 6, 6)
                        Next
                    End If
                End Using
            Next
        End Sub

#End Region

#Region "Mouse: tooltips and zoom"

        Private Function AreaAt(p As Point) As ChartArea
            Return ChartAreas.LastOrDefault(Function(a) a.Visible AndAlso a.PlotRect.Contains(p))
        End Function

        Private Shared Function CanZoomX(a As ChartArea) As Boolean
            Return a.CursorX.IsUserSelectionEnabled AndAlso a.AxisX.ScaleView.Zoomable
        End Function

        Private Shared Function CanZoomY(a As ChartArea) As Boolean
            Return a.CursorY.IsUserSelectionEnabled AndAlso a.AxisY.ScaleView.Zoomable
        End Function

        Private Function SelectionRect() As Rectangle
            Dim p = mDragArea.PlotRect
            Dim x1 = mDragStart.X, x2 = mDragNow.X, y1 = mDragStart.Y, y2 = mDragNow.Y
            If Not CanZoomX(mDragArea) Then x1 = CInt(p.Left) : x2 = CInt(p.Right)
            If Not CanZoomY(mDragArea) Then y1 = CInt(p.Top) : y2 = CInt(p.Bottom)
            Return Rectangle.FromLTRB(Math.Min(x1, x2), Math.Min(y1, y2), Math.Max(x1, x2), Math.Max(y1, y2))
        End Function

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Dim a = AreaAt(e.Location)
            If a Is Nothing OrElse a.IsPolar Then Return
            If e.Button = MouseButtons.Right Then
                ResetView(a)
            ElseIf e.Button = MouseButtons.Left AndAlso (CanZoomX(a) OrElse CanZoomY(a)) Then
                mDragArea = a : mDragStart = e.Location : mDragNow = e.Location
            End If
        End Sub

        Protected Overrides Sub OnMouseDoubleClick(e As MouseEventArgs)
            MyBase.OnMouseDoubleClick(e)
            Dim a = AreaAt(e.Location)
            If a IsNot Nothing Then ResetView(a)
        End Sub

        Private Sub ResetView(a As ChartArea)
            a.ViewXMin = Double.NaN : a.ViewXMax = Double.NaN : a.ViewYMin = Double.NaN : a.ViewYMax = Double.NaN
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If mDragArea Is Nothing Then Return
            Dim a = mDragArea, p = a.PlotRect, sel = SelectionRect()
            mDragArea = Nothing
            If CanZoomX(a) AndAlso sel.Width > 4 Then
                Dim f1 = (sel.Left - p.Left) / p.Width, f2 = (sel.Right - p.Left) / p.Width
                If a.AxisX.IsReversed Then f1 = 1 - f1 : f2 = 1 - f2
                a.ViewXMin = a.XMin + Math.Min(f1, f2) * (a.XMax - a.XMin)
                a.ViewXMax = a.XMin + Math.Max(f1, f2) * (a.XMax - a.XMin)
            End If
            If CanZoomY(a) AndAlso sel.Height > 4 Then
                Dim f1 = (p.Bottom - sel.Bottom) / p.Height, f2 = (p.Bottom - sel.Top) / p.Height
                If a.AxisY.IsReversed Then f1 = 1 - f1 : f2 = 1 - f2
                a.ViewYMin = a.YMin + Math.Min(f1, f2) * (a.YMax - a.YMin)
                a.ViewYMax = a.YMin + Math.Max(f1, f2) * (a.YMax - a.YMin)
            End If
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If mDragArea IsNot Nothing Then
                mDragNow = e.Location
                Invalidate()
                Return
            End If
            Dim best As DataPoint = Nothing
            Dim bestD As Single = 37
            For Each h In mHits
                Dim d = (h.Key.X - e.X) ^ 2 + (h.Key.Y - e.Y) ^ 2
                If d < bestD Then bestD = CSng(d) : best = h.Value
            Next
            Dim text = If(best Is Nothing, "", best.ToolTip)
            If text <> mTipText Then
                mTipText = text
                If text = "" Then mTip.Hide(Me) Else mTip.Show(text, Me, e.X + 14, e.Y + 14)
            End If
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then mTip.Dispose()
            MyBase.Dispose(disposing)
        End Sub

#End Region

    End Class

End Namespace
