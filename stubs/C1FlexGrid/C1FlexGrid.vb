' Stand-in for ComponentOne's C1FlexGrid (C1.Win.C1FlexGrid), written from the project's calls:
' the grid control itself: cells, cursor, binding to a DataTable/DataView, keys, mouse and editing.
' Drawing is in C1FlexGrid.Paint.vb, SaveExcel/PrintGrid in C1FlexGrid.Export.vb.
Imports System.ComponentModel

Namespace Global.C1.Win.C1FlexGrid

    Partial Public Class C1FlexGrid
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        ''' <summary>The designers wrap their settings in BeginInit/EndInit; nothing waits on them here.</summary>
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Friend ReadOnly RowList As New List(Of Row)
        Friend ReadOnly ColList As New List(Of Column)
        Private ReadOnly _rows As RowCollection
        Private ReadOnly _cols As ColumnCollection
        Private ReadOnly _styles As CellStyleCollection

        Private _row As Integer = -1
        Private _col As Integer = -1
        Private _rowSel As Integer = -1
        Private _colSel As Integer = -1

        Private _selectionMode As SelectionModeEnum = SelectionModeEnum.Default
        Private _focusRect As FocusRectEnum = FocusRectEnum.Light
        Private _allowEditing As Boolean = True
        Private _allowMerging As AllowMergingEnum = AllowMergingEnum.None
        Private _allowResizing As AllowResizingEnum = AllowResizingEnum.Columns
        Private _borderStyle As Util.BaseControls.BorderStyleEnum = Util.BaseControls.BorderStyleEnum.Fixed3D
        Private _showButtons As ShowButtonsEnum = ShowButtonsEnum.WithFocus
        Private _styleInfo As String = ""

        Private _dataSource As Object
        Private _view As DataView

        Public Event RowColChange As EventHandler
        Public Event EnterCell As EventHandler
        Public Event ChangeEdit As EventHandler

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.ResizeRedraw Or ControlStyles.Selectable Or ControlStyles.StandardClick Or
                     ControlStyles.StandardDoubleClick, True)
            _rows = New RowCollection(Me)
            _cols = New ColumnCollection(Me)
            _styles = New CellStyleCollection(Me)
            MyBase.BackColor = SystemColors.Window
            InitScrollBars()
            SetColCount(10)
            SetRowCount(50)
        End Sub

#Region "Structure"
        Public ReadOnly Property Rows() As RowCollection
            Get
                Return _rows
            End Get
        End Property

        Public ReadOnly Property Cols() As ColumnCollection
            Get
                Return _cols
            End Get
        End Property

        Public ReadOnly Property Styles() As CellStyleCollection
            Get
                Return _styles
            End Get
        End Property

        Friend Sub SetRowCount(ByVal n As Integer)
            If n < 0 Then n = 0
            EndEdit(True)
            While RowList.Count < n
                RowList.Add(New Row(Me))
            End While
            While RowList.Count > n
                RowList(RowList.Count - 1).Grid = Nothing
                RowList.RemoveAt(RowList.Count - 1)
            End While
            CursorCheck()
            LayoutChanged()
        End Sub

        Friend Sub SetColCount(ByVal n As Integer)
            If n < 0 Then n = 0
            EndEdit(True)
            While ColList.Count < n
                ColList.Add(New Column(Me))
            End While
            While ColList.Count > n
                Dim c As Column = ColList(ColList.Count - 1)
                For Each r As Row In RowList
                    r.Values.Remove(c) : r.CellStyles.Remove(c)
                Next
                c.Grid = Nothing
                ColList.RemoveAt(ColList.Count - 1)
            End While
            CursorCheck()
            LayoutChanged()
        End Sub

        Friend Sub RemoveRowAt(ByVal index As Integer)
            If index < 0 OrElse index >= RowList.Count Then Throw New ArgumentOutOfRangeException("index")
            EndEdit(True)
            RowList(index).Grid = Nothing
            RowList.RemoveAt(index)
            CursorCheck()
            LayoutChanged()
        End Sub

        Friend Function ColIndex(ByVal name As String) As Integer
            For i As Integer = 0 To ColList.Count - 1
                If String.Equals(ColList(i).Name, name, StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Return -1
        End Function

        ' Keeps the cursor inside the grid after rows or columns come and go. A row or column the cursor is on
        ' stays while it is still inside the grid, a fixed one too (the forms set Row = 0 and write the header
        ' while they add columns); one that fell off the end moves to the last data row/column (none: -1);
        ' with no cursor yet (-1) it goes to the first data row/column once there is one.
        Friend Sub CursorCheck()
            If _loading Then Return
            Dim r As Integer = KeptIndex(_row, RowList.Count, _rows.Fixed)
            Dim c As Integer = KeptIndex(_col, ColList.Count, _cols.Fixed)
            If _rowSel >= RowList.Count OrElse _rowSel < 0 Then _rowSel = r
            If _colSel >= ColList.Count OrElse _colSel < 0 Then _colSel = c
            If r <> _row OrElse c <> _col Then SetCursor(r, c)
        End Sub

        Private Shared Function KeptIndex(ByVal i As Integer, ByVal count As Integer, ByVal fixedCount As Integer) As Integer
            If i >= 0 AndAlso i < count Then Return i
            If i >= count Then i = count - 1 Else i = -1
            If i < fixedCount Then i = If(count > fixedCount, fixedCount, -1)
            Return i
        End Function

        ' "count,fixed columns,...,default width,Columns:" as the designers write it.
        Public Property ColumnInfo() As String
            Get
                Return ColList.Count & "," & _cols.Fixed & ",0,0,0," & _cols.DefaultSize & ",Columns:"
            End Get
            Set(ByVal value As String)
                If String.IsNullOrEmpty(value) Then Return
                Dim head As String = value
                Dim p As Integer = head.IndexOf("Columns:", StringComparison.OrdinalIgnoreCase)
                If p >= 0 Then head = head.Substring(0, p)
                Dim parts() As String = head.Split(","c)
                Dim n As Integer
                If parts.Length > 5 AndAlso Integer.TryParse(parts(5), n) AndAlso n > 0 Then _cols.DefaultSize = n
                If parts.Length > 1 AndAlso Integer.TryParse(parts(1), n) Then _cols.Fixed = n
                If parts.Length > 0 AndAlso Integer.TryParse(parts(0), n) Then SetColCount(n)
            End Set
        End Property

        ' The designers hand over a saved style description from the form's resources; it is kept as given.
        <Browsable(False)> Public Property StyleInfo() As String
            Get
                Return _styleInfo
            End Get
            Set(ByVal value As String)
                _styleInfo = If(value, "")
            End Set
        End Property
#End Region

#Region "Cells"
        Private Function CheckCell(ByVal row As Integer, ByVal col As Integer) As Boolean
            If row < 0 OrElse row >= RowList.Count Then Throw New ArgumentOutOfRangeException("row", "Row index " & row & " is out of range (0 to " & (RowList.Count - 1) & ").")
            If col < 0 OrElse col >= ColList.Count Then Throw New ArgumentOutOfRangeException("col", "Column index " & col & " is out of range (0 to " & (ColList.Count - 1) & ").")
            Return True
        End Function

        Default Public Property Item(ByVal row As Integer, ByVal col As Integer) As Object
            Get
                CheckCell(row, col)
                Dim r As Row = RowList(row), c As Column = ColList(col)
                If r.BoundRow IsNot Nothing AndAlso c.BoundColumn IsNot Nothing Then
                    If r.BoundRow.RowState = DataRowState.Deleted OrElse r.BoundRow.RowState = DataRowState.Detached Then Return Nothing
                    Dim v As Object = r.BoundRow(c.BoundColumn)
                    If TypeOf v Is DBNull Then Return Nothing
                    Return v
                End If
                Dim o As Object = Nothing
                r.Values.TryGetValue(c, o)
                Return o
            End Get
            Set(ByVal value As Object)
                CheckCell(row, col)
                Dim r As Row = RowList(row), c As Column = ColList(col)
                If r.BoundRow IsNot Nothing AndAlso c.BoundColumn IsNot Nothing Then
                    Dim v As Object = value
                    If v Is Nothing OrElse (c.BoundColumn.DataType IsNot GetType(String) AndAlso TypeOf v Is String AndAlso CStr(v).Trim() = "") Then v = DBNull.Value
                    _writing = True
                    Try
                        r.BoundRow(c.BoundColumn) = v
                    Finally
                        _writing = False
                    End Try
                Else
                    r.Values(c) = value
                End If
                InvalidateCell(row, col)
            End Set
        End Property

        Default Public Property Item(ByVal row As Integer, ByVal colName As String) As Object
            Get
                Return Item(row, NamedCol(colName))
            End Get
            Set(ByVal value As Object)
                Item(row, NamedCol(colName)) = value
            End Set
        End Property

        Private Function NamedCol(ByVal colName As String) As Integer
            Dim i As Integer = ColIndex(colName)
            If i < 0 Then Throw New ArgumentException("No column named '" & colName & "'.")
            Return i
        End Function

        Public Sub SetCellStyle(ByVal row As Integer, ByVal col As Integer, ByVal style As CellStyle)
            CheckCell(row, col)
            If style Is Nothing Then
                RowList(row).CellStyles.Remove(ColList(col))
            Else
                RowList(row).CellStyles(ColList(col)) = style
            End If
            InvalidateCell(row, col)
        End Sub

        ' Empties the cells (values and cell styles); rows and columns stay.
        Public Sub Clear()
            EndEdit(False)
            For Each r As Row In RowList
                r.Values.Clear()
                r.CellStyles.Clear()
            Next
            If _view IsNot Nothing Then
                For Each r As Row In RowList
                    If r.BoundRow IsNot Nothing Then
                        For Each c As Column In ColList
                            If c.BoundColumn IsNot Nothing AndAlso Not c.BoundColumn.ReadOnly Then
                                _writing = True
                                Try
                                    r.BoundRow(c.BoundColumn) = DBNull.Value
                                Catch ex As ArgumentException
                                Finally
                                    _writing = False
                                End Try
                            End If
                        Next
                    End If
                Next
            End If
            Invalidate()
        End Sub

        ' Adds a row at the end: the tab-separated items go into the columns from column 0 on.
        Public Sub AddItem(ByVal item As String)
            Dim n As Integer = RowList.Count
            SetRowCount(n + 1)
            Dim parts() As String = If(item, "").Split(ControlChars.Tab)
            For i As Integer = 0 To Math.Min(parts.Length, ColList.Count) - 1
                If parts(i) <> "" OrElse parts.Length > 1 Then RowList(n).Values(ColList(i)) = parts(i)
            Next
            InvalidateCell(n, -1)
        End Sub

        Public Sub RemoveItem(ByVal index As Integer)
            RemoveRowAt(index)
        End Sub

#End Region

#Region "Binding"
        Private _writing As Boolean
        Private _loading As Boolean

        ' A DataTable or DataView: row 0 (fixed) shows the column names, data rows start at Rows.Fixed,
        ' data columns start at Cols.Fixed.
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property DataSource() As Object
            Get
                Return _dataSource
            End Get
            Set(ByVal value As Object)
                EndEdit(False)
                If _view IsNot Nothing Then RemoveHandler _view.ListChanged, AddressOf ViewChanged
                _dataSource = value
                _view = Nothing
                If TypeOf value Is DataView Then
                    _view = DirectCast(value, DataView)
                ElseIf TypeOf value Is DataTable Then
                    _view = DirectCast(value, DataTable).DefaultView
                ElseIf TypeOf value Is DataSet AndAlso DirectCast(value, DataSet).Tables.Count > 0 Then
                    _view = DirectCast(value, DataSet).Tables(0).DefaultView
                ElseIf value IsNot Nothing Then
                    ' Only a DataView, a DataTable or the first table of a DataSet binds in this
                    ' stub. Any other non-null source, such as a BindingSource or a plain IList,
                    ' throws here, while C1FlexGrid binds to those as well.
                    Throw New ArgumentException("DataSource must be a DataTable or a DataView.")
                End If
                If _view Is Nothing Then
                    For Each c As Column In ColList
                        c.BoundColumn = Nothing
                    Next
                    SetRowCount(_rows.Fixed)
                    Return
                End If
                _loading = True
                Try
                ' Fresh data columns, so widths and visibility set for an earlier table do not linger.
                SetColCount(_cols.Fixed)
                For Each r As Row In RowList
                    r.Values.Clear() : r.CellStyles.Clear()
                Next
                For Each dc As DataColumn In _view.Table.Columns
                    Dim c As New Column(Me)
                    c.BoundColumn = dc
                    c.Name = dc.ColumnName
                    c.DataType = dc.DataType
                    ColList.Add(c)
                Next
                AddHandler _view.ListChanged, AddressOf ViewChanged
                LoadRows()
                Finally
                    _loading = False
                End Try
                _row = -1 : _col = -1
                CursorCheck()
                LayoutChanged()
            End Set
        End Property

        ' Bound, the grid's columns are Cols.Fixed unbound columns and then the data's columns, so data column k is
        ' grid column Cols.Fixed + k: Cols.Fixed set after binding adds or drops leading unbound columns (with
        ' Cols.Fixed = 0 column 0 is the first data column, as the forms index their bound grids).
        Friend Sub FixedColsChanged(ByVal n As Integer)
            If _view Is Nothing Then Return
            Dim lead As Integer = 0
            While lead < ColList.Count AndAlso ColList(lead).BoundColumn Is Nothing
                lead += 1
            End While
            If lead = n Then Return
            EndEdit(True)
            Dim delta As Integer = n - lead
            While lead > n
                Dim c As Column = ColList(0)
                For Each r As Row In RowList
                    r.Values.Remove(c) : r.CellStyles.Remove(c)
                Next
                c.Grid = Nothing
                ColList.RemoveAt(0)
                lead -= 1
            End While
            While lead < n
                ColList.Insert(0, New Column(Me))
                lead += 1
            End While
            ' The cursor and the scroll place stay on the same columns.
            If _col >= 0 Then _col = Math.Max(-1, _col + delta)
            If _colSel >= 0 Then _colSel = Math.Max(-1, _colSel + delta)
            _leftCol = Math.Max(0, _leftCol + delta)
        End Sub

        Private Sub LoadRows()
            Dim fixedRows As Integer = _rows.Fixed
            Dim was As Boolean = _loading
            _loading = True
            Try
                SetRowCount(fixedRows)
            Finally
                _loading = was
            End Try
            For Each drv As DataRowView In _view
                Dim r As New Row(Me)
                r.BoundRow = drv.Row
                RowList.Add(r)
            Next
            If fixedRows > 0 Then
                For i As Integer = _cols.Fixed To ColList.Count - 1
                    If ColList(i).BoundColumn IsNot Nothing Then RowList(0).Values(ColList(i)) = ColList(i).BoundColumn.ColumnName
                Next
            End If
        End Sub

        Private Sub ViewChanged(ByVal sender As Object, ByVal e As ListChangedEventArgs)
            If _writing OrElse e.ListChangedType = ListChangedType.ItemChanged Then
                Invalidate()
            ElseIf e.ListChangedType = ListChangedType.PropertyDescriptorAdded OrElse e.ListChangedType = ListChangedType.PropertyDescriptorDeleted OrElse e.ListChangedType = ListChangedType.PropertyDescriptorChanged Then
                DataSource = _dataSource
            Else
                LoadRows()
                CursorCheck()
                LayoutChanged()
            End If
        End Sub
#End Region

#Region "Cursor and selection"
        <Browsable(False)> Public Property Row() As Integer
            Get
                Return _row
            End Get
            Set(ByVal value As Integer)
                If value < -1 OrElse value >= RowList.Count Then Throw New ArgumentOutOfRangeException("Row", "Row " & value & " is out of range.")
                _rowSel = value
                SetCursor(value, _col)
                Invalidate()
            End Set
        End Property

        <Browsable(False)> Public Property Col() As Integer
            Get
                Return _col
            End Get
            Set(ByVal value As Integer)
                If value < -1 OrElse value >= ColList.Count Then Throw New ArgumentOutOfRangeException("Col", "Column " & value & " is out of range.")
                _colSel = value
                SetCursor(_row, value)
                Invalidate()
            End Set
        End Property

        <Browsable(False)> Public Property RowSel() As Integer
            Get
                Return _rowSel
            End Get
            Set(ByVal value As Integer)
                _rowSel = value : Invalidate()
            End Set
        End Property

        <Browsable(False)> Public Property ColSel() As Integer
            Get
                Return _colSel
            End Get
            Set(ByVal value As Integer)
                _colSel = value : Invalidate()
            End Set
        End Property

        ' Moves the cursor; a move raises RowColChange and EnterCell.
        Private Sub SetCursor(ByVal r As Integer, ByVal c As Integer)
            If r = _row AndAlso c = _col Then Return
            EndEdit(True)
            _row = r : _col = c
            If _rowSel < 0 OrElse _rowSel >= RowList.Count Then _rowSel = r
            If _colSel < 0 OrElse _colSel >= ColList.Count Then _colSel = c
            ShowCell(r, c)
            Invalidate()
            OnRowColChange(EventArgs.Empty)
            OnEnterCell(EventArgs.Empty)
        End Sub

        Protected Overridable Sub OnRowColChange(ByVal e As EventArgs)
            RaiseEvent RowColChange(Me, e)
        End Sub

        Protected Overridable Sub OnEnterCell(ByVal e As EventArgs)
            RaiseEvent EnterCell(Me, e)
        End Sub

        Protected Overridable Sub OnChangeEdit(ByVal e As EventArgs)
            RaiseEvent ChangeEdit(Me, e)
        End Sub

        Private Sub MoveTo(ByVal r As Integer, ByVal c As Integer, ByVal extend As Boolean)
            If RowList.Count <= _rows.Fixed OrElse ColList.Count <= _cols.Fixed Then Return
            r = Math.Max(_rows.Fixed, Math.Min(RowList.Count - 1, r))
            c = Math.Max(_cols.Fixed, Math.Min(ColList.Count - 1, c))
            If extend Then
                _rowSel = r : _colSel = c
                ShowCell(r, c)
                Invalidate()
            Else
                _rowSel = r : _colSel = c
                SetCursor(r, c)
                Invalidate()
            End If
        End Sub

        ' Next visible row/column from 'start' in direction 'dir' (stays put at the edge).
        Private Function NextRow(ByVal start As Integer, ByVal dir As Integer) As Integer
            Dim i As Integer = start + dir
            While i >= _rows.Fixed AndAlso i < RowList.Count
                If RowList(i).Visible Then Return i
                i += dir
            End While
            Return If(start < _rows.Fixed, FirstVisible(True), start)
        End Function

        Private Function NextCol(ByVal start As Integer, ByVal dir As Integer) As Integer
            Dim i As Integer = start + dir
            While i >= _cols.Fixed AndAlso i < ColList.Count
                If ColList(i).Visible Then Return i
                i += dir
            End While
            Return If(start < _cols.Fixed, FirstVisible(False), start)
        End Function

        Private Function FirstVisible(ByVal rows As Boolean) As Integer
            If rows Then
                For i As Integer = _rows.Fixed To RowList.Count - 1
                    If RowList(i).Visible Then Return i
                Next
                Return _rows.Fixed
            End If
            For i As Integer = _cols.Fixed To ColList.Count - 1
                If ColList(i).Visible Then Return i
            Next
            Return _cols.Fixed
        End Function

        Private Function LastVisible(ByVal rows As Boolean) As Integer
            If rows Then
                For i As Integer = RowList.Count - 1 To _rows.Fixed Step -1
                    If RowList(i).Visible Then Return i
                Next
                Return RowList.Count - 1
            End If
            For i As Integer = ColList.Count - 1 To _cols.Fixed Step -1
                If ColList(i).Visible Then Return i
            Next
            Return ColList.Count - 1
        End Function
#End Region

#Region "Settings"
        Public Property SelectionMode() As SelectionModeEnum
            Get
                Return _selectionMode
            End Get
            Set(ByVal value As SelectionModeEnum)
                _selectionMode = value : Invalidate()
            End Set
        End Property

        Public Property FocusRect() As FocusRectEnum
            Get
                Return _focusRect
            End Get
            Set(ByVal value As FocusRectEnum)
                _focusRect = value : Invalidate()
            End Set
        End Property

        Public Property AllowEditing() As Boolean
            Get
                Return _allowEditing
            End Get
            Set(ByVal value As Boolean)
                _allowEditing = value
                If Not value Then EndEdit(True)
            End Set
        End Property

        Public Property AllowMerging() As AllowMergingEnum
            Get
                Return _allowMerging
            End Get
            Set(ByVal value As AllowMergingEnum)
                _allowMerging = value : Invalidate()
            End Set
        End Property

        Public Property AllowResizing() As AllowResizingEnum
            Get
                Return _allowResizing
            End Get
            Set(ByVal value As AllowResizingEnum)
                ' Only the value is stored in this stub: ColEdgeAt lets just column edges be
                ' dragged, so Rows or Both give no row resizing, unlike C1FlexGrid, which lets row
                ' borders be dragged under those settings.
                _allowResizing = value
            End Set
        End Property

        Public Shadows Property BorderStyle() As Util.BaseControls.BorderStyleEnum
            Get
                Return _borderStyle
            End Get
            Set(ByVal value As Util.BaseControls.BorderStyleEnum)
                _borderStyle = value : LayoutChanged()
            End Set
        End Property

        Public Property ShowButtons() As ShowButtonsEnum
            Get
                Return _showButtons
            End Get
            Set(ByVal value As ShowButtonsEnum)
                _showButtons = value
            End Set
        End Property
#End Region

#Region "Keys"
        Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.Home, Keys.End, Keys.PageUp, Keys.PageDown, Keys.Enter, Keys.Escape
                    Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.Handled Then Return
            If RowList.Count <= _rows.Fixed OrElse ColList.Count <= _cols.Fixed Then Return
            Dim ext As Boolean = e.Shift AndAlso _selectionMode <> SelectionModeEnum.Cell
            Dim r As Integer = If(ext, _rowSel, _row), c As Integer = If(ext, _colSel, _col)
            Dim page As Integer = Math.Max(1, VisibleRowCount() - 1)
            Select Case e.KeyCode
                Case Keys.Up : r = NextRow(r, -1)
                Case Keys.Down : r = NextRow(r, 1)
                Case Keys.Left : c = NextCol(c, -1)
                Case Keys.Right : c = NextCol(c, 1)
                Case Keys.PageUp
                    For i As Integer = 1 To page : r = NextRow(r, -1) : Next
                Case Keys.PageDown
                    For i As Integer = 1 To page : r = NextRow(r, 1) : Next
                Case Keys.Home
                    If e.Control Then r = FirstVisible(True) Else c = FirstVisible(False)
                Case Keys.End
                    If e.Control Then r = LastVisible(True) Else c = LastVisible(False)
                Case Keys.F2
                    BeginEdit(Nothing) : e.Handled = True : Return
                Case Else
                    ' Enter is claimed in IsInputKey but does nothing here (F2 is the key that
                    ' opens the editor). C1FlexGrid's default KeyActionEnter instead moves the
                    ' cursor down on Enter.
                    Return
            End Select
            e.Handled = True
            MoveTo(r, c, ext)
        End Sub

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If e.Handled Then Return
            If e.KeyChar >= " "c Then
                If BeginEdit(e.KeyChar.ToString()) Then e.Handled = True
            End If
        End Sub
#End Region

#Region "Editing"
        Private _editor As Control
        Private _textEditor As TextBox
        Private _editRow As Integer = -1
        Private _editCol As Integer = -1
        Private _editorHome As Control
        Private _editorHomeBounds As Rectangle
        Private _editorHomeVisible As Boolean
        Private _ending As Boolean

        ' A column typed Boolean shows check boxes; a click or the space bar flips them.
        Friend Function IsCheckCell(ByVal r As Integer, ByVal c As Integer) As Boolean
            Return r >= _rows.Fixed AndAlso c >= 0 AndAlso c < ColList.Count AndAlso ColList(c).DataType Is GetType(Boolean)
        End Function

        Friend Shared Function IsChecked(ByVal v As Object) As Boolean
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return False
            If TypeOf v Is Boolean Then Return CBool(v)
            Dim t As String = v.ToString().Trim()
            Dim d As Double
            If Double.TryParse(t, d) Then Return d <> 0
            Return String.Equals(t, "True", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(t, "Y", StringComparison.OrdinalIgnoreCase)
        End Function

        Private Sub ToggleCheck(ByVal r As Integer, ByVal c As Integer)
            Item(r, c) = Not IsChecked(Item(r, c))
            OnChangeEdit(EventArgs.Empty)
        End Sub

        Private Function CanEdit(ByVal r As Integer, ByVal c As Integer) As Boolean
            If Not _allowEditing Then Return False
            If r < _rows.Fixed OrElse r >= RowList.Count OrElse c < _cols.Fixed OrElse c >= ColList.Count Then Return False
            Return RowList(r).AllowEditing AndAlso ColList(c).AllowEditing AndAlso RowList(r).Visible AndAlso ColList(c).Visible
        End Function

        ' Opens the editor on the cursor cell; 'first' (a typed key) replaces the text.
        Private Function BeginEdit(ByVal first As String) As Boolean
            ' Opening and closing the editor in this stub raises no BeforeEdit, StartEdit,
            ' ValidateEdit or AfterEdit, which C1FlexGrid raises around its editor. Only
            ' ChangeEdit fires here.
            If _editor IsNot Nothing Then Return False
            If Not CanEdit(_row, _col) Then Return False
            If IsCheckCell(_row, _col) Then
                If first = " " Then ToggleCheck(_row, _col) : Return True
                Return False
            End If
            ShowCell(_row, _col)
            Dim rc As Rectangle = CellRect(_row, _col)
            If rc.IsEmpty Then Return False
            _editRow = _row : _editCol = _col
            Dim custom As Control = ColList(_col).Editor
            If custom IsNot Nothing Then
                _editorHome = custom.Parent
                _editorHomeBounds = custom.Bounds
                _editorHomeVisible = custom.Visible
                Dim v As Object = Item(_row, _col)
                If TypeOf custom Is DateTimePicker Then
                    Dim d As Date
                    If TypeOf v Is Date Then
                        DirectCast(custom, DateTimePicker).Value = CDate(v)
                    ElseIf v IsNot Nothing AndAlso Date.TryParse(v.ToString(), d) Then
                        DirectCast(custom, DateTimePicker).Value = d
                    End If
                Else
                    custom.Text = If(v Is Nothing, "", v.ToString())
                End If
                Controls.Add(custom)
                custom.Bounds = New Rectangle(rc.X, rc.Y, Math.Max(rc.Width, 20), Math.Max(rc.Height, custom.Height))
                _editor = custom
            Else
                If _textEditor Is Nothing Then
                    _textEditor = New TextBox()
                    _textEditor.BorderStyle = System.Windows.Forms.BorderStyle.None
                    AddHandler _textEditor.TextChanged, AddressOf EditorTextChanged
                End If
                _textEditor.Font = CellFont(_row, _col)
                _textEditor.BackColor = CellBackColor(_row, _col, False)
                _textEditor.Text = If(first, GetDisplayText(_row, _col))
                _textEditor.Bounds = New Rectangle(rc.X + 1, rc.Y + 1, Math.Max(rc.Width - 2, 10), Math.Max(rc.Height - 2, 10))
                Controls.Add(_textEditor)
                _editor = _textEditor
            End If
            AddHandler _editor.KeyDown, AddressOf EditorKeyDown
            AddHandler _editor.Leave, AddressOf EditorLeave
            _editor.Visible = True
            _editor.BringToFront()
            _editor.Focus()
            If _editor Is _textEditor Then
                _textEditor.SelectionStart = _textEditor.Text.Length
                If first IsNot Nothing Then OnChangeEdit(EventArgs.Empty)
            End If
            Return True
        End Function

        Private Sub EditorTextChanged(ByVal sender As Object, ByVal e As EventArgs)
            If _editor Is _textEditor AndAlso _textEditor IsNot Nothing Then OnChangeEdit(EventArgs.Empty)
        End Sub

        Private Sub EditorKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            Select Case e.KeyCode
                Case Keys.Enter
                    e.Handled = True : e.SuppressKeyPress = True
                    EndEdit(True) : Focus()
                Case Keys.Escape
                    e.Handled = True : e.SuppressKeyPress = True
                    EndEdit(False) : Focus()
                Case Keys.Up, Keys.Down
                    If TypeOf sender Is TextBox Then
                        e.Handled = True
                        EndEdit(True) : Focus()
                        MoveTo(NextRow(_row, If(e.KeyCode = Keys.Up, -1, 1)), _col, False)
                    End If
            End Select
        End Sub

        Private Sub EditorLeave(ByVal sender As Object, ByVal e As EventArgs)
            EndEdit(True)
        End Sub

        ' Closes the editor; 'commit' puts its value into the cell.
        Friend Sub EndEdit(ByVal commit As Boolean)
            If _editor Is Nothing OrElse _ending Then Return
            _ending = True
            Try
                Dim ed As Control = _editor
                _editor = Nothing
                RemoveHandler ed.KeyDown, AddressOf EditorKeyDown
                RemoveHandler ed.Leave, AddressOf EditorLeave
                Dim r As Integer = _editRow, c As Integer = _editCol
                Dim hadFocus As Boolean = ed.ContainsFocus
                If ed Is _textEditor Then
                    Controls.Remove(ed)
                Else
                    Controls.Remove(ed)
                    If _editorHome IsNot Nothing Then _editorHome.Controls.Add(ed)
                    ed.Bounds = _editorHomeBounds
                    ed.Visible = _editorHomeVisible
                    _editorHome = Nothing
                End If
                If commit AndAlso r >= 0 AndAlso r < RowList.Count AndAlso c >= 0 AndAlso c < ColList.Count Then
                    Dim v As Object
                    If TypeOf ed Is DateTimePicker Then
                        v = DirectCast(ed, DateTimePicker).Value.Date
                    Else
                        v = ConvertForColumn(ed.Text, c)
                    End If
                    Item(r, c) = v
                End If
                If hadFocus Then Focus()
            Finally
                _ending = False
            End Try
            Invalidate()
        End Sub

        Private Function ConvertForColumn(ByVal text As String, ByVal c As Integer) As Object
            Dim t As Type = ColList(c).DataType
            If t Is Nothing OrElse t Is GetType(String) OrElse t Is GetType(Object) Then Return text
            If text.Trim() = "" Then Return Nothing
            Try
                Return Convert.ChangeType(text, t)
            Catch ex As FormatException
                Return text
            Catch ex As InvalidCastException
                Return text
            Catch ex As OverflowException
                Return text
            End Try
        End Function
#End Region

#Region "Mouse"
        Private _resizeCol As Integer = -1
        Private _resizeStartX As Integer
        Private _resizeStartW As Integer
        Private _dragging As Boolean

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            If Not ContainsFocus Then Focus()
            EndEdit(True)
            If e.Button = MouseButtons.Left Then
                Dim edge As Integer = ColEdgeAt(e.X, e.Y)
                If edge >= 0 Then
                    _resizeCol = edge : _resizeStartX = e.X : _resizeStartW = ColList(edge).WidthDisplay
                Else
                    Dim r As Integer, c As Integer
                    If HitTest(e.X, e.Y, r, c) Then
                        If r >= _rows.Fixed AndAlso c >= _cols.Fixed Then
                            MoveTo(r, c, (ModifierKeys And Keys.Shift) = Keys.Shift AndAlso _selectionMode <> SelectionModeEnum.Cell)
                            If r = _row AndAlso c = _col AndAlso IsCheckCell(r, c) AndAlso CanEdit(r, c) Then ToggleCheck(r, c)
                            _dragging = _selectionMode <> SelectionModeEnum.Cell
                        ElseIf r >= _rows.Fixed Then
                            MoveTo(r, _col, False)
                        ElseIf c >= _cols.Fixed AndAlso _row >= _rows.Fixed Then
                            MoveTo(_row, c, False)
                        End If
                    End If
                End If
            End If
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            If _resizeCol >= 0 Then
                ColList(_resizeCol).Width = Math.Max(1, _resizeStartW + e.X - _resizeStartX)
            ElseIf _dragging AndAlso e.Button = MouseButtons.Left Then
                Dim r As Integer, c As Integer
                If HitTest(e.X, e.Y, r, c) AndAlso r >= _rows.Fixed AndAlso c >= _cols.Fixed AndAlso (r <> _rowSel OrElse c <> _colSel) Then MoveTo(r, c, True)
            Else
                Cursor = If(ColEdgeAt(e.X, e.Y) >= 0, Cursors.VSplit, Cursors.Default)
            End If
            MyBase.OnMouseMove(e)
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            _resizeCol = -1
            _dragging = False
            MyBase.OnMouseUp(e)
        End Sub

        Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
            MyBase.OnDoubleClick(e)
            Dim p As Point = PointToClient(MousePosition)
            Dim r As Integer, c As Integer
            If HitTest(p.X, p.Y, r, c) AndAlso r = _row AndAlso c = _col Then BeginEdit(Nothing)
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            TopRow = TopRow - Math.Sign(e.Delta) * 3
        End Sub

        ' A column edge in a fixed row, where AllowResizing lets columns be dragged wider.
        Private Function ColEdgeAt(ByVal x As Integer, ByVal y As Integer) As Integer
            If _allowResizing <> AllowResizingEnum.Columns AndAlso _allowResizing <> AllowResizingEnum.Both Then Return -1
            Dim r As Integer, c As Integer
            If Not HitTest(x, y, r, c) OrElse r >= _rows.Fixed Then Return -1
            For Each cv As Integer In VisibleCols()
                Dim rc As Rectangle = CellRect(0, cv)
                If Math.Abs(x - rc.Right) <= 3 Then Return cv
            Next
            Return -1
        End Function
#End Region

    End Class

End Namespace
