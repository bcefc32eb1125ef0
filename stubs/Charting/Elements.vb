' A small stand-in for the Windows Forms chart control (System.Windows.Forms.DataVisualization.Charting),
' which Mono cannot run. It was written from this program's callers in src/ and holds only the types and
' members they use. This file has the chart's elements, their collections, the enums and the event
' arguments; Chart.vb has the control itself, its painting and its mouse handling.

Imports System.Globalization

Namespace Global.System.Windows.Forms.DataVisualization.Charting

#Region "Enums"

    ''' <summary>
    ''' Only five of the library's chart types are here, and their numbers differ from the
    ''' library's, where Line is 3 and Column is 10. Values that pass through this enum as integers,
    ''' such as stored settings or casts, therefore do not carry over between this stub and the
    ''' library.
    ''' </summary>
    Public Enum SeriesChartType
        Point
        Line
        Column
        Pie
        Doughnut
    End Enum

    Public Enum MarkerStyle
        None
        Square
        Circle
    End Enum

    Public Enum ChartColorPalette
        None
        ''' <summary>
        ''' BrightPastel is 1 here, but 12 in the library, whose palette list has eleven other
        ''' palettes between None and BrightPastel.
        ''' </summary>
        BrightPastel
    End Enum

    <Flags>
    Public Enum LabelAutoFitStyles
        None = 0
        IncreaseFont = 1
        DecreaseFont = 2
        ''' <summary>
        ''' WordWrap is 4 here, but 64 in the library, where 4 is StaggeredLabels and 8, 16 and 32
        ''' are the label angle steps. This stub has none of those four flags.
        ''' </summary>
        WordWrap = 4
    End Enum

#End Region

#Region "Base element and named collections"

    ''' <summary>An element that a chart holds by name: chart areas, series, titles and legends.</summary>
    Public MustInherit Class ChartNamedElement
        Private _name As String = ""
        Private _chart As Chart

        Public Property Name As String
            Get
                Return _name
            End Get
            Set(value As String)
                _name = If(value, "")
            End Set
        End Property

        ''' <summary>The chart that holds this element, set when it is added to one of the chart's collections.</summary>
        Friend Property OwnerChart As Chart
            Get
                Return _chart
            End Get
            Set(value As Chart)
                _chart = value
            End Set
        End Property

        Friend Sub Invalidate()
            If _chart IsNot Nothing Then _chart.RequestRepaint()
        End Sub

        Public Overrides Function ToString() As String
            Return Me.GetType().Name & "-" & _name
        End Function
    End Class

    ''' <summary>
    ''' A list of named elements that indexes by position and by name. A name the chart does not hold
    ''' throws ArgumentException; a position out of range throws ArgumentOutOfRangeException.
    ''' </summary>
    Public Class ChartNamedElementCollection(Of T As ChartNamedElement)
        Implements IEnumerable(Of T)

        Private ReadOnly _items As New List(Of T)
        Private ReadOnly _owner As Chart
        Private ReadOnly _prefix As String

        Friend Sub New(owner As Chart, namePrefix As String)
            _owner = owner
            _prefix = namePrefix
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As T
            Get
                Return _items(index)
            End Get
        End Property

        Default Public ReadOnly Property Item(name As String) As T
            Get
                Dim i As Integer = IndexOf(name)
                If i < 0 Then
                    Throw New ArgumentException(String.Format(CultureInfo.InvariantCulture,
                        "A chart element with the name '{0}' could not be found in the '{1}'.", name, Me.GetType().Name))
                End If
                Return _items(i)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Public Function IndexOf(name As String) As Integer
            For i As Integer = 0 To _items.Count - 1
                If String.Equals(_items(i).Name, name, StringComparison.Ordinal) Then Return i
            Next
            Return -1
        End Function

        Public Function FindByName(name As String) As T
            Dim i As Integer = IndexOf(name)
            Return If(i < 0, Nothing, _items(i))
        End Function

        ''' <summary>Adds an element. One without a name gets the next free name, e.g. "Series3".</summary>
        Public Sub Add(item As T)
            If item Is Nothing Then Throw New ArgumentNullException("item")
            If item.Name = "" Then
                Dim n As Integer = _items.Count + 1
                Do While IndexOf(_prefix & n.ToString(CultureInfo.InvariantCulture)) >= 0
                    n += 1
                Loop
                item.Name = _prefix & n.ToString(CultureInfo.InvariantCulture)
            ElseIf IndexOf(item.Name) >= 0 Then
                Throw New ArgumentException(String.Format(CultureInfo.InvariantCulture,
                    "A chart element with the name '{0}' already exists in the '{1}'.", item.Name, Me.GetType().Name))
            End If
            _items.Add(item)
            item.OwnerChart = _owner
            If _owner IsNot Nothing Then _owner.RequestRepaint()
        End Sub

        Public Function Remove(item As T) As Boolean
            Dim removed As Boolean = _items.Remove(item)
            If removed Then
                item.OwnerChart = Nothing
                If _owner IsNot Nothing Then _owner.RequestRepaint()
            End If
            Return removed
        End Function

        Public Sub Clear()
            For Each it As T In _items
                it.OwnerChart = Nothing
            Next
            _items.Clear()
            If _owner IsNot Nothing Then _owner.RequestRepaint()
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
            Return _items.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function
    End Class

    Public Class ChartAreaCollection
        Inherits ChartNamedElementCollection(Of ChartArea)
        Friend Sub New(owner As Chart)
            MyBase.New(owner, "ChartArea")
        End Sub
    End Class

    Public Class SeriesCollection
        Inherits ChartNamedElementCollection(Of Series)
        Friend Sub New(owner As Chart)
            MyBase.New(owner, "Series")
        End Sub
    End Class

    Public Class TitleCollection
        Inherits ChartNamedElementCollection(Of Title)
        Friend Sub New(owner As Chart)
            MyBase.New(owner, "Title")
        End Sub
    End Class

    Public Class LegendCollection
        Inherits ChartNamedElementCollection(Of Legend)
        Friend Sub New(owner As Chart)
            MyBase.New(owner, "Legend")
        End Sub
    End Class

#End Region

#Region "Positions"

    ''' <summary>
    ''' A rectangle in percent of its container (the chart, or for InnerPlotPosition the chart area).
    ''' </summary>
    Public Class ElementPosition
        ''' <summary>True: the chart lays the element out itself and X, Y, Width and Height are ignored.</summary>
        Public Property Auto As Boolean = True

        ''' <summary>
        ''' Setting X, Y, Width or Height in the library also sets Auto to False. These plain
        ''' properties leave Auto untouched, so only the four-argument constructor turns Auto off.
        ''' Changing these values here also requests no repaint.
        ''' </summary>
        Public Property X As Single

        Public Property Y As Single

        Public Property Width As Single

        Public Property Height As Single

        ''' <summary>The rectangle in pixels inside the container rectangle.</summary>
        Friend Function ToPixels(container As RectangleF) As RectangleF
            Return New RectangleF(container.X + container.Width * X / 100.0F,
                                  container.Y + container.Height * Y / 100.0F,
                                  container.Width * Width / 100.0F,
                                  container.Height * Height / 100.0F)
        End Function

        Public Sub New()
        End Sub

        Public Sub New(x As Single, y As Single, width As Single, height As Single)
            Me.Auto = False
            Me.X = x
            Me.Y = y
            Me.Width = width
            Me.Height = height
        End Sub
    End Class

#End Region

#Region "Titles and legends"

    Public Class Title
        Inherits ChartNamedElement

        Private _text As String = ""
        Private _visible As Boolean = True
        Private _font As Font = New Font(FontFamily.GenericSansSerif, 8.0F)
        Private _foreColor As Color = Color.Black
        Private _position As New ElementPosition()

        Public Sub New()
        End Sub

        Public Sub New(text As String)
            Me.Text = text
        End Sub

        Public Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = If(value, "")
                Invalidate()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                Invalidate()
            End Set
        End Property

        Public Property Font As Font
            Get
                Return _font
            End Get
            Set(value As Font)
                If value IsNot Nothing Then _font = value
                Invalidate()
            End Set
        End Property

        Public Property ForeColor As Color
            Get
                Return _foreColor
            End Get
            Set(value As Color)
                _foreColor = value
                Invalidate()
            End Set
        End Property

        Public Property Position As ElementPosition
            Get
                Return _position
            End Get
            Set(value As ElementPosition)
                _position = If(value, New ElementPosition())
                Invalidate()
            End Set
        End Property
    End Class

    ''' <summary>Kept for the designer code; the stand-in draws no legend.</summary>
    Public Class Legend
        Inherits ChartNamedElement

        Public Sub New()
        End Sub

        Public Sub New(name As String)
            Me.Name = name
        End Sub

        Public Property Enabled As Boolean = True
    End Class

#End Region

#Region "Series and points"

    Public Class Series
        Inherits ChartNamedElement

        Private ReadOnly _points As DataPointCollection
        Private _chartType As SeriesChartType = SeriesChartType.Column
        Private _chartArea As String = ""
        Private _enabled As Boolean = True
        Private _color As Color = Color.Empty
        Private _borderColor As Color = Color.Empty
        Private _borderWidth As Integer = 1
        Private _markerStyle As MarkerStyle = MarkerStyle.None
        Private _markerSize As Integer = 5
        Private _markerColor As Color = Color.Empty
        Private _customProperties As String = ""

        Public Sub New()
            _points = New DataPointCollection(Me)
        End Sub

        Public Sub New(name As String)
            Me.New()
            Me.Name = name
        End Sub

        Public ReadOnly Property Points As DataPointCollection
            Get
                Return _points
            End Get
        End Property

        Public Property ChartType As SeriesChartType
            Get
                Return _chartType
            End Get
            Set(value As SeriesChartType)
                _chartType = value
                Invalidate()
            End Set
        End Property

        ''' <summary>The name of the chart area the series is drawn in; empty means the first one.</summary>
        Public Property ChartArea As String
            Get
                Return _chartArea
            End Get
            Set(value As String)
                _chartArea = If(value, "")
                Invalidate()
            End Set
        End Property

        Public Property Legend As String = ""

        Public Property LegendText As String = ""

        Public Property IsVisibleInLegend As Boolean = True

        ''' <summary>A disabled series is neither drawn nor counted in the axes' automatic ranges.</summary>
        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                _enabled = value
                Invalidate()
            End Set
        End Property

        ''' <summary>The line colour; empty until set or until Chart.ApplyPaletteColors gives it one.</summary>
        Public Property Color As Color
            Get
                Return _color
            End Get
            Set(value As Color)
                _color = value
                Invalidate()
            End Set
        End Property

        Public Property BorderColor As Color
            Get
                Return _borderColor
            End Get
            Set(value As Color)
                _borderColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>The line width in pixels.</summary>
        Public Property BorderWidth As Integer
            Get
                Return _borderWidth
            End Get
            Set(value As Integer)
                _borderWidth = value
                Invalidate()
            End Set
        End Property

        Public Property MarkerStyle As MarkerStyle
            Get
                Return _markerStyle
            End Get
            Set(value As MarkerStyle)
                _markerStyle = value
                Invalidate()
            End Set
        End Property

        Public Property MarkerSize As Integer
            Get
                Return _markerSize
            End Get
            Set(value As Integer)
                _markerSize = value
                Invalidate()
            End Set
        End Property

        Public Property MarkerColor As Color
            Get
                Return _markerColor
            End Get
            Set(value As Color)
                _markerColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>"Key=Value, Key=Value"; the painting reads DoughnutRadius and PieStartAngle.</summary>
        Public Property CustomProperties As String
            Get
                Return _customProperties
            End Get
            Set(value As String)
                _customProperties = If(value, "")
                Invalidate()
            End Set
        End Property

        ''' <summary>A number from CustomProperties, or the default when it is missing or not a number.</summary>
        Friend Function GetCustomNumber(key As String, defaultValue As Double) As Double
            For Each part As String In _customProperties.Split(","c)
                Dim eq As Integer = part.IndexOf("="c)
                If eq > 0 AndAlso String.Equals(part.Substring(0, eq).Trim(), key, StringComparison.OrdinalIgnoreCase) Then
                    Dim d As Double
                    If Double.TryParse(part.Substring(eq + 1).Trim(), NumberStyles.Float, CultureInfo.InvariantCulture, d) Then Return d
                End If
            Next
            Return defaultValue
        End Function
    End Class

    Public Class DataPoint
        Private _xValue As Double
        Private _yValues As Double() = New Double() {0.0}
        Private _color As Color = Color.Empty
        Private _markerSize As Integer?
        Private _markerColor As Color = Color.Empty
        Private _markerStyle As MarkerStyle?
        Friend Series As Series

        Public Sub New()
        End Sub

        Public Sub New(xValue As Double, yValue As Double)
            _xValue = xValue
            _yValues = New Double() {yValue}
        End Sub

        Public Property XValue As Double
            Get
                Return _xValue
            End Get
            Set(value As Double)
                _xValue = value
                Invalidate()
            End Set
        End Property

        Public Property YValues As Double()
            Get
                Return _yValues
            End Get
            Set(value As Double())
                _yValues = If(value, New Double() {0.0})
                Invalidate()
            End Set
        End Property

        ''' <summary>A slice colour for pie and doughnut series; empty until set or given by the palette.</summary>
        Public Property Color As Color
            Get
                Return _color
            End Get
            Set(value As Color)
                _color = value
                Invalidate()
            End Set
        End Property

        ''' <summary>The series' MarkerSize unless set on the point.</summary>
        Public Property MarkerSize As Integer
            Get
                If _markerSize.HasValue Then Return _markerSize.Value
                If Series IsNot Nothing Then Return Series.MarkerSize
                Return 5
            End Get
            Set(value As Integer)
                _markerSize = value
                Invalidate()
            End Set
        End Property

        ''' <summary>The series' MarkerColor unless set on the point; empty means the line colour.</summary>
        Public Property MarkerColor As Color
            Get
                If Not _markerColor.IsEmpty Then Return _markerColor
                If Series IsNot Nothing Then Return Series.MarkerColor
                Return Color.Empty
            End Get
            Set(value As Color)
                _markerColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>The series' MarkerStyle unless set on the point.</summary>
        Public Property MarkerStyle As MarkerStyle
            Get
                If _markerStyle.HasValue Then Return _markerStyle.Value
                If Series IsNot Nothing Then Return Series.MarkerStyle
                Return MarkerStyle.None
            End Get
            Set(value As MarkerStyle)
                _markerStyle = value
                Invalidate()
            End Set
        End Property

        ''' <summary>The first Y value, or NaN when there is none.</summary>
        Friend ReadOnly Property Y As Double
            Get
                If _yValues Is Nothing OrElse _yValues.Length = 0 Then Return Double.NaN
                Return _yValues(0)
            End Get
        End Property

        Private Sub Invalidate()
            If Series IsNot Nothing Then Series.Invalidate()
        End Sub
    End Class

    ''' <summary>
    ''' The points of a series. Add(y) appends a point numbered 1, 2, 3 ... along X (its XValue is its
    ''' position counted from 1); AddXY(x, y) keeps x.
    ''' </summary>
    Public Class DataPointCollection
        Implements IEnumerable(Of DataPoint)

        Private ReadOnly _items As New List(Of DataPoint)
        Private ReadOnly _series As Series

        Friend Sub New(series As Series)
            _series = series
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As DataPoint
            Get
                Return _items(index)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Public Function Add(yValue As Double) As DataPoint
            ' The library leaves XValue at 0 for a point added with only a Y value. This stub
            ' stores the point's position counted from 1 instead. So the first point gets XValue
            ' 1, and the third gets XValue 3.
            Dim p As New DataPoint(_items.Count + 1, yValue)
            Append(p)
            Return p
        End Function

        ''' <summary>
        ''' For the callers that pass an ArrayList item: a DataPoint is added as it is, anything else is
        ''' converted to Double as Add(y).
        ''' </summary>
        Public Function Add(value As Object) As DataPoint
            Dim p As DataPoint = TryCast(value, DataPoint)
            If p IsNot Nothing Then
                Append(p)
                Return p
            End If
            Return Add(Convert.ToDouble(value, CultureInfo.CurrentCulture))
        End Function

        Public Sub Add(point As DataPoint)
            If point Is Nothing Then Throw New ArgumentNullException("point")
            Append(point)
        End Sub

        ''' <summary>Appends a point at (xValue, yValue) and returns its index.</summary>
        Public Function AddXY(xValue As Double, yValue As Double) As Integer
            Append(New DataPoint(xValue, yValue))
            Return _items.Count - 1
        End Function

        Public Sub Clear()
            For Each p As DataPoint In _items
                p.Series = Nothing
            Next
            _items.Clear()
            _series.Invalidate()
        End Sub

        Private Sub Append(p As DataPoint)
            p.Series = _series
            _items.Add(p)
            _series.Invalidate()
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of DataPoint) Implements IEnumerable(Of DataPoint).GetEnumerator
            Return _items.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function
    End Class

#End Region

#Region "Chart area, axes and cursors"

    Public Class ChartArea
        Inherits ChartNamedElement

        Private ReadOnly _axisX As Axis
        Private ReadOnly _axisY As Axis
        Private _cursorX As Cursor
        Private _cursorY As Cursor
        Private _position As New ElementPosition()
        Private _innerPlotPosition As New ElementPosition()
        Private _backColor As Color = Color.Empty

        ' Layout from the last paint or mouse event, in client pixels.
        Friend AreaRect As RectangleF
        Friend PlotRect As RectangleF
        Friend IsPieArea As Boolean

        Public Sub New()
            _axisX = New Axis(Me, "X axis", True)
            _axisY = New Axis(Me, "Y axis", False)
            CursorX = New Cursor()
            CursorY = New Cursor()
        End Sub

        Public Sub New(name As String)
            Me.New()
            Me.Name = name
        End Sub

        Public ReadOnly Property AxisX As Axis
            Get
                Return _axisX
            End Get
        End Property

        Public ReadOnly Property AxisY As Axis
            Get
                Return _axisY
            End Get
        End Property

        ''' <summary>The vertical cursor; the controls replace it with their own in Load.</summary>
        Public Property CursorX As Cursor
            Get
                Return _cursorX
            End Get
            Set(value As Cursor)
                If value Is Nothing Then Throw New ArgumentNullException("value")
                value.Attach(Me)
                _cursorX = value
                Invalidate()
            End Set
        End Property

        ''' <summary>The horizontal cursor.</summary>
        Public Property CursorY As Cursor
            Get
                Return _cursorY
            End Get
            Set(value As Cursor)
                If value Is Nothing Then Throw New ArgumentNullException("value")
                value.Attach(Me)
                _cursorY = value
                Invalidate()
            End Set
        End Property

        ''' <summary>The area in percent of the chart.</summary>
        Public Property Position As ElementPosition
            Get
                Return _position
            End Get
            Set(value As ElementPosition)
                _position = If(value, New ElementPosition())
                Invalidate()
            End Set
        End Property

        ''' <summary>The plot rectangle in percent of the area.</summary>
        Public Property InnerPlotPosition As ElementPosition
            Get
                Return _innerPlotPosition
            End Get
            Set(value As ElementPosition)
                _innerPlotPosition = If(value, New ElementPosition())
                Invalidate()
            End Set
        End Property

        Public Property BackColor As Color
            Get
                Return _backColor
            End Get
            Set(value As Color)
                _backColor = value
                Invalidate()
            End Set
        End Property
    End Class

    Public Class Axis
        Private ReadOnly _area As ChartArea
        Private ReadOnly _name As String
        Friend ReadOnly IsX As Boolean
        Private ReadOnly _scaleView As AxisScaleView
        Private ReadOnly _labelStyle As New LabelStyle()
        Private ReadOnly _scrollBar As New AxisScrollBar()
        Private _title As String = ""
        Private _titleAlignment As StringAlignment = StringAlignment.Center
        Private _minimum As Double = Double.NaN
        Private _maximum As Double = Double.NaN
        Private _interval As Double = 0.0
        Private _isMarginVisible As Boolean = True

        ' Ranges from the last layout: the whole axis, and the part in view.
        Friend RangeMin As Double = 0.0
        Friend RangeMax As Double = 1.0
        Friend ViewMin As Double = 0.0
        Friend ViewMax As Double = 1.0

        Friend Sub New(area As ChartArea, name As String, isX As Boolean)
            _area = area
            _name = name
            Me.IsX = isX
            _scaleView = New AxisScaleView(Me)
        End Sub

        ''' <summary>"X axis" or "Y axis"; the event handlers filter on it.</summary>
        Public ReadOnly Property Name As String
            Get
                Return _name
            End Get
        End Property

        Friend ReadOnly Property Area As ChartArea
            Get
                Return _area
            End Get
        End Property

        Public Property Title As String
            Get
                Return _title
            End Get
            Set(value As String)
                _title = If(value, "")
                _area.Invalidate()
            End Set
        End Property

        Public Property TitleAlignment As StringAlignment
            Get
                Return _titleAlignment
            End Get
            Set(value As StringAlignment)
                _titleAlignment = value
                _area.Invalidate()
            End Set
        End Property

        ''' <summary>NaN: worked out from the enabled series.</summary>
        Public Property Minimum As Double
            Get
                Return _minimum
            End Get
            Set(value As Double)
                _minimum = value
                _area.Invalidate()
            End Set
        End Property

        ''' <summary>NaN: worked out from the enabled series.</summary>
        Public Property Maximum As Double
            Get
                Return _maximum
            End Get
            Set(value As Double)
                _maximum = value
                _area.Invalidate()
            End Set
        End Property

        ''' <summary>The step between labels and grid lines; 0 or NaN: automatic.</summary>
        Public Property Interval As Double
            Get
                Return _interval
            End Get
            Set(value As Double)
                _interval = value
                _area.Invalidate()
            End Set
        End Property

        ''' <summary>True: the automatic range leaves one point's spacing free at each end.</summary>
        Public Property IsMarginVisible As Boolean
            Get
                Return _isMarginVisible
            End Get
            Set(value As Boolean)
                _isMarginVisible = value
                _area.Invalidate()
            End Set
        End Property

        Public Property LabelAutoFitStyle As LabelAutoFitStyles = LabelAutoFitStyles.IncreaseFont Or LabelAutoFitStyles.DecreaseFont Or LabelAutoFitStyles.WordWrap

        Public ReadOnly Property LabelStyle As LabelStyle
            Get
                Return _labelStyle
            End Get
        End Property

        Public ReadOnly Property ScrollBar As AxisScrollBar
            Get
                Return _scrollBar
            End Get
        End Property

        Public ReadOnly Property ScaleView As AxisScaleView
            Get
                Return _scaleView
            End Get
        End Property

        ''' <summary>Label text for a value, with LabelStyle.Format when it is a valid format.</summary>
        Friend Function FormatLabel(value As Double) As String
            Dim fmt As String = _labelStyle.Format
            If Not String.IsNullOrEmpty(fmt) Then
                Try
                    Return value.ToString(fmt, CultureInfo.CurrentCulture)
                Catch ex As FormatException
                End Try
            End If
            Return value.ToString("0.######", CultureInfo.CurrentCulture)
        End Function
    End Class

    Public Class LabelStyle
        Public Property Format As String = ""
    End Class

    Public Class AxisScrollBar
        ''' <summary>The thickness in pixels of the bar shown while the axis is zoomed.</summary>
        Public Property Size As Double = 14.0
    End Class

    ''' <summary>
    ''' The part of an axis in view: from Position, Size long. Size NaN shows the whole axis.
    ''' Setting it from code raises no event.
    ''' </summary>
    Public Class AxisScaleView
        Private ReadOnly _axis As Axis
        Private _position As Double = Double.NaN
        Private _size As Double = Double.NaN

        Friend Sub New(axis As Axis)
            _axis = axis
        End Sub

        Public Property Position As Double
            Get
                Return _position
            End Get
            Set(value As Double)
                _position = value
                _axis.Area.Invalidate()
            End Set
        End Property

        Public Property Size As Double
            Get
                Return _size
            End Get
            Set(value As Double)
                _size = value
                _axis.Area.Invalidate()
            End Set
        End Property

        Public Property SmallScrollSize As Double = Double.NaN

        Public Property SmallScrollMinSize As Double = 1.0

        Public ReadOnly Property IsZoomed As Boolean
            Get
                Return Not Double.IsNaN(_size) AndAlso _size > 0
            End Get
        End Property

        Public Sub Zoom(viewStart As Double, viewEnd As Double)
            Dim lo As Double = Math.Min(viewStart, viewEnd)
            _position = lo
            _size = Math.Max(viewStart, viewEnd) - lo
            _axis.Area.Invalidate()
        End Sub

        Public Sub ZoomReset()
            _position = Double.NaN
            _size = Double.NaN
            _axis.Area.Invalidate()
        End Sub
    End Class

    ''' <summary>
    ''' A chart area's cursor line along one axis (CursorX draws a vertical line at an X value). The
    ''' user moves it with a click where IsUserEnabled and selects a range with a drag where
    ''' IsUserSelectionEnabled; setting it from code raises no event.
    ''' </summary>
    Public Class Cursor
        Private _area As ChartArea
        Private _position As Double = Double.NaN
        Private _selectionStart As Double = Double.NaN
        Private _selectionEnd As Double = Double.NaN
        Private _lineColor As Color = Color.Red

        Public Sub New()
        End Sub

        Friend Sub Attach(area As ChartArea)
            _area = area
        End Sub

        ''' <summary>NaN: no cursor line.</summary>
        Public Property Position As Double
            Get
                Return _position
            End Get
            Set(value As Double)
                _position = value
                Invalidate()
            End Set
        End Property

        Public Property SelectionStart As Double
            Get
                Return _selectionStart
            End Get
            Set(value As Double)
                _selectionStart = value
                Invalidate()
            End Set
        End Property

        Public Property SelectionEnd As Double
            Get
                Return _selectionEnd
            End Get
            Set(value As Double)
                _selectionEnd = value
                Invalidate()
            End Set
        End Property

        ''' <summary>The step that user positions and selections are rounded to; 0: no rounding.</summary>
        Public Property Interval As Double = 1.0

        Public Property LineColor As Color
            Get
                Return _lineColor
            End Get
            Set(value As Color)
                _lineColor = value
                Invalidate()
            End Set
        End Property

        Public Property IsUserEnabled As Boolean

        Public Property IsUserSelectionEnabled As Boolean

        ''' <summary>A value rounded to Interval.</summary>
        Friend Function Snap(value As Double) As Double
            If Double.IsNaN(Interval) OrElse Double.IsInfinity(Interval) OrElse Interval <= 0 Then Return value
            Dim r As Double = Math.Round(value / Interval, MidpointRounding.AwayFromZero) * Interval
            If Math.Abs(r) < 1.0E+15 Then r = Math.Round(r, 10)
            Return r
        End Function

        Private Sub Invalidate()
            If _area IsNot Nothing Then _area.Invalidate()
        End Sub
    End Class

#End Region

#Region "Event arguments"

    Public Class CursorEventArgs
        Inherits EventArgs

        Private ReadOnly _chartArea As ChartArea
        Private ReadOnly _axis As Axis

        Public Sub New(chartArea As ChartArea, axis As Axis, newPosition As Double)
            _chartArea = chartArea
            _axis = axis
            Me.NewPosition = newPosition
            Me.NewSelectionStart = Double.NaN
            Me.NewSelectionEnd = Double.NaN
        End Sub

        Public Sub New(chartArea As ChartArea, axis As Axis, newSelectionStart As Double, newSelectionEnd As Double)
            _chartArea = chartArea
            _axis = axis
            Me.NewPosition = Double.NaN
            Me.NewSelectionStart = newSelectionStart
            Me.NewSelectionEnd = newSelectionEnd
        End Sub

        Public ReadOnly Property ChartArea As ChartArea
            Get
                Return _chartArea
            End Get
        End Property

        Public ReadOnly Property Axis As Axis
            Get
                Return _axis
            End Get
        End Property

        Public Property NewPosition As Double
        Public Property NewSelectionStart As Double
        Public Property NewSelectionEnd As Double
    End Class

    Public Class ViewEventArgs
        Inherits EventArgs

        Private ReadOnly _axis As Axis

        Public Sub New(axis As Axis, newPosition As Double, newSize As Double)
            _axis = axis
            Me.NewPosition = newPosition
            Me.NewSize = newSize
        End Sub

        Public ReadOnly Property Axis As Axis
            Get
                Return _axis
            End Get
        End Property

        Public ReadOnly Property ChartArea As ChartArea
            Get
                Return If(_axis Is Nothing, Nothing, _axis.Area)
            End Get
        End Property

        Public Property NewPosition As Double
        Public Property NewSize As Double
    End Class

#End Region

End Namespace
