' Stand-in for Microsoft.VisualBasic.PowerPacks (assembly Microsoft.VisualBasic.PowerPacks.Vs), which is not to be had here.
' Written from what the forms call (frmSKSUNMAIN, FrmDailyProduction designers): a ShapeContainer control that paints
' the LineShape and RectangleShape objects in its Shapes collection, and the FillStyle / FillGradientStyle enums.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Namespace Global.Microsoft.VisualBasic.PowerPacks

    ''' <summary>
    ''' Paints line and rectangle shapes inside a ShapeContainer, with far fewer members than the
    ''' PowerPacks library; FillStyle here has just Transparent and Solid, while the library's enum
    ''' also lists hatch patterns such as Cross and DiagonalCross.
    ''' </summary>
    Public Enum FillStyle
        Transparent = 0
        Solid = 1
    End Enum

    ''' <summary>
    ''' The library's FillGradientStyle also has a Central value, which this stub does not.
    ''' </summary>
    Public Enum FillGradientStyle
        None = 0
        Horizontal = 1
        Vertical = 2
    End Enum

    ''' <summary>A shape drawn by the ShapeContainer that holds it.</summary>
    Public MustInherit Class Shape
        Inherits System.ComponentModel.Component

        Private _visible As Boolean = True
        Private _borderColor As Color = SystemColors.WindowText
        Private _borderWidth As Integer = 1

        Public Property Name As String = ""

        Public Property Parent As ShapeContainer

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value : Invalidate()
            End Set
        End Property

        Public Property BorderColor As Color
            Get
                Return _borderColor
            End Get
            Set(value As Color)
                _borderColor = value : Invalidate()
            End Set
        End Property

        Public Property BorderWidth As Integer
            Get
                Return _borderWidth
            End Get
            Set(value As Integer)
                _borderWidth = value : Invalidate()
            End Set
        End Property

        Protected Sub Invalidate()
            If Parent IsNot Nothing Then Parent.Invalidate()
        End Sub

        ''' <summary>Draws the shape in its container's coordinates.</summary>
        Protected Friend MustOverride Sub Draw(g As Graphics)
    End Class

    Public Class LineShape
        Inherits Shape

        Private _x1, _y1, _x2, _y2 As Integer

        Public Property X1 As Integer
            Get
                Return _x1
            End Get
            Set(value As Integer)
                _x1 = value : Invalidate()
            End Set
        End Property

        Public Property Y1 As Integer
            Get
                Return _y1
            End Get
            Set(value As Integer)
                _y1 = value : Invalidate()
            End Set
        End Property

        Public Property X2 As Integer
            Get
                Return _x2
            End Get
            Set(value As Integer)
                _x2 = value : Invalidate()
            End Set
        End Property

        Public Property Y2 As Integer
            Get
                Return _y2
            End Get
            Set(value As Integer)
                _y2 = value : Invalidate()
            End Set
        End Property

        Protected Friend Overrides Sub Draw(g As Graphics)
            Using p As New Pen(BorderColor, Math.Max(1, BorderWidth))
                g.DrawLine(p, X1, Y1, X2, Y2)
            End Using
        End Sub
    End Class

    Public Class RectangleShape
        Inherits Shape

        Private _location As Point
        Private _size As New Size(75, 23)
        Private _cornerRadius As Integer
        Private _fillColor As Color = Color.Black
        Private _fillGradientColor As Color = Color.White
        Private _fillStyle As FillStyle = FillStyle.Transparent
        Private _fillGradientStyle As FillGradientStyle = FillGradientStyle.None

        Public Property Location As Point
            Get
                Return _location
            End Get
            Set(value As Point)
                _location = value : Invalidate()
            End Set
        End Property

        Public Property Size As Size
            Get
                Return _size
            End Get
            Set(value As Size)
                _size = value : Invalidate()
            End Set
        End Property

        Public Property CornerRadius As Integer
            Get
                Return _cornerRadius
            End Get
            Set(value As Integer)
                _cornerRadius = Math.Max(0, value) : Invalidate()
            End Set
        End Property

        Public Property FillColor As Color
            Get
                Return _fillColor
            End Get
            Set(value As Color)
                _fillColor = value : Invalidate()
            End Set
        End Property

        Public Property FillGradientColor As Color
            Get
                Return _fillGradientColor
            End Get
            Set(value As Color)
                _fillGradientColor = value : Invalidate()
            End Set
        End Property

        Public Property FillStyle As FillStyle
            Get
                Return _fillStyle
            End Get
            Set(value As FillStyle)
                _fillStyle = value : Invalidate()
            End Set
        End Property

        Public Property FillGradientStyle As FillGradientStyle
            Get
                Return _fillGradientStyle
            End Get
            Set(value As FillGradientStyle)
                _fillGradientStyle = value : Invalidate()
            End Set
        End Property

        Private Function Outline(r As Rectangle) As GraphicsPath
            Dim path As New GraphicsPath()
            Dim d As Integer = Math.Min(_cornerRadius * 2, Math.Min(r.Width, r.Height))
            If d <= 0 Then
                path.AddRectangle(r)
            Else
                path.AddArc(r.X, r.Y, d, d, 180, 90)
                path.AddArc(r.Right - d, r.Y, d, d, 270, 90)
                path.AddArc(r.Right - d, r.Bottom - d, d, d, 0, 90)
                path.AddArc(r.X, r.Bottom - d, d, d, 90, 90)
                path.CloseFigure()
            End If
            Return path
        End Function

        Protected Friend Overrides Sub Draw(g As Graphics)
            Dim r As New Rectangle(_location, _size)
            If r.Width <= 0 OrElse r.Height <= 0 Then Exit Sub
            Using path As GraphicsPath = Outline(r)
                If _fillStyle = FillStyle.Solid Then
                    If _fillGradientStyle = FillGradientStyle.None Then
                        Using b As New SolidBrush(_fillColor)
                            g.FillPath(b, path)
                        End Using
                    Else
                        Dim mode As LinearGradientMode = If(_fillGradientStyle = FillGradientStyle.Vertical, LinearGradientMode.Vertical, LinearGradientMode.Horizontal)
                        Using b As New LinearGradientBrush(r, _fillColor, _fillGradientColor, mode)
                            g.FillPath(b, path)
                        End Using
                    End If
                End If
                Using p As New Pen(BorderColor, Math.Max(1, BorderWidth))
                    g.DrawPath(p, path)
                End Using
            End Using
        End Sub
    End Class

    ''' <summary>The shapes of one container, drawn in the order they were added.</summary>
    Public Class ShapeCollection
        Inherits System.Collections.ObjectModel.Collection(Of Shape)

        Private ReadOnly _owner As ShapeContainer

        Public Sub New(owner As ShapeContainer)
            _owner = owner
        End Sub

        Public Sub AddRange(shapes As Shape())
            For Each s As Shape In shapes
                Add(s)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As Shape)
            MyBase.InsertItem(index, item)
            item.Parent = _owner
            _owner.Invalidate()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Me(index).Parent = Nothing
            MyBase.RemoveItem(index)
            _owner.Invalidate()
        End Sub
    End Class

    ''' <summary>A transparent control that paints its shapes over its parent's background.</summary>
    Public Class ShapeContainer
        Inherits Control

        Private ReadOnly _shapes As ShapeCollection

        Public Sub New()
            SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.ResizeRedraw, True)
            BackColor = Color.Transparent
            TabStop = False
            _shapes = New ShapeCollection(Me)
        End Sub

        Public ReadOnly Property Shapes As ShapeCollection
            Get
                Return _shapes
            End Get
        End Property

        ''' <summary>
        ''' Shapes here are only painted; the library's shapes also raise click and mouse events,
        ''' and nothing here raises them.
        ''' </summary>
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
            For Each s As Shape In _shapes
                If s.Visible Then s.Draw(e.Graphics)
            Next
        End Sub
    End Class

End Namespace
