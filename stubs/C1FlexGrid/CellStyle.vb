' Stand-in for ComponentOne's C1FlexGrid (C1.Win.C1FlexGrid), written from the project's calls:
' CellStyle (the look the forms give cells, rows and columns) and the grid's Styles collection.
Namespace Global.C1.Win.C1FlexGrid

    Public Class CellStyle
        Private _name As String
        Private _backColor As Color = Color.Empty
        Private _foreColor As Color = Color.Empty
        Private _font As Font
        Private _textAlign As TextAlignEnum = TextAlignEnum.GeneralCenter
        Private _textAlignSet As Boolean
        Private _wordWrap As Boolean
        Private _format As String = ""
        Friend Owner As C1FlexGrid

        Friend Sub New(ByVal name As String, ByVal owner As C1FlexGrid)
            _name = name
            Me.Owner = owner
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return _name
            End Get
        End Property

        Public Property BackColor() As Color
            Get
                ' An unset back color stays Color.Empty in this stub, unlike C1FlexGrid, where
                ' elements a style leaves undefined are inherited from its parent style.
                Return _backColor
            End Get
            Set(ByVal value As Color)
                _backColor = value : Changed()
            End Set
        End Property

        Public Property ForeColor() As Color
            Get
                Return _foreColor
            End Get
            Set(ByVal value As Color)
                _foreColor = value : Changed()
            End Set
        End Property

        ' A style without a font of its own shows the grid's Normal style's font, else the grid's font.
        Public Property Font() As Font
            Get
                If _font IsNot Nothing OrElse Owner Is Nothing Then Return _font
                Dim n As CellStyle = Owner.Styles.Normal
                If n IsNot Nothing AndAlso n IsNot Me AndAlso n.OwnFont IsNot Nothing Then Return n.OwnFont
                Return Owner.Font
            End Get
            Set(ByVal value As Font)
                _font = value : Changed()
            End Set
        End Property

        ' The font set on this style itself (Nothing: none), for the grid's own lookups.
        Friend ReadOnly Property OwnFont() As Font
            Get
                Return _font
            End Get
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

        Public Property WordWrap() As Boolean
            Get
                Return _wordWrap
            End Get
            Set(ByVal value As Boolean)
                _wordWrap = value : Changed()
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

        Private Sub Changed()
            If Owner IsNot Nothing Then Owner.Invalidate()
        End Sub
    End Class

    Public Class CellStyleCollection
        Private ReadOnly _owner As C1FlexGrid
        Private ReadOnly _list As New List(Of CellStyle)

        Friend Sub New(ByVal owner As C1FlexGrid)
            _owner = owner
            ' Only Normal, Fixed and Highlight are created here, while the real C1FlexGrid
            ' collection also starts with other built-in styles such as Alternate, Focus and
            ' Editor, so asking for those names gives Nothing in this stub.
            Add("Normal")
            Add("Fixed")
            Add("Highlight")
        End Sub

        ' Adding a name already there hands back that style (forms add "Yellow" on every fill).
        Public Function Add(ByVal name As String) As CellStyle
            Dim s As CellStyle = Find(name)
            If s IsNot Nothing Then Return s
            s = New CellStyle(name, _owner)
            _list.Add(s)
            Return s
        End Function

        Private Function Find(ByVal name As String) As CellStyle
            For Each s As CellStyle In _list
                If String.Equals(s.Name, name, StringComparison.OrdinalIgnoreCase) Then Return s
            Next
            Return Nothing
        End Function

        Default Public ReadOnly Property Item(ByVal name As String) As CellStyle
            Get
                Return Find(name)
            End Get
        End Property

        Friend ReadOnly Property Normal() As CellStyle
            Get
                Return Find("Normal")
            End Get
        End Property

        Friend ReadOnly Property Fixed() As CellStyle
            Get
                Return Find("Fixed")
            End Get
        End Property

        Friend ReadOnly Property Highlight() As CellStyle
            Get
                Return Find("Highlight")
            End Get
        End Property
    End Class

End Namespace
