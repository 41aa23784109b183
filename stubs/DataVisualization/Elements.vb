' Stand-in for System.Windows.Forms.DataVisualization.Charting (Mono's copy is not implemented), written from the
' project's calls: the chart's elements (chart areas with their axes and positions, legends, series and data points).
' The Chart control that holds and draws them is in Chart.vb, their collections in Collections.vb.

Namespace Global.System.Windows.Forms.DataVisualization.Charting

    ''' <summary>A part of a chart: a change to it repaints the chart that holds it.</summary>
    Public MustInherit Class ChartPart
        Friend Parent As ChartPart
        Friend OwnerChart As Chart

        Friend ReadOnly Property Chart() As Chart
            Get
                If OwnerChart IsNot Nothing Then Return OwnerChart
                If Parent IsNot Nothing Then Return Parent.Chart
                Return Nothing
            End Get
        End Property

        Friend Sub Changed()
            Dim c As Chart = Chart
            If c IsNot Nothing Then c.PartChanged()
        End Sub
    End Class

    ''' <summary>A rectangle in percent of its container (the chart for a chart area, the chart area for its
    ''' inner plot). Auto: laid out by the chart; setting X, Y, Width or Height turns Auto off.</summary>
    Public Class ElementPosition
        Inherits ChartPart
        Private _auto As Boolean = True
        Private _x As Single, _y As Single, _w As Single, _h As Single

        Friend Sub New(ByVal parent As ChartPart)
            Me.Parent = parent
        End Sub

        Public Property Auto() As Boolean
            Get
                Return _auto
            End Get
            Set(ByVal value As Boolean)
                _auto = value : Changed()
            End Set
        End Property

        Public Property X() As Single
            Get
                Return _x
            End Get
            Set(ByVal value As Single)
                _x = value : _auto = False : Changed()
            End Set
        End Property

        Public Property Y() As Single
            Get
                Return _y
            End Get
            Set(ByVal value As Single)
                _y = value : _auto = False : Changed()
            End Set
        End Property

        Public Property Width() As Single
            Get
                Return _w
            End Get
            Set(ByVal value As Single)
                _w = value : _auto = False : Changed()
            End Set
        End Property

        Public Property Height() As Single
            Get
                Return _h
            End Get
            Set(ByVal value As Single)
                _h = value : _auto = False : Changed()
            End Set
        End Property

        ''' <summary>The rectangle inside 'outer' that the percentages give.</summary>
        Friend Function Within(ByVal outer As RectangleF) As RectangleF
            Return New RectangleF(outer.X + outer.Width * _x / 100.0F, outer.Y + outer.Height * _y / 100.0F,
                                  outer.Width * _w / 100.0F, outer.Height * _h / 100.0F)
        End Function
    End Class

    ''' <summary>How an axis writes its labels: font and angle (degrees, -90 to 90).</summary>
    Public Class LabelStyle
        Inherits ChartPart
        Private _font As New Font("Microsoft Sans Serif", 8.0F)
        Private _angle As Integer

        Friend Sub New(ByVal parent As ChartPart)
            Me.Parent = parent
        End Sub

        Public Property Font() As Font
            Get
                Return _font
            End Get
            Set(ByVal value As Font)
                _font = value : Changed()
            End Set
        End Property

        Public Property Angle() As Integer
            Get
                Return _angle
            End Get
            Set(ByVal value As Integer)
                If value < -90 OrElse value > 90 Then Throw New ArgumentOutOfRangeException("value", "The angle must be from -90 to 90 degrees.")
                _angle = value : Changed()
            End Set
        End Property
    End Class

    ''' <summary>A part of the chart that is drawn or not.</summary>
    Public MustInherit Class EnabledPart
        Inherits ChartPart
        Private _enabled As Boolean = True

        Friend Sub New(ByVal parent As ChartPart)
            Me.Parent = parent
        End Sub

        Public Property Enabled() As Boolean
            Get
                Return _enabled
            End Get
            Set(ByVal value As Boolean)
                _enabled = value : Changed()
            End Set
        End Property
    End Class

    ''' <summary>The grid lines across the plot at an axis' labels.</summary>
    Public Class Grid
        Inherits EnabledPart

        Friend Sub New(ByVal parent As ChartPart)
            MyBase.New(parent)
        End Sub
    End Class

    ''' <summary>An axis of a chart area. X is the category axis (one place per data point), Y the value axis.
    ''' Maximum and Interval are NaN/0 until set: then the chart works them out from the data.</summary>
    Public Class Axis
        Inherits ChartPart
        Private _maximum As Double = Double.NaN
        Private _interval As Double
        Private _labelAutoFit As Boolean = True
        Private ReadOnly _labelStyle As LabelStyle
        Private ReadOnly _majorGrid As Grid

        Friend Sub New(ByVal parent As ChartPart)
            Me.Parent = parent
            _labelStyle = New LabelStyle(Me)
            _majorGrid = New Grid(Me)
        End Sub

        Public Property Maximum() As Double
            Get
                Return _maximum
            End Get
            Set(ByVal value As Double)
                _maximum = value : Changed()
            End Set
        End Property

        Public Property Interval() As Double
            Get
                Return _interval
            End Get
            Set(ByVal value As Double)
                _interval = value : Changed()
            End Set
        End Property

        ''' <summary>True: labels that do not fit side by side are turned upright; False: drawn as styled.</summary>
        Public Property IsLabelAutoFit() As Boolean
            Get
                Return _labelAutoFit
            End Get
            Set(ByVal value As Boolean)
                _labelAutoFit = value : Changed()
            End Set
        End Property

        Public ReadOnly Property LabelStyle() As LabelStyle
            Get
                Return _labelStyle
            End Get
        End Property

        Public ReadOnly Property MajorGrid() As Grid
            Get
                Return _majorGrid
            End Get
        End Property
    End Class

    ''' <summary>A plotting area of the chart: its place in the chart (Position), the plot inside it
    ''' (InnerPlotPosition) and its axes. The secondary axes (X2, Y2) are kept; no series here plots on them.</summary>
    Public Class ChartArea
        Inherits ChartPart
        Private _name As String = ""
        Private ReadOnly _axisX, _axisY, _axisX2, _axisY2 As Axis
        Private ReadOnly _position, _inner As ElementPosition

        Public Sub New()
            _axisX = New Axis(Me) : _axisY = New Axis(Me) : _axisX2 = New Axis(Me) : _axisY2 = New Axis(Me)
            _position = New ElementPosition(Me) : _inner = New ElementPosition(Me)
        End Sub

        Public Property Name() As String
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                _name = If(value, "") : Changed()
            End Set
        End Property

        Public ReadOnly Property AxisX() As Axis
            Get
                Return _axisX
            End Get
        End Property

        Public ReadOnly Property AxisY() As Axis
            Get
                Return _axisY
            End Get
        End Property

        Public ReadOnly Property AxisX2() As Axis
            Get
                Return _axisX2
            End Get
        End Property

        Public ReadOnly Property AxisY2() As Axis
            Get
                Return _axisY2
            End Get
        End Property

        Public ReadOnly Property Position() As ElementPosition
            Get
                Return _position
            End Get
        End Property

        Public ReadOnly Property InnerPlotPosition() As ElementPosition
            Get
                Return _inner
            End Get
        End Property
    End Class

    ''' <summary>A legend: one entry (colour and name) per series that names it. It sits at the chart's right
    ''' edge; Alignment places it at the top (Near), middle (Center) or bottom (Far) of that edge.</summary>
    Public Class Legend
        Inherits ChartPart
        Private _name As String = ""
        Private _font As New Font("Microsoft Sans Serif", 8.0F)
        Private _alignment As StringAlignment = StringAlignment.Near

        Public Property Name() As String
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                _name = If(value, "") : Changed()
            End Set
        End Property

        Public Property Font() As Font
            Get
                Return _font
            End Get
            Set(ByVal value As Font)
                _font = value : Changed()
            End Set
        End Property

        Public Property Alignment() As StringAlignment
            Get
                Return _alignment
            End Get
            Set(ByVal value As StringAlignment)
                _alignment = value : Changed()
            End Set
        End Property
    End Class

    ''' <summary>Whether labels are moved apart when they would overlap; with it off they stay where drawn.</summary>
    Public Class SmartLabelStyle
        Inherits EnabledPart

        Friend Sub New(ByVal parent As ChartPart)
            MyBase.New(parent)
        End Sub
    End Class

    ''' <summary>One point of a series: its X (a text X becomes the axis label, XValue 0) and its Y values.</summary>
    Public Class DataPoint
        Private ReadOnly _xValue As Double
        Private ReadOnly _yValues() As Double
        Private ReadOnly _axisLabel As String

        Friend Sub New(ByVal xValue As Double, ByVal axisLabel As String, ByVal yValues() As Double)
            _xValue = xValue : _axisLabel = axisLabel : _yValues = yValues
        End Sub

        Public ReadOnly Property XValue() As Double
            Get
                Return _xValue
            End Get
        End Property

        Public ReadOnly Property YValues() As Double()
            Get
                Return _yValues
            End Get
        End Property

        Public ReadOnly Property AxisLabel() As String
            Get
                Return _axisLabel
            End Get
        End Property
    End Class

    ''' <summary>A data series, drawn as columns (the chart type of every series the forms make): the series
    ''' of a chart area stand side by side at each X. Its name is its legend entry. Item(name) holds custom
    ''' properties as text (BarLabelStyle places labels of horizontal bars only: columns keep theirs on top).</summary>
    Public Class Series
        Inherits ChartPart
        Private _name As String = ""
        Private _chartArea As String = ""
        Private _legend As String = ""
        Private _font As New Font("Microsoft Sans Serif", 8.0F)
        Private _valueShown As Boolean
        Private _labelAngle As Integer
        Private _labelForeColor As Color = Color.Black
        Private ReadOnly _smart As SmartLabelStyle
        Private ReadOnly _points As DataPointCollection
        Private ReadOnly _custom As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

        Public Sub New()
            _smart = New SmartLabelStyle(Me)
            _points = New DataPointCollection(Me)
        End Sub

        Public Sub New(ByVal name As String)
            Me.New()
            _name = If(name, "")
        End Sub

        Public Property Name() As String
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                value = If(value, "")
                Dim c As Chart = Chart
                If c IsNot Nothing AndAlso Not String.Equals(value, _name) Then c.Series.CheckName(value, Me)
                _name = value : Changed()
            End Set
        End Property

        ''' <summary>The name of the chart area it is drawn in ("" = the first).</summary>
        Public Property ChartArea() As String
            Get
                Return _chartArea
            End Get
            Set(ByVal value As String)
                _chartArea = If(value, "") : Changed()
            End Set
        End Property

        ''' <summary>The name of the legend that lists it ("" = the first).</summary>
        Public Property Legend() As String
            Get
                Return _legend
            End Get
            Set(ByVal value As String)
                _legend = If(value, "") : Changed()
            End Set
        End Property

        ''' <summary>The font of its value labels.</summary>
        Public Property Font() As Font
            Get
                Return _font
            End Get
            Set(ByVal value As Font)
                _font = value : Changed()
            End Set
        End Property

        Public Property IsValueShownAsLabel() As Boolean
            Get
                Return _valueShown
            End Get
            Set(ByVal value As Boolean)
                _valueShown = value : Changed()
            End Set
        End Property

        Public ReadOnly Property SmartLabelStyle() As SmartLabelStyle
            Get
                Return _smart
            End Get
        End Property

        ''' <summary>The angle of its value labels (degrees, -90 to 90).</summary>
        Public Property LabelAngle() As Integer
            Get
                Return _labelAngle
            End Get
            Set(ByVal value As Integer)
                If value < -90 OrElse value > 90 Then Throw New ArgumentOutOfRangeException("value", "The angle must be from -90 to 90 degrees.")
                _labelAngle = value : Changed()
            End Set
        End Property

        Public Property LabelForeColor() As Color
            Get
                Return _labelForeColor
            End Get
            Set(ByVal value As Color)
                _labelForeColor = value : Changed()
            End Set
        End Property

        Public ReadOnly Property Points() As DataPointCollection
            Get
                Return _points
            End Get
        End Property

        Default Public Property Item(ByVal name As String) As String
            Get
                Dim v As String = Nothing
                If _custom.TryGetValue(name, v) Then Return v
                Return ""
            End Get
            Set(ByVal value As String)
                If String.IsNullOrEmpty(value) Then _custom.Remove(name) Else _custom(name) = value
                Changed()
            End Set
        End Property
    End Class

End Namespace
