' Stand-in for ComponentOne's C1FlexGrid (C1.Win.C1FlexGrid), written from the project's calls:
' the grid's rows and columns (Row, Column) and their collections (Rows, Cols).
Namespace Global.C1.Win.C1FlexGrid

    ' What rows and columns share: visibility, alignment, merging, editing, style.
    Public MustInherit Class RowCol
        Friend Grid As C1FlexGrid
        Private _visible As Boolean = True
        Private _allowMerging As Boolean
        Private _allowEditing As Boolean = True
        Private _textAlign As TextAlignEnum = TextAlignEnum.GeneralCenter
        Private _textAlignSet As Boolean
        Private _style As CellStyle

        Public Property Visible() As Boolean
            Get
                Return _visible
            End Get
            Set(ByVal value As Boolean)
                _visible = value : Changed()
            End Set
        End Property

        Public Property AllowMerging() As Boolean
            Get
                Return _allowMerging
            End Get
            Set(ByVal value As Boolean)
                _allowMerging = value : Changed()
            End Set
        End Property

        Public Property AllowEditing() As Boolean
            Get
                Return _allowEditing
            End Get
            Set(ByVal value As Boolean)
                _allowEditing = value
            End Set
        End Property

        Public Property TextAlign() As TextAlignEnum
            Get
                Return _textAlign
            End Get
            Set(ByVal value As TextAlignEnum)
                _textAlign = value : _textAlignSet = True : Changed()
            End Set
        End Property

        Friend ReadOnly Property TextAlignSet() As Boolean
            Get
                Return _textAlignSet
            End Get
        End Property

        Public Property Style() As CellStyle
            Get
                Return _style
            End Get
            Set(ByVal value As CellStyle)
                _style = value : Changed()
            End Set
        End Property

        Public MustOverride ReadOnly Property Index() As Integer

        Friend Sub Changed()
            If Grid IsNot Nothing Then Grid.LayoutChanged()
        End Sub
    End Class

    Public Class Row
        Inherits RowCol
        Private _height As Integer = -1
        Friend ReadOnly Values As New Dictionary(Of Column, Object)
        Friend ReadOnly CellStyles As New Dictionary(Of Column, CellStyle)
        Friend BoundRow As DataRow

        Friend Sub New(ByVal grid As C1FlexGrid)
            Me.Grid = grid
        End Sub

        Public Overrides ReadOnly Property Index() As Integer
            Get
                If Grid Is Nothing Then Return -1
                Return Grid.RowList.IndexOf(Me)
            End Get
        End Property

        ' -1 means the grid's Rows.DefaultSize.
        Public Property Height() As Integer
            Get
                Return _height
            End Get
            Set(ByVal value As Integer)
                _height = value : Changed()
            End Set
        End Property

        Public Property HeightDisplay() As Integer
            Get
                If Not Visible Then Return 0
                If _height < 0 Then Return If(Grid Is Nothing, 20, Grid.Rows.DefaultSize)
                Return _height
            End Get
            Set(ByVal value As Integer)
                Height = value
            End Set
        End Property
    End Class

    Public Class Column
        Inherits RowCol
        Private _width As Integer = -1
        Private _name As String = ""
        Private _dataType As Type
        Private _format As String = ""
        Private _imageAlign As ImageAlignEnum = ImageAlignEnum.CenterCenter
        Private _editor As Control
        Friend BoundColumn As DataColumn

        Friend Sub New(ByVal grid As C1FlexGrid)
            Me.Grid = grid
        End Sub

        Public Overrides ReadOnly Property Index() As Integer
            Get
                If Grid Is Nothing Then Return -1
                Return Grid.ColList.IndexOf(Me)
            End Get
        End Property

        ' -1 means the grid's Cols.DefaultSize.
        Public Property Width() As Integer
            Get
                Return _width
            End Get
            Set(ByVal value As Integer)
                _width = value : Changed()
            End Set
        End Property

        ''' <summary>
        ''' WidthDisplay is Friend in this stub, so code outside this assembly cannot read it,
        ''' unlike C1FlexGrid, where Column.WidthDisplay is public, as Row.HeightDisplay is here.
        ''' </summary>
        Friend Property WidthDisplay() As Integer
            Get
                If Not Visible Then Return 0
                If _width < 0 Then Return If(Grid Is Nothing, 75, Grid.Cols.DefaultSize)
                Return _width
            End Get
            Set(ByVal value As Integer)
                Width = value
            End Set
        End Property

        Public Property Name() As String
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                _name = If(value, "")
            End Set
        End Property

        ' The text of the column in the first fixed row.
        Public Property Caption() As String
            Get
                If Grid Is Nothing OrElse Grid.Rows.Count = 0 Then Return ""
                Dim v As Object = Grid.Item(0, Index)
                Return If(v Is Nothing, "", v.ToString())
            End Get
            Set(ByVal value As String)
                If Grid IsNot Nothing AndAlso Grid.Rows.Count > 0 Then Grid.Item(0, Index) = value
            End Set
        End Property

        Public Property DataType() As Type
            Get
                Return _dataType
            End Get
            Set(ByVal value As Type)
                _dataType = value
            End Set
        End Property

        Public Property Format() As String
            Get
                Return _format
            End Get
            Set(ByVal value As String)
                _format = If(value, "") : Changed()
            End Set
        End Property

        Public Property ImageAlign() As ImageAlignEnum
            Get
                Return _imageAlign
            End Get
            Set(ByVal value As ImageAlignEnum)
                _imageAlign = value
            End Set
        End Property

        ' A control the column edits with instead of the grid's own TextBox.
        Public Property Editor() As Control
            Get
                Return _editor
            End Get
            Set(ByVal value As Control)
                _editor = value
            End Set
        End Property
    End Class

    Public Class RowCollection
        Private ReadOnly _grid As C1FlexGrid
        Private _fixed As Integer = 1
        Private _defaultSize As Integer = 20

        Friend Sub New(ByVal grid As C1FlexGrid)
            _grid = grid
        End Sub

        ' Setting Count adds empty rows at the end or drops rows from the end.
        Public Property Count() As Integer
            Get
                Return _grid.RowList.Count
            End Get
            Set(ByVal value As Integer)
                _grid.SetRowCount(value)
            End Set
        End Property

        Public Property Fixed() As Integer
            Get
                Return _fixed
            End Get
            Set(ByVal value As Integer)
                If value < 0 Then value = 0
                _fixed = value
                If Count < value Then Count = value
                _grid.CursorCheck()
                _grid.LayoutChanged()
            End Set
        End Property

        Public Property DefaultSize() As Integer
            Get
                Return _defaultSize
            End Get
            Set(ByVal value As Integer)
                _defaultSize = value
                _grid.LayoutChanged()
            End Set
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As Row
            Get
                Return _grid.RowList(index)
            End Get
        End Property

        Public Sub Remove(ByVal index As Integer)
            _grid.RemoveRowAt(index)
        End Sub
    End Class

    Public Class ColumnCollection
        Private ReadOnly _grid As C1FlexGrid
        Private _fixed As Integer = 1
        Private _defaultSize As Integer = 75

        Friend Sub New(ByVal grid As C1FlexGrid)
            _grid = grid
        End Sub

        Public Property Count() As Integer
            Get
                Return _grid.ColList.Count
            End Get
            Set(ByVal value As Integer)
                _grid.SetColCount(value)
            End Set
        End Property

        Public Property Fixed() As Integer
            Get
                Return _fixed
            End Get
            Set(ByVal value As Integer)
                If value < 0 Then value = 0
                _fixed = value
                _grid.FixedColsChanged(value)
                If Count < value Then Count = value
                _grid.CursorCheck()
                _grid.LayoutChanged()
            End Set
        End Property

        Public Property DefaultSize() As Integer
            Get
                Return _defaultSize
            End Get
            Set(ByVal value As Integer)
                _defaultSize = value
                _grid.LayoutChanged()
            End Set
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As Column
            Get
                Return _grid.ColList(index)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal name As String) As Column
            Get
                Dim i As Integer = _grid.ColIndex(name)
                If i < 0 Then Throw New ArgumentException("No column named '" & name & "'.")
                Return _grid.ColList(i)
            End Get
        End Property

    End Class

End Namespace
