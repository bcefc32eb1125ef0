' A small stand-in for the Windows Forms chart control (System.Windows.Forms.DataVisualization.Charting),
' which Mono cannot run. It was written from this program's callers in src/ and holds only the types and
' members they use. This file has the control: its collections and palette, its painting with
' System.Drawing, and the user's clicks, drags and scroll-bar use. Elements.vb has the rest.

Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Namespace Global.System.Windows.Forms.DataVisualization.Charting

    ''' <summary>
    ''' Draws titles, then per chart area either a pie/doughnut (when its series are of those types) or
    ''' a plot with axes, grid, enabled series as lines with markers, axis titles, selection and cursor
    ''' lines. Clicks and drags in the plot move the cursors, select ranges and zoom, as the program's
    ''' handlers expect.
    ''' </summary>
    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly _chartAreas As ChartAreaCollection
        Private ReadOnly _series As SeriesCollection
        Private ReadOnly _titles As TitleCollection
        ''' <summary>
        ''' Legends are only stored here and never laid out or painted, unlike the library, which
        ''' draws each legend in the chart's Legends collection.
        ''' </summary>
        Private ReadOnly _legends As LegendCollection
        Private _palette As ChartColorPalette = ChartColorPalette.BrightPastel
        Private _paletteCustomColors As Color() = New Color() {}
        Private _borderlineColor As Color = Color.Black
        Private _labelFont As Font = New Font(FontFamily.GenericSansSerif, 8.0F)
        Private _initializing As Boolean
        Private _repaintPending As Boolean

        ' Pixels a press must move before it counts as a drag rather than a click, and the least
        ' span along an axis for a drag to select on that axis.
        Private Const DragThreshold As Integer = 3
        Private Const MinSelectionPixels As Integer = 5

        Public Event AxisViewChanged As EventHandler(Of ViewEventArgs)
        Public Event CursorPositionChanged As EventHandler(Of CursorEventArgs)
        Public Event SelectionRangeChanging As EventHandler(Of CursorEventArgs)
        Public Event SelectionRangeChanged As EventHandler(Of CursorEventArgs)

        Public Sub New()
            _chartAreas = New ChartAreaCollection(Me)
            _series = New SeriesCollection(Me)
            _titles = New TitleCollection(Me)
            _legends = New LegendCollection(Me)
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor, True)
            DoubleBuffered = True
            BackColor = Color.White
            Size = New Size(300, 300)
        End Sub

#Region "Public surface"

        Public ReadOnly Property ChartAreas As ChartAreaCollection
            Get
                Return _chartAreas
            End Get
        End Property

        Public ReadOnly Property Series As SeriesCollection
            Get
                Return _series
            End Get
        End Property

        Public ReadOnly Property Titles As TitleCollection
            Get
                Return _titles
            End Get
        End Property

        Public ReadOnly Property Legends As LegendCollection
            Get
                Return _legends
            End Get
        End Property

        Public Property Palette As ChartColorPalette
            Get
                Return _palette
            End Get
            Set(value As ChartColorPalette)
                _palette = value
                RequestRepaint()
            End Set
        End Property

        ''' <summary>The colours ApplyPaletteColors hands out, in order, when Palette is None.</summary>
        Public Property PaletteCustomColors As Color()
            Get
                Return _paletteCustomColors
            End Get
            Set(value As Color())
                _paletteCustomColors = If(value, New Color() {})
                RequestRepaint()
            End Set
        End Property

        ''' <summary>Kept for the designer code; the stand-in draws no chart border.</summary>
        Public Property BorderlineColor As Color
            Get
                Return _borderlineColor
            End Get
            Set(value As Color)
                _borderlineColor = value
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _initializing = False
            RequestRepaint()
        End Sub

        ''' <summary>
        ''' Gives every line series that has no colour the palette colour of its position, and every
        ''' point of a pie or doughnut series that has none the palette colour of the point's position.
        ''' With Palette None the colours come from PaletteCustomColors (none if that is empty);
        ''' otherwise from a built-in list in which every position up to 48 has its own colour.
        ''' </summary>
        Public Sub ApplyPaletteColors()
            For i As Integer = 0 To _series.Count - 1
                Dim s As Series = _series(i)
                If IsPieType(s.ChartType) Then
                    For j As Integer = 0 To s.Points.Count - 1
                        Dim p As DataPoint = s.Points(j)
                        If p.Color.IsEmpty Then
                            Dim c As Color = PaletteColor(j)
                            If Not c.IsEmpty Then p.Color = c
                        End If
                    Next
                ElseIf s.Color.IsEmpty Then
                    Dim c As Color = PaletteColor(i)
                    If Not c.IsEmpty Then s.Color = c
                End If
            Next
        End Sub

#End Region

#Region "Palette"

        Private Shared ReadOnly BaseColors As Color() = {
            Color.FromArgb(31, 119, 180), Color.FromArgb(255, 127, 14), Color.FromArgb(44, 160, 44),
            Color.FromArgb(214, 39, 40), Color.FromArgb(148, 103, 189), Color.FromArgb(140, 86, 75),
            Color.FromArgb(227, 119, 194), Color.FromArgb(127, 127, 127), Color.FromArgb(188, 189, 34),
            Color.FromArgb(23, 190, 207), Color.FromArgb(0, 0, 139), Color.FromArgb(255, 200, 0),
            Color.FromArgb(0, 128, 128), Color.FromArgb(128, 0, 0), Color.FromArgb(0, 200, 120),
            Color.FromArgb(255, 69, 160)}

        ''' <summary>The palette colour for a position, or Color.Empty when the palette has none.</summary>
        Private Function PaletteColor(index As Integer) As Color
            If _palette = ChartColorPalette.None Then
                If _paletteCustomColors.Length = 0 Then Return Color.Empty
                Return _paletteCustomColors(index Mod _paletteCustomColors.Length)
            End If
            ' Every Palette value other than None ends up here, so all named palettes give the
            ' same colours in this stub. In the library, each named palette has its own set of
            ' colours.
            Dim baseColor As Color = BaseColors(index Mod BaseColors.Length)
            Select Case (index \ BaseColors.Length) Mod 3
                Case 1 ' darker
                    Return Color.FromArgb(baseColor.R * 6 \ 10, baseColor.G * 6 \ 10, baseColor.B * 6 \ 10)
                Case 2 ' lighter
                    Return Color.FromArgb(baseColor.R + (255 - baseColor.R) * 45 \ 100,
                                          baseColor.G + (255 - baseColor.G) * 45 \ 100,
                                          baseColor.B + (255 - baseColor.B) * 45 \ 100)
                Case Else
                    Return baseColor
            End Select
        End Function

        Private Shared Function IsPieType(t As SeriesChartType) As Boolean
            Return t = SeriesChartType.Pie OrElse t = SeriesChartType.Doughnut
        End Function

#End Region

#Region "Repaint requests"

        ''' <summary>Asks for one repaint, however many elements change before it happens.</summary>
        Friend Sub RequestRepaint()
            If _repaintPending OrElse _initializing OrElse IsDisposed OrElse Not IsHandleCreated Then Return
            _repaintPending = True
            Invalidate()
        End Sub

        Protected Overrides Sub OnHandleCreated(e As EventArgs)
            MyBase.OnHandleCreated(e)
            _repaintPending = False
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing AndAlso _labelFont IsNot Nothing Then
                _labelFont.Dispose()
                _labelFont = Nothing
            End If
            MyBase.Dispose(disposing)
        End Sub

#End Region

#Region "Layout and ranges"

        ''' <summary>The series drawn in an area: those naming it, and those naming none when it is the first.</summary>
        Private Function SeriesIn(area As ChartArea) As List(Of Series)
            Dim list As New List(Of Series)
            Dim isFirst As Boolean = _chartAreas.Count > 0 AndAlso _chartAreas(0) Is area
            For Each s As Series In _series
                If s.ChartArea = area.Name OrElse (s.ChartArea = "" AndAlso isFirst) Then list.Add(s)
            Next
            Return list
        End Function

        Private Shared Function IsFinite(d As Double) As Boolean
            Return Not Double.IsNaN(d) AndAlso Not Double.IsInfinity(d)
        End Function

        ''' <summary>A round step (1, 2 or 5 times a power of ten) near the given one.</summary>
        Private Shared Function NiceStep(roughStep As Double) As Double
            If Not IsFinite(roughStep) OrElse roughStep <= 0 Then Return 1.0
            Dim magnitude As Double = Math.Pow(10, Math.Floor(Math.Log10(roughStep)))
            Dim f As Double = roughStep / magnitude
            If f <= 1 Then
                f = 1
            ElseIf f <= 2 Then
                f = 2
            ElseIf f <= 5 Then
                f = 5
            Else
                f = 10
            End If
            Return f * magnitude
        End Function

        ''' <summary>The view of an axis within its range: ScaleView when zoomed, kept inside the range.</summary>
        Private Shared Sub ApplyView(axis As Axis)
            axis.ViewMin = axis.RangeMin
            axis.ViewMax = axis.RangeMax
            Dim view As AxisScaleView = axis.ScaleView
            If Not view.IsZoomed OrElse Not IsFinite(view.Size) Then Return
            Dim size As Double = view.Size
            Dim pos As Double = If(IsFinite(view.Position), view.Position, axis.RangeMin)
            If size < axis.RangeMax - axis.RangeMin Then
                If pos < axis.RangeMin Then pos = axis.RangeMin
                If pos + size > axis.RangeMax Then pos = axis.RangeMax - size
            End If
            axis.ViewMin = pos
            axis.ViewMax = pos + size
        End Sub

        ''' <summary>
        ''' Works out both axes' ranges from the enabled series where Minimum or Maximum is NaN: X from
        ''' all their points, with one point's spacing free at each end when IsMarginVisible; Y from
        ''' their points inside the X view, rounded out to a round step.
        ''' </summary>
        Private Sub ComputeRanges(area As ChartArea, list As List(Of Series))
            Dim ax As Axis = area.AxisX
            Dim ay As Axis = area.AxisY

            Dim xMin As Double = Double.MaxValue, xMax As Double = Double.MinValue
            Dim mostPoints As Integer = 0
            For Each s As Series In list
                If Not s.Enabled OrElse IsPieType(s.ChartType) Then Continue For
                Dim n As Integer = s.Points.Count
                If n > mostPoints Then mostPoints = n
                For i As Integer = 0 To n - 1
                    Dim x As Double = s.Points(i).XValue
                    If IsFinite(x) Then
                        If x < xMin Then xMin = x
                        If x > xMax Then xMax = x
                    End If
                Next
            Next
            If xMin > xMax Then
                xMin = 0 : xMax = 1
            ElseIf ax.IsMarginVisible Then
                Dim spacing As Double = If(mostPoints > 1 AndAlso xMax > xMin, (xMax - xMin) / (mostPoints - 1), 1.0)
                xMin -= spacing
                xMax += spacing
            ElseIf xMin = xMax Then
                xMin -= 1 : xMax += 1
            End If
            If IsFinite(ax.Minimum) Then xMin = ax.Minimum
            If IsFinite(ax.Maximum) Then xMax = ax.Maximum
            If Not (xMax > xMin) Then xMax = xMin + 1
            ax.RangeMin = xMin
            ax.RangeMax = xMax
            ApplyView(ax)

            Dim yMin As Double = Double.MaxValue, yMax As Double = Double.MinValue
            Dim yAllMin As Double = Double.MaxValue, yAllMax As Double = Double.MinValue
            For Each s As Series In list
                If Not s.Enabled OrElse IsPieType(s.ChartType) Then Continue For
                For i As Integer = 0 To s.Points.Count - 1
                    Dim p As DataPoint = s.Points(i)
                    Dim y As Double = p.Y
                    If Not IsFinite(y) Then Continue For
                    If y < yAllMin Then yAllMin = y
                    If y > yAllMax Then yAllMax = y
                    If p.XValue >= ax.ViewMin AndAlso p.XValue <= ax.ViewMax Then
                        If y < yMin Then yMin = y
                        If y > yMax Then yMax = y
                    End If
                Next
            Next
            If yMin > yMax Then
                yMin = yAllMin : yMax = yAllMax
            End If
            If yMin > yMax Then
                yMin = 0 : yMax = 1
            ElseIf yMin = yMax Then
                Dim pad As Double = Math.Max(Math.Abs(yMin) * 0.1, 1.0)
                yMin -= pad : yMax += pad
            End If
            Dim yStep As Double = If(IsFinite(ay.Interval) AndAlso ay.Interval > 0, ay.Interval, NiceStep((yMax - yMin) / 5))
            yMin = Math.Floor(yMin / yStep) * yStep
            yMax = Math.Ceiling(yMax / yStep) * yStep
            If IsFinite(ay.Minimum) Then yMin = ay.Minimum
            If IsFinite(ay.Maximum) Then yMax = ay.Maximum
            If Not (yMax > yMin) Then yMax = yMin + 1
            ay.RangeMin = yMin
            ay.RangeMax = yMax
            ApplyView(ay)
        End Sub

        ''' <summary>
        ''' Lays out titles and areas in client pixels: elements with Position.Auto False take their
        ''' percentages (an area's InnerPlotPosition is in percent of the area), the others stack below
        ''' the titles, with room left for the axis labels and titles.
        ''' </summary>
        Private Function ComputeLayout(g As Graphics) As List(Of KeyValuePair(Of Title, RectangleF))
            Dim client As New RectangleF(0, 0, ClientSize.Width, ClientSize.Height)
            Dim titles As New List(Of KeyValuePair(Of Title, RectangleF))
            Dim top As Single = 4
            For Each t As Title In _titles
                If Not t.Visible OrElse t.Text = "" Then Continue For
                Dim r As RectangleF
                If t.Position.Auto Then
                    Dim h As Single = g.MeasureString(t.Text, t.Font, CInt(Math.Max(1, client.Width - 8))).Height + 2
                    r = New RectangleF(4, top, Math.Max(1, client.Width - 8), h)
                    top += h
                Else
                    r = t.Position.ToPixels(client)
                End If
                titles.Add(New KeyValuePair(Of Title, RectangleF)(t, r))
            Next

            Dim autoAreas As Integer = 0
            For Each a As ChartArea In _chartAreas
                If a.Position.Auto Then autoAreas += 1
            Next
            Dim autoIndex As Integer = 0
            Dim autoHeight As Single = Math.Max(1, client.Height - top - 4) / Math.Max(1, autoAreas)
            Dim labelHeight As Single = _labelFont.GetHeight(g)

            For Each a As ChartArea In _chartAreas
                If a.Position.Auto Then
                    a.AreaRect = New RectangleF(4, top + autoIndex * autoHeight, Math.Max(1, client.Width - 8), autoHeight)
                    autoIndex += 1
                Else
                    a.AreaRect = a.Position.ToPixels(client)
                End If

                Dim list As List(Of Series) = SeriesIn(a)
                a.IsPieArea = list.Count > 0 AndAlso list.TrueForAll(Function(s) IsPieType(s.ChartType))
                ComputeRanges(a, list)

                If a.IsPieArea Then
                    a.PlotRect = a.AreaRect
                ElseIf a.InnerPlotPosition.Auto Then
                    Dim w1 As Single = g.MeasureString(a.AxisY.FormatLabel(a.AxisY.ViewMin), _labelFont).Width
                    Dim w2 As Single = g.MeasureString(a.AxisY.FormatLabel(a.AxisY.ViewMax), _labelFont).Width
                    Dim left As Single = Math.Max(w1, w2) + 8 + If(a.AxisY.Title <> "", labelHeight + 4, 0)
                    Dim bottom As Single = labelHeight + 8 + If(a.AxisX.Title <> "", labelHeight + 4, 0)
                    a.PlotRect = New RectangleF(a.AreaRect.X + left, a.AreaRect.Y + 8,
                                                Math.Max(1, a.AreaRect.Width - left - 16), Math.Max(1, a.AreaRect.Height - bottom - 8))
                Else
                    a.PlotRect = a.InnerPlotPosition.ToPixels(a.AreaRect)
                End If
            Next
            Return titles
        End Function

        ''' <summary>Lays out with a throw-away Graphics, for mouse events that come before any paint.</summary>
        Private Sub ComputeLayoutNow()
            Using bmp As New Bitmap(1, 1)
                Using g As Graphics = Graphics.FromImage(bmp)
                    ComputeLayout(g)
                End Using
            End Using
        End Sub

        Private Shared Function ToPixel(axis As Axis, plot As RectangleF, value As Double) As Single
            Dim span As Double = axis.ViewMax - axis.ViewMin
            If Not (span > 0) Then Return If(axis.IsX, plot.Left, plot.Bottom)
            Dim f As Double = (value - axis.ViewMin) / span
            Dim px As Double = If(axis.IsX, plot.Left + f * plot.Width, plot.Bottom - f * plot.Height)
            ' Keep far-away values finite and within what GDI+ can draw.
            If Double.IsNaN(px) Then px = 0
            Return CSng(Math.Max(-100000.0, Math.Min(100000.0, px)))
        End Function

        Private Shared Function ToValue(axis As Axis, plot As RectangleF, pixel As Single) As Double
            Dim f As Double = If(axis.IsX, (pixel - plot.Left) / Math.Max(1.0F, plot.Width), (plot.Bottom - pixel) / Math.Max(1.0F, plot.Height))
            Return axis.ViewMin + f * (axis.ViewMax - axis.ViewMin)
        End Function

        ''' <summary>Label values inside the view, at Interval or at a round step about minPixels apart.</summary>
        Private Shared Function TickValues(axis As Axis, pixels As Single, minPixels As Single) As List(Of Double)
            Dim ticks As New List(Of Double)
            Dim span As Double = axis.ViewMax - axis.ViewMin
            If Not (span > 0) OrElse Not IsFinite(span) Then Return ticks
            Dim tickStep As Double = axis.Interval
            If Not IsFinite(tickStep) OrElse tickStep <= 0 Then
                tickStep = NiceStep(span / Math.Max(1.0, pixels / minPixels))
            End If
            If span / tickStep > 200 Then tickStep = NiceStep(span / 200)
            Dim k As Double = Math.Ceiling(axis.ViewMin / tickStep - 0.000000001)
            Do
                Dim v As Double = k * tickStep
                If Math.Abs(v) < 1.0E+15 Then v = Math.Round(v, 10)
                If v > axis.ViewMax + tickStep * 0.000000001 Then Exit Do
                ticks.Add(v)
                k += 1
            Loop While ticks.Count <= 201
            Return ticks
        End Function

#End Region

#Region "Painting"

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If ClientSize.Width < 4 OrElse ClientSize.Height < 4 OrElse _labelFont Is Nothing Then
                _repaintPending = False
                Return
            End If
            Dim g As Graphics = e.Graphics
            Dim state As GraphicsState = g.Save()
            ' What this paint changes itself (palette colours) needs no second paint.
            _repaintPending = True
            Try
                ApplyPaletteColors()
                Dim titles As List(Of KeyValuePair(Of Title, RectangleF)) = ComputeLayout(g)
                For Each a As ChartArea In _chartAreas
                    If a.AreaRect.Width < 2 OrElse a.AreaRect.Height < 2 Then Continue For
                    If a.IsPieArea Then
                        PaintPieArea(g, a)
                    ElseIf a.PlotRect.Width >= 2 AndAlso a.PlotRect.Height >= 2 Then
                        PaintPlotArea(g, a)
                    End If
                    g.ResetClip()
                Next
                PaintTitles(g, titles)
            Catch ex As Exception
                ' A chart that cannot be drawn must not take the window down with it.
                Debug.WriteLine("Chart paint failed: " & ex.ToString())
            Finally
                g.Restore(state)
                _repaintPending = False
            End Try
        End Sub

        Private Shared Sub PaintTitles(g As Graphics, titles As List(Of KeyValuePair(Of Title, RectangleF)))
            Using sf As New StringFormat()
                sf.Alignment = StringAlignment.Center
                sf.LineAlignment = StringAlignment.Center
                For Each kv As KeyValuePair(Of Title, RectangleF) In titles
                    Dim r As RectangleF = kv.Value
                    If r.Width < 1 OrElse r.Height < 1 Then Continue For
                    Using b As New SolidBrush(kv.Key.ForeColor)
                        g.DrawString(kv.Key.Text, kv.Key.Font, b, r, sf)
                    End Using
                Next
            End Using
        End Sub

        ''' <summary>
        ''' Each pie or doughnut series of the area as slices in proportion to the points' first Y
        ''' values, clockwise from PieStartAngle (degrees, 0 = right, 270 = top). A doughnut's ring is
        ''' DoughnutRadius percent of the radius thick.
        ''' </summary>
        Private Sub PaintPieArea(g As Graphics, area As ChartArea)
            Dim r As RectangleF = area.AreaRect
            Dim d As Single = Math.Min(r.Width, r.Height) * 0.9F
            If d < 2 Then Return
            Dim outer As New RectangleF(r.X + (r.Width - d) / 2, r.Y + (r.Height - d) / 2, d, d)
            g.SmoothingMode = SmoothingMode.AntiAlias
            For Each s As Series In SeriesIn(area)
                If Not s.Enabled Then Continue For
                Dim total As Double = 0
                For Each p As DataPoint In s.Points
                    If IsFinite(p.Y) AndAlso p.Y > 0 Then total += p.Y
                Next
                If Not (total > 0) Then Continue For
                Dim ring As Double = If(s.ChartType = SeriesChartType.Doughnut, s.GetCustomNumber("DoughnutRadius", 60), 100)
                ring = Math.Max(1, Math.Min(100, ring))
                Dim innerD As Single = CSng(d * (1 - ring / 100))
                Dim inner As New RectangleF(outer.X + (d - innerD) / 2, outer.Y + (d - innerD) / 2, innerD, innerD)
                Dim angle As Single = CSng(s.GetCustomNumber("PieStartAngle", 0))
                Dim borderColor As Color = If(s.BorderColor.IsEmpty, Color.Empty, s.BorderColor)
                For i As Integer = 0 To s.Points.Count - 1
                    Dim p As DataPoint = s.Points(i)
                    If Not (IsFinite(p.Y) AndAlso p.Y > 0) Then Continue For
                    Dim sweep As Single = CSng(p.Y / total * 360.0)
                    If sweep <= 0 Then Continue For
                    Using path As New GraphicsPath()
                        If innerD >= 1 Then
                            path.AddArc(outer, angle, sweep)
                            path.AddArc(inner, angle + sweep, -sweep)
                        Else
                            path.AddPie(outer.X, outer.Y, outer.Width, outer.Height, angle, sweep)
                        End If
                        path.CloseFigure()
                        Dim fill As Color = If(p.Color.IsEmpty, Color.Gray, p.Color)
                        Using b As New SolidBrush(fill)
                            g.FillPath(b, path)
                        End Using
                        If Not borderColor.IsEmpty AndAlso s.BorderWidth > 0 Then
                            Using pen As New Pen(borderColor, s.BorderWidth)
                                g.DrawPath(pen, path)
                            End Using
                        End If
                    End Using
                    angle += sweep
                Next
            Next
            g.SmoothingMode = SmoothingMode.Default
        End Sub

        Private Sub PaintPlotArea(g As Graphics, area As ChartArea)
            Dim plot As RectangleF = area.PlotRect
            Dim ax As Axis = area.AxisX
            Dim ay As Axis = area.AxisY
            Dim labelHeight As Single = _labelFont.GetHeight(g)

            If Not area.BackColor.IsEmpty AndAlso area.BackColor.A > 0 Then
                Using b As New SolidBrush(area.BackColor)
                    g.FillRectangle(b, plot)
                End Using
            End If

            ' Grid and labels.
            Dim maxYLabel As Single = 0
            Using gridPen As New Pen(Color.FromArgb(220, 220, 220)), textBrush As New SolidBrush(Color.Black), sf As New StringFormat()
                sf.Alignment = StringAlignment.Center
                sf.LineAlignment = StringAlignment.Near
                For Each v As Double In TickValues(ax, plot.Width, 70)
                    Dim px As Single = ToPixel(ax, plot, v)
                    g.DrawLine(gridPen, px, plot.Top, px, plot.Bottom)
                    g.DrawString(ax.FormatLabel(v), _labelFont, textBrush, px, plot.Bottom + 2, sf)
                Next
                sf.Alignment = StringAlignment.Far
                sf.LineAlignment = StringAlignment.Center
                For Each v As Double In TickValues(ay, plot.Height, 30)
                    Dim py As Single = ToPixel(ay, plot, v)
                    g.DrawLine(gridPen, plot.Left, py, plot.Right, py)
                    Dim text As String = ay.FormatLabel(v)
                    maxYLabel = Math.Max(maxYLabel, g.MeasureString(text, _labelFont).Width)
                    g.DrawString(text, _labelFont, textBrush, plot.Left - 3, py, sf)
                Next

                ' Axis titles.
                If ax.Title <> "" Then
                    Dim r As New RectangleF(plot.Left, plot.Bottom + labelHeight + 4, plot.Width, labelHeight + 2)
                    sf.Alignment = ax.TitleAlignment
                    sf.LineAlignment = StringAlignment.Near
                    g.DrawString(ax.Title, _labelFont, textBrush, r, sf)
                End If
                If ay.Title <> "" Then
                    Dim x As Single = Math.Max(area.AreaRect.Left, plot.Left - maxYLabel - 6 - labelHeight)
                    Dim saved As GraphicsState = g.Save()
                    g.TranslateTransform(x, plot.Bottom)
                    g.RotateTransform(-90)
                    sf.Alignment = ay.TitleAlignment
                    sf.LineAlignment = StringAlignment.Near
                    g.DrawString(ay.Title, _labelFont, textBrush, New RectangleF(0, 0, plot.Height, labelHeight + 2), sf)
                    g.Restore(saved)
                End If
            End Using

            ' Series, selections and cursors, clipped to the plot.
            g.SetClip(plot)
            For Each s As Series In SeriesIn(area)
                If s.Enabled AndAlso Not IsPieType(s.ChartType) AndAlso s.Points.Count > 0 Then PaintLineSeries(g, area, s)
            Next
            PaintCursor(g, area, area.CursorX)
            PaintCursor(g, area, area.CursorY)
            g.ResetClip()

            Using framePen As New Pen(Color.Gray)
                g.DrawRectangle(framePen, plot.X, plot.Y, plot.Width, plot.Height)
            End Using

            PaintScrollBar(g, area, ax)
            PaintScrollBar(g, area, ay)
        End Sub

        ''' <summary>
        ''' The series as a line over the X view (Point series: markers only), broken at NaN values, with
        ''' many points per pixel column reduced to the column's first, lowest, highest and last; then
        ''' the markers of the points in view.
        ''' </summary>
        Private Shared Sub PaintLineSeries(g As Graphics, area As ChartArea, s As Series)
            Dim plot As RectangleF = area.PlotRect
            Dim ax As Axis = area.AxisX
            Dim ay As Axis = area.AxisY
            Dim lineColor As Color = If(s.Color.IsEmpty, Color.Black, s.Color)
            Dim n As Integer = s.Points.Count

            ' Every chart type other than Pie, Doughnut and Point is drawn here as straight line
            ' segments. The library draws columns, areas, splines and its other types each in
            ' their own form.
            If s.ChartType <> SeriesChartType.Point AndAlso s.BorderWidth > 0 AndAlso lineColor.A > 0 Then
                Using pen As New Pen(lineColor, s.BorderWidth)
                    pen.LineJoin = LineJoin.Round
                    Dim run As New List(Of PointF)
                    Dim colX As Integer = Integer.MinValue
                    Dim colFirst, colMin, colMax, colLast As PointF
                    Dim colCount As Integer = 0
                    For i As Integer = 0 To n - 1
                        Dim p As DataPoint = s.Points(i)
                        Dim x As Double = p.XValue
                        Dim y As Double = p.Y
                        Dim visible As Boolean = IsFinite(x) AndAlso IsFinite(y)
                        If visible Then
                            ' Skip points whose segments to both neighbours lie wholly outside the view.
                            Dim prevX As Double = If(i > 0, s.Points(i - 1).XValue, x)
                            Dim nextX As Double = If(i < n - 1, s.Points(i + 1).XValue, x)
                            Dim lo As Double = Math.Min(x, Math.Min(prevX, nextX))
                            Dim hi As Double = Math.Max(x, Math.Max(prevX, nextX))
                            If hi < ax.ViewMin OrElse lo > ax.ViewMax Then visible = False
                        End If
                        If Not visible Then
                            FlushColumn(run, colCount, colFirst, colMin, colMax, colLast)
                            colX = Integer.MinValue
                            DrawRun(g, pen, run)
                            Continue For
                        End If
                        Dim pt As New PointF(ToPixel(ax, plot, x), ToPixel(ay, plot, y))
                        Dim col As Integer = CInt(Math.Floor(pt.X))
                        If col = colX AndAlso colCount > 0 Then
                            If pt.Y < colMin.Y Then colMin = pt
                            If pt.Y > colMax.Y Then colMax = pt
                            colLast = pt
                            colCount += 1
                        Else
                            FlushColumn(run, colCount, colFirst, colMin, colMax, colLast)
                            colX = col
                            colFirst = pt : colMin = pt : colMax = pt : colLast = pt
                            colCount = 1
                        End If
                    Next
                    FlushColumn(run, colCount, colFirst, colMin, colMax, colLast)
                    DrawRun(g, pen, run)
                End Using
            End If

            ' Markers of the points in view.
            For i As Integer = 0 To n - 1
                Dim p As DataPoint = s.Points(i)
                Dim style As MarkerStyle = p.MarkerStyle
                If style = MarkerStyle.None AndAlso s.ChartType = SeriesChartType.Point Then style = MarkerStyle.Circle
                If style = MarkerStyle.None Then Continue For
                Dim x As Double = p.XValue
                Dim y As Double = p.Y
                If Not (IsFinite(x) AndAlso IsFinite(y)) OrElse x < ax.ViewMin OrElse x > ax.ViewMax Then Continue For
                Dim size As Single = Math.Max(1, p.MarkerSize)
                Dim c As Color = p.MarkerColor
                If c.IsEmpty Then c = lineColor
                Dim px As Single = ToPixel(ax, plot, x)
                Dim py As Single = ToPixel(ay, plot, y)
                Using b As New SolidBrush(c)
                    ' Only Square gets its own shape here, and every other marker style is filled
                    ' as a circle. The library draws diamonds, triangles, crosses and stars as
                    ' such.
                    If style = MarkerStyle.Square Then
                        g.FillRectangle(b, px - size / 2, py - size / 2, size, size)
                    Else
                        g.FillEllipse(b, px - size / 2, py - size / 2, size, size)
                    End If
                End Using
            Next
        End Sub

        Private Shared Sub FlushColumn(run As List(Of PointF), ByRef count As Integer, first As PointF, low As PointF, high As PointF, last As PointF)
            If count = 0 Then Return
            run.Add(first)
            If count > 2 Then
                run.Add(low)
                run.Add(high)
            End If
            If count > 1 Then run.Add(last)
            count = 0
        End Sub

        Private Shared Sub DrawRun(g As Graphics, pen As Pen, run As List(Of PointF))
            If run.Count >= 2 Then g.DrawLines(pen, run.ToArray())
            run.Clear()
        End Sub

        ''' <summary>A cursor's selected range as a shaded band, and its position as a line.</summary>
        Private Shared Sub PaintCursor(g As Graphics, area As ChartArea, c As Cursor)
            If c Is Nothing Then Return
            Dim plot As RectangleF = area.PlotRect
            Dim axis As Axis = AxisOf(area, c)
            If IsFinite(c.SelectionStart) AndAlso IsFinite(c.SelectionEnd) AndAlso c.SelectionStart <> c.SelectionEnd Then
                Dim p1 As Single = ToPixel(axis, plot, c.SelectionStart)
                Dim p2 As Single = ToPixel(axis, plot, c.SelectionEnd)
                Using b As New SolidBrush(Color.FromArgb(70, 100, 100, 120))
                    If axis.IsX Then
                        g.FillRectangle(b, Math.Min(p1, p2), plot.Top, Math.Abs(p2 - p1), plot.Height)
                    Else
                        g.FillRectangle(b, plot.Left, Math.Min(p1, p2), plot.Width, Math.Abs(p2 - p1))
                    End If
                End Using
            End If
            If IsFinite(c.Position) AndAlso c.Position >= axis.ViewMin AndAlso c.Position <= axis.ViewMax Then
                Dim p As Single = ToPixel(axis, plot, c.Position)
                Using pen As New Pen(If(c.LineColor.IsEmpty, Color.Red, c.LineColor))
                    If axis.IsX Then
                        g.DrawLine(pen, p, plot.Top, p, plot.Bottom)
                    Else
                        g.DrawLine(pen, plot.Left, p, plot.Right, p)
                    End If
                End Using
            End If
        End Sub

#End Region

#Region "Scroll bars"

        ''' <summary>
        ''' The bar shown inside the plot while an axis is zoomed: along the bottom for X, the left side
        ''' for Y. Its first square is a button that resets the zoom; the thumb shows the view in the
        ''' axis range. False when the axis is not zoomed or there is no room.
        ''' </summary>
        Private Shared Function ScrollBarGeometry(area As ChartArea, axis As Axis, ByRef button As RectangleF, ByRef track As RectangleF, ByRef thumb As RectangleF) As Boolean
            If area.IsPieArea OrElse Not axis.ScaleView.IsZoomed Then Return False
            Dim plot As RectangleF = area.PlotRect
            Dim size As Single = CSng(Math.Max(6.0, Math.Min(40.0, If(IsFinite(axis.ScrollBar.Size), axis.ScrollBar.Size, 14.0))))
            Dim range As Double = axis.RangeMax - axis.RangeMin
            If Not (range > 0) Then Return False
            Dim f0 As Double = Math.Max(0.0, Math.Min(1.0, (axis.ViewMin - axis.RangeMin) / range))
            Dim f1 As Double = Math.Max(f0, Math.Min(1.0, (axis.ViewMax - axis.RangeMin) / range))
            If axis.IsX Then
                If plot.Width < size * 3 OrElse plot.Height < size Then Return False
                ' This bar has only the reset button and no small-scroll arrow buttons. The
                ' library's scroll bar shows those arrow buttons by default.
                button = New RectangleF(plot.Left, plot.Bottom - size, size, size)
                track = New RectangleF(plot.Left + size, plot.Bottom - size, plot.Width - size, size)
                Dim len As Single = CSng(Math.Max(6.0, (f1 - f0) * track.Width))
                thumb = New RectangleF(CSng(track.Left + f0 * track.Width), track.Top, Math.Min(len, track.Width), size)
            Else
                If plot.Height < size * 3 OrElse plot.Width < size Then Return False
                button = New RectangleF(plot.Left, plot.Top, size, size)
                track = New RectangleF(plot.Left, plot.Top + size, size, plot.Height - size)
                Dim len As Single = CSng(Math.Max(6.0, (f1 - f0) * track.Height))
                thumb = New RectangleF(track.Left, CSng(track.Bottom - f1 * track.Height), size, Math.Min(len, track.Height))
            End If
            Return True
        End Function

        Private Shared Sub PaintScrollBar(g As Graphics, area As ChartArea, axis As Axis)
            Dim button, track, thumb As RectangleF
            If Not ScrollBarGeometry(area, axis, button, track, thumb) Then Return
            Using back As New SolidBrush(Color.FromArgb(235, 235, 235)), fore As New SolidBrush(Color.FromArgb(170, 170, 170)),
                  edge As New Pen(Color.Gray), mark As New Pen(Color.Black, 1.5F)
                g.FillRectangle(back, track)
                g.FillRectangle(fore, thumb)
                g.FillRectangle(back, button)
                g.DrawRectangle(edge, button.X, button.Y, button.Width, button.Height)
                g.DrawRectangle(edge, track.X, track.Y, track.Width, track.Height)
                ' A minus sign: "zoom out".
                Dim cy As Single = button.Top + button.Height / 2
                g.DrawLine(mark, button.Left + 3, cy, button.Right - 3, cy)
            End Using
        End Sub

#End Region

#Region "Mouse"

        ' State of the press being handled.
        Private _pressArea As ChartArea
        Private _pressPoint As Point
        Private _pressX As Double
        Private _pressY As Double
        Private _dragging As Boolean
        Private _thumbAxis As Axis
        Private _thumbGrab As Double

        ''' <summary>The axis a cursor of the area moves along: X for CursorX, Y for CursorY.</summary>
        Private Shared Function AxisOf(area As ChartArea, c As Cursor) As Axis
            Return If(c Is area.CursorX, area.AxisX, area.AxisY)
        End Function

        Private Function AreaAt(pt As Point) As ChartArea
            For Each a As ChartArea In _chartAreas
                If Not a.IsPieArea AndAlso a.PlotRect.Width > 0 AndAlso a.PlotRect.Height > 0 AndAlso
                   pt.X >= a.PlotRect.Left AndAlso pt.X <= a.PlotRect.Right AndAlso pt.Y >= a.PlotRect.Top AndAlso pt.Y <= a.PlotRect.Bottom Then
                    Return a
                End If
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' The arrow keys are the chart's own input once a click has focused it (OnMouseDown), so they
        ''' reach the window's KeyDown (KeyPreview) instead of moving the focus to another control.
        ''' </summary>
        Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
            Select Case keyData
                Case Keys.Left, Keys.Right, Keys.Up, Keys.Down
                    Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Focus() ' Mono focuses no control that its window already holds as active, e.g. after a file dialog
            _pressArea = Nothing
            _thumbAxis = Nothing
            _dragging = False
            If e.Button <> MouseButtons.Left Then Return
            ComputeLayoutNow()
            Dim area As ChartArea = AreaAt(e.Location)
            If area Is Nothing Then Return
            If HandleScrollBarPress(area, area.AxisX, e.Location) OrElse HandleScrollBarPress(area, area.AxisY, e.Location) Then Return
            _pressArea = area
            _pressPoint = e.Location
            _pressX = ToValue(area.AxisX, area.PlotRect, e.X)
            _pressY = ToValue(area.AxisY, area.PlotRect, e.Y)
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If _thumbAxis IsNot Nothing Then
                DragThumb(e.Location)
                Return
            End If
            Dim area As ChartArea = _pressArea
            If area Is Nothing OrElse (e.Button And MouseButtons.Left) = 0 Then Return
            If Not _dragging Then
                If Math.Abs(e.X - _pressPoint.X) < DragThreshold AndAlso Math.Abs(e.Y - _pressPoint.Y) < DragThreshold Then Return
                If Not (area.CursorX.IsUserSelectionEnabled OrElse area.CursorY.IsUserSelectionEnabled) Then Return
                _dragging = True
            End If
            ComputeLayoutNow()
            UpdateSelection(area, area.CursorX, e.Location, e.X - _pressPoint.X)
            UpdateSelection(area, area.CursorY, e.Location, e.Y - _pressPoint.Y)
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If _thumbAxis IsNot Nothing Then
                _thumbAxis = Nothing
                Return
            End If
            Dim area As ChartArea = _pressArea
            _pressArea = Nothing
            If area Is Nothing OrElse e.Button <> MouseButtons.Left Then Return
            ComputeLayoutNow()
            If _dragging Then
                _dragging = False
                EndSelection(area, area.CursorX)
                EndSelection(area, area.CursorY)
                ZoomToSelection(area, area.CursorX)
                ZoomToSelection(area, area.CursorY)
            Else
                ClickCursor(area, area.CursorX, e.Location)
                ClickCursor(area, area.CursorY, e.Location)
            End If
        End Sub

        ''' <summary>
        ''' A click moves a user-enabled cursor to the value under the mouse, rounded to its Interval
        ''' and kept in view, makes it an empty selection there when selection is enabled, and raises
        ''' CursorPositionChanged.
        ''' </summary>
        Private Sub ClickCursor(area As ChartArea, c As Cursor, pt As Point)
            If c Is Nothing OrElse Not c.IsUserEnabled Then Return
            Dim axis As Axis = AxisOf(area, c)
            Dim v As Double = ValueInView(axis, c, area.PlotRect, pt)
            c.Position = v
            If c.IsUserSelectionEnabled Then
                c.SelectionStart = v
                c.SelectionEnd = v
            End If
            RaiseEvent CursorPositionChanged(Me, New CursorEventArgs(area, axis, v))
        End Sub

        ''' <summary>The axis value under a point, clamped to the view and rounded to the cursor's Interval.</summary>
        Private Shared Function ValueInView(axis As Axis, c As Cursor, plot As RectangleF, pt As Point) As Double
            Dim raw As Double = ToValue(axis, plot, If(axis.IsX, pt.X, pt.Y))
            raw = Math.Max(axis.ViewMin, Math.Min(axis.ViewMax, raw))
            Dim v As Double = c.Snap(raw)
            Dim iv As Double = c.Interval
            If IsFinite(iv) AndAlso iv > 0 Then
                If v < axis.ViewMin AndAlso v + iv <= axis.ViewMax Then v = c.Snap(v + iv)
                If v > axis.ViewMax AndAlso v - iv >= axis.ViewMin Then v = c.Snap(v - iv)
            End If
            Return v
        End Function

        Private Sub UpdateSelection(area As ChartArea, c As Cursor, pt As Point, pixelSpan As Integer)
            If c Is Nothing OrElse Not c.IsUserSelectionEnabled Then Return
            Dim axis As Axis = AxisOf(area, c)
            Dim startValue As Double = c.Snap(Math.Max(axis.ViewMin, Math.Min(axis.ViewMax, If(axis.IsX, _pressX, _pressY))))
            Dim endValue As Double
            If Math.Abs(pixelSpan) < MinSelectionPixels Then
                endValue = startValue
            Else
                endValue = ValueInView(axis, c, area.PlotRect, pt)
            End If
            Dim args As New CursorEventArgs(area, axis, startValue, endValue)
            RaiseEvent SelectionRangeChanging(Me, args)
            c.SelectionStart = args.NewSelectionStart
            c.SelectionEnd = args.NewSelectionEnd
        End Sub

        ''' <summary>On release after a drag, first for both cursors: raises SelectionRangeChanged.</summary>
        Private Sub EndSelection(area As ChartArea, c As Cursor)
            If c Is Nothing OrElse Not c.IsUserSelectionEnabled Then Return
            RaiseEvent SelectionRangeChanged(Me, New CursorEventArgs(area, AxisOf(area, c), c.SelectionStart, c.SelectionEnd))
        End Sub

        ''' <summary>
        ''' Then, where the selected range is not empty: zooms the axis to it, clears the selection and
        ''' raises AxisViewChanged.
        ''' </summary>
        Private Sub ZoomToSelection(area As ChartArea, c As Cursor)
            If c Is Nothing OrElse Not c.IsUserSelectionEnabled Then Return
            Dim s0 As Double = c.SelectionStart
            Dim s1 As Double = c.SelectionEnd
            If Not (IsFinite(s0) AndAlso IsFinite(s1) AndAlso s0 <> s1) Then Return
            Dim axis As Axis = AxisOf(area, c)
            ' The zoom happens whatever the axis' ScaleView.Zoomable holds. The library zooms to a
            ' user selection only on an axis whose view is zoomable.
            axis.ScaleView.Zoom(s0, s1)
            c.SelectionStart = Double.NaN
            c.SelectionEnd = Double.NaN
            RaiseEvent AxisViewChanged(Me, New ViewEventArgs(axis, axis.ScaleView.Position, axis.ScaleView.Size))
        End Sub

        ''' <summary>A press on a zoomed axis' scroll bar: reset button, thumb (starts a drag) or page step.</summary>
        Private Function HandleScrollBarPress(area As ChartArea, axis As Axis, pt As Point) As Boolean
            Dim button, track, thumb As RectangleF
            If Not ScrollBarGeometry(area, axis, button, track, thumb) Then Return False
            If button.Contains(pt) Then
                axis.ScaleView.ZoomReset()
                RaiseEvent AxisViewChanged(Me, New ViewEventArgs(axis, axis.ScaleView.Position, axis.ScaleView.Size))
                Return True
            End If
            If Not track.Contains(pt) Then Return False
            If thumb.Contains(pt) Then
                _thumbAxis = axis
                _pressArea = area
                _thumbGrab = TrackValue(area, axis, track, pt) - axis.ViewMin
                Return True
            End If
            ' Page towards the press.
            Dim size As Double = axis.ViewMax - axis.ViewMin
            Dim forward As Boolean = If(axis.IsX, pt.X > thumb.Right, pt.Y < thumb.Top)
            SetViewStart(axis, axis.ViewMin + If(forward, size, -size))
            Return True
        End Function

        ''' <summary>The axis value at a point of the scroll bar's track, which spans the whole axis range.</summary>
        Private Shared Function TrackValue(area As ChartArea, axis As Axis, track As RectangleF, pt As Point) As Double
            Dim f As Double = If(axis.IsX, (pt.X - track.Left) / Math.Max(1.0F, track.Width), (track.Bottom - pt.Y) / Math.Max(1.0F, track.Height))
            Return axis.RangeMin + f * (axis.RangeMax - axis.RangeMin)
        End Function

        Private Sub DragThumb(pt As Point)
            Dim area As ChartArea = _pressArea
            If area Is Nothing Then Return
            ComputeLayoutNow()
            Dim button, track, thumb As RectangleF
            If Not ScrollBarGeometry(area, _thumbAxis, button, track, thumb) Then
                _thumbAxis = Nothing
                Return
            End If
            SetViewStart(_thumbAxis, TrackValue(area, _thumbAxis, track, pt) - _thumbGrab)
        End Sub

        ''' <summary>Moves a zoomed view to start at a value, kept inside the axis range, and raises AxisViewChanged.</summary>
        Private Sub SetViewStart(axis As Axis, start As Double)
            Dim size As Double = axis.ScaleView.Size
            start = Math.Min(start, axis.RangeMax - size)
            start = Math.Max(start, axis.RangeMin)
            If start = axis.ScaleView.Position Then Return
            axis.ScaleView.Position = start
            RaiseEvent AxisViewChanged(Me, New ViewEventArgs(axis, axis.ScaleView.Position, axis.ScaleView.Size))
        End Sub

#End Region

    End Class

End Namespace
