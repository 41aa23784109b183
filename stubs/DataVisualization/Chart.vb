' Stand-in for MS Chart (System.Windows.Forms.DataVisualization.Charting), whose Mono build only throws or returns
' Nothing. Written from the calls of the three forms with charts (FrmDOPRateMaster, FrmDaySummary,
' FrmSalesCompareReport): their designers' chart areas, legends and series, and the code's Series.Clear/Add,
' Points.AddXY and axis, label and position settings. The chart draws its series as columns with their X labels
' and values.
Imports System.ComponentModel

Namespace Global.System.Windows.Forms.DataVisualization.Charting

    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        Public ReadOnly Property ChartAreas As New NamedList(Of ChartArea)
        Public ReadOnly Property Legends As New NamedList(Of Legend)
        Public ReadOnly Property Series As New SeriesCollection

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
            BackColor = Color.White
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If Series.Count = 0 Then Return
            Dim pts As List(Of DataPoint) = Series(0).Points.List
            If pts.Count = 0 Then Return
            Dim area As New Rectangle(40, 10, Math.Max(10, Width - 50), Math.Max(10, Height - 40))
            Dim max As Double = pts.Max(Function(p) p.YValues(0))
            If ChartAreas.Count > 0 AndAlso Not Double.IsNaN(ChartAreas(0).AxisY.Maximum) Then max = ChartAreas(0).AxisY.Maximum
            If max <= 0 Then max = 1
            Dim w As Single = area.Width / pts.Count
            Using font As Font = If(Series(0).Font Is Nothing, New Font(Me.Font, FontStyle.Regular), New Font(Series(0).Font, FontStyle.Regular))
                For i As Integer = 0 To pts.Count - 1
                    Dim h As Single = CSng(area.Height * pts(i).YValues(0) / max)
                    Dim r As New RectangleF(area.Left + i * w + w * 0.15F, area.Bottom - h, w * 0.7F, h)
                    e.Graphics.FillRectangle(Brushes.SteelBlue, r)
                    If Series(0).IsValueShownAsLabel Then
                        Using b As New SolidBrush(Series(0).LabelForeColor)
                            e.Graphics.DrawString(pts(i).YValues(0).ToString(), font, b, r.Left, r.Top - font.Height)
                        End Using
                    End If
                    e.Graphics.DrawString(pts(i).AxisLabel, font, Brushes.Black, r.Left, area.Bottom + 2)
                Next
            End Using
            e.Graphics.DrawRectangle(Pens.Gray, area)
        End Sub
    End Class

    ''' <summary>The parts of a chart that have a name.</summary>
    Public MustInherit Class ChartNamedElement
        Public Property Name As String = ""
    End Class

    ''' <summary>A list read by position or by name.</summary>
    Public Class NamedList(Of T As ChartNamedElement)
        Friend ReadOnly List As New List(Of T)

        Public Sub Add(ByVal item As T)
            List.Add(item)
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As T
            Get
                Return List(index)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal name As String) As T
            Get
                Dim found As T = List.FirstOrDefault(Function(x) String.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase))
                If found Is Nothing Then Throw New ArgumentException("A chart element with the name '" & name & "' could not be found.")
                Return found
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        Public Sub Clear()
            List.Clear()
        End Sub
    End Class

    Public Class SeriesCollection
        Inherits NamedList(Of Series)

        Public Overloads Function Add(ByVal name As String) As Series
            Dim s As New Series(name)
            Add(s)
            Return s
        End Function
    End Class

    Public Class ChartArea
        Inherits ChartNamedElement
        Public ReadOnly Property AxisX As New Axis
        Public ReadOnly Property AxisY As New Axis
        Public ReadOnly Property AxisX2 As New Axis
        Public ReadOnly Property AxisY2 As New Axis
        Public ReadOnly Property Position As New ElementPosition
        Public ReadOnly Property InnerPlotPosition As New ElementPosition
    End Class

    Public Class Axis
        Public Property Interval As Double
        Public Property Maximum As Double = Double.NaN
        Public Property IsLabelAutoFit As Boolean = True
        Public ReadOnly Property LabelStyle As New LabelStyle
        Public ReadOnly Property MajorGrid As New Grid
    End Class

    Public Class LabelStyle
        Public Property Font As Font
        Public Property Angle As Integer
    End Class

    Public Class Grid
        Public Property Enabled As Boolean = True
    End Class

    Public Class ElementPosition
        Public Property Auto As Boolean = True
        Public Property X As Single
        Public Property Y As Single
        Public Property Width As Single
        Public Property Height As Single
    End Class

    Public Class Legend
        Inherits ChartNamedElement
        Public Property Font As Font
        Public Property Alignment As StringAlignment
    End Class

    Public Class Series
        Inherits ChartNamedElement
        Private ReadOnly _custom As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

        Public Sub New()
        End Sub

        Public Sub New(ByVal name As String)
            Me.Name = name
        End Sub

        Public Property ChartArea As String = ""
        Public Property Legend As String = ""
        Public Property Font As Font
        Public Property IsValueShownAsLabel As Boolean
        Public Property LabelAngle As Integer
        Public Property LabelForeColor As Color = Color.Black
        Public ReadOnly Property SmartLabelStyle As New SmartLabelStyle
        Public ReadOnly Property Points As New DataPointCollection

        ''' <summary>A custom property (e.g. "BarLabelStyle").</summary>
        Default Public Property Item(ByVal name As String) As String
            Get
                Return If(_custom.ContainsKey(name), _custom(name), "")
            End Get
            Set(ByVal value As String)
                _custom(name) = value
            End Set
        End Property
    End Class

    Public Class SmartLabelStyle
        Public Property Enabled As Boolean = True
    End Class

    Public Class DataPoint
        Public Property XValue As Double
        Public Property YValues As Double()
        Public Property AxisLabel As String = ""
    End Class

    Public Class DataPointCollection
        Friend ReadOnly List As New List(Of DataPoint)

        ''' <summary>Adds a point; a text X becomes the point's axis label, as the chart does.</summary>
        Public Function AddXY(ByVal xValue As Object, ByVal yValue As Object) As Integer
            Dim p As New DataPoint With {.YValues = New Double() {Convert.ToDouble(yValue)}}
            If TypeOf xValue Is String Then
                p.AxisLabel = CStr(xValue) : p.XValue = List.Count + 1
            Else
                p.XValue = Convert.ToDouble(xValue)
            End If
            List.Add(p)
            Return List.Count - 1
        End Function

        Default Public ReadOnly Property Item(ByVal index As Integer) As DataPoint
            Get
                Return List(index)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property
    End Class
End Namespace
