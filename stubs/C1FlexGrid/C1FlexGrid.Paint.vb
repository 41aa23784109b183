' Stand-in for ComponentOne's C1FlexGrid (C1.Win.C1FlexGrid), written from the project's calls:
' layout, scrolling, drawing of the cells (fixed rows/columns, styles, merging, selection) and AutoSize*.
Namespace Global.C1.Win.C1FlexGrid

    Partial Public Class C1FlexGrid

        Private _vs As VScrollBar
        Private _hs As HScrollBar
        Private _topRow As Integer = 1
        Private _leftCol As Integer = 1
        Private _syncing As Boolean

        Private Sub InitScrollBars()
            _vs = New VScrollBar() With {.Visible = False, .TabStop = False}
            _hs = New HScrollBar() With {.Visible = False, .TabStop = False}
            AddHandler _vs.ValueChanged, Sub() If Not _syncing Then TopRow = _vs.Value
            AddHandler _hs.ValueChanged, Sub() If Not _syncing Then LeftCol = _hs.Value
            Controls.Add(_vs)
            Controls.Add(_hs)
        End Sub

        ' The first scrollable row shown.
        <System.ComponentModel.Browsable(False)> Public Property TopRow() As Integer
            Get
                Return _topRow
            End Get
            Set(ByVal value As Integer)
                value = Math.Max(_rows.Fixed, Math.Min(value, Math.Max(_rows.Fixed, RowList.Count - 1)))
                If value = _topRow Then Return
                EndEdit(True)
                _topRow = value
                SyncScrollBars()
                Invalidate()
            End Set
        End Property

        Friend Property LeftCol() As Integer
            Get
                Return _leftCol
            End Get
            Set(ByVal value As Integer)
                value = Math.Max(_cols.Fixed, Math.Min(value, Math.Max(_cols.Fixed, ColList.Count - 1)))
                If value = _leftCol Then Return
                EndEdit(True)
                _leftCol = value
                SyncScrollBars()
                Invalidate()
            End Set
        End Property

        Friend Sub LayoutChanged()
            If _vs Is Nothing Then Return
            If _topRow < _rows.Fixed OrElse _topRow >= RowList.Count Then _topRow = Math.Max(_rows.Fixed, Math.Min(_topRow, RowList.Count - 1))
            If _leftCol < _cols.Fixed OrElse _leftCol >= ColList.Count Then _leftCol = Math.Max(_cols.Fixed, Math.Min(_leftCol, ColList.Count - 1))
            SyncScrollBars()
            Invalidate()
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            LayoutChanged()
        End Sub

        Private ReadOnly Property Inset() As Integer
            Get
                Return If(_borderStyle = Util.BaseControls.BorderStyleEnum.None, 0, 1)
            End Get
        End Property

        Private Function FixedWidth() As Integer
            Dim w As Integer = 0
            For i As Integer = 0 To Math.Min(_cols.Fixed, ColList.Count) - 1
                w += ColList(i).WidthDisplay
            Next
            Return w
        End Function

        Private Function FixedHeight() As Integer
            Dim h As Integer = 0
            For i As Integer = 0 To Math.Min(_rows.Fixed, RowList.Count) - 1
                h += RowList(i).HeightDisplay
            Next
            Return h
        End Function

        ' The area the cells may use (inside the border, beside the scroll bars).
        Private Function CellArea() As Rectangle
            Dim b As Integer = Inset
            Dim w As Integer = ClientSize.Width - 2 * b - If(_vs.Visible, _vs.Width, 0)
            Dim h As Integer = ClientSize.Height - 2 * b - If(_hs.Visible, _hs.Height, 0)
            Return New Rectangle(b, b, Math.Max(0, w), Math.Max(0, h))
        End Function

        Private Sub SyncScrollBars()
            If _vs Is Nothing Then Return
            _syncing = True
            Try
                Dim b As Integer = Inset
                Dim totalW As Integer = 0, totalH As Integer = 0
                For Each c As Column In ColList : totalW += c.WidthDisplay : Next
                For Each r As Row In RowList : totalH += r.HeightDisplay : Next
                Dim availW As Integer = ClientSize.Width - 2 * b, availH As Integer = ClientSize.Height - 2 * b
                Dim needV As Boolean = totalH > availH
                Dim needH As Boolean = totalW > availW - If(needV, SystemInformation.VerticalScrollBarWidth, 0)
                If needH AndAlso Not needV Then needV = totalH > availH - SystemInformation.HorizontalScrollBarHeight
                _vs.Visible = needV AndAlso RowList.Count > _rows.Fixed
                _hs.Visible = needH AndAlso ColList.Count > _cols.Fixed
                If _vs.Visible Then
                    _vs.SetBounds(ClientSize.Width - b - _vs.Width, b, _vs.Width, availH - If(_hs.Visible, _hs.Height, 0))
                    _vs.Minimum = _rows.Fixed
                    _vs.Maximum = Math.Max(_rows.Fixed, RowList.Count - 1)
                    _vs.LargeChange = Math.Max(1, VisibleRowCount())
                    _vs.SmallChange = 1
                    _vs.Value = Math.Max(_vs.Minimum, Math.Min(_topRow, _vs.Maximum))
                ElseIf _topRow <> _rows.Fixed AndAlso RowList.Count > 0 Then
                    _topRow = Math.Max(_rows.Fixed, Math.Min(_rows.Fixed, RowList.Count - 1))
                End If
                If _hs.Visible Then
                    _hs.SetBounds(b, ClientSize.Height - b - _hs.Height, availW - If(_vs.Visible, _vs.Width, 0), _hs.Height)
                    _hs.Minimum = _cols.Fixed
                    _hs.Maximum = Math.Max(_cols.Fixed, ColList.Count - 1)
                    _hs.LargeChange = 1
                    _hs.SmallChange = 1
                    _hs.Value = Math.Max(_hs.Minimum, Math.Min(_leftCol, _hs.Maximum))
                ElseIf _leftCol <> _cols.Fixed AndAlso ColList.Count > 0 Then
                    _leftCol = Math.Max(_cols.Fixed, Math.Min(_cols.Fixed, ColList.Count - 1))
                End If
            Finally
                _syncing = False
            End Try
        End Sub

        Private Function VisibleRowCount() As Integer
            Dim area As Rectangle = CellArea()
            Dim h As Integer = area.Height - FixedHeight(), n As Integer = 0
            Dim i As Integer = _topRow
            While i < RowList.Count AndAlso h > 0
                h -= RowList(i).HeightDisplay
                If RowList(i).Visible Then n += 1
                i += 1
            End While
            Return Math.Max(1, n)
        End Function

        ' Left edge of column c on screen (scrolled columns left of LeftCol get negative places).
        Private Function ColLeft(ByVal c As Integer) As Integer
            Dim x As Integer = CellArea().X
            If c < _cols.Fixed Then
                For i As Integer = 0 To c - 1 : x += ColList(i).WidthDisplay : Next
                Return x
            End If
            x += FixedWidth()
            If c >= _leftCol Then
                For i As Integer = _leftCol To c - 1 : x += ColList(i).WidthDisplay : Next
            Else
                For i As Integer = c To _leftCol - 1 : x -= ColList(i).WidthDisplay : Next
            End If
            Return x
        End Function

        Private Function RowTop(ByVal r As Integer) As Integer
            Dim y As Integer = CellArea().Y
            If r < _rows.Fixed Then
                For i As Integer = 0 To r - 1 : y += RowList(i).HeightDisplay : Next
                Return y
            End If
            y += FixedHeight()
            If r >= _topRow Then
                For i As Integer = _topRow To r - 1 : y += RowList(i).HeightDisplay : Next
            Else
                For i As Integer = r To _topRow - 1 : y -= RowList(i).HeightDisplay : Next
            End If
            Return y
        End Function

        ' The cell's rectangle on screen, or Empty when it is scrolled away or hidden.
        Friend Function CellRect(ByVal r As Integer, ByVal c As Integer) As Rectangle
            If r < 0 OrElse r >= RowList.Count OrElse c < 0 OrElse c >= ColList.Count Then Return Rectangle.Empty
            If Not RowList(r).Visible OrElse Not ColList(c).Visible Then Return Rectangle.Empty
            If r >= _rows.Fixed AndAlso r < _topRow Then Return Rectangle.Empty
            If c >= _cols.Fixed AndAlso c < _leftCol Then Return Rectangle.Empty
            Dim rc As New Rectangle(ColLeft(c), RowTop(r), ColList(c).WidthDisplay, RowList(r).HeightDisplay)
            Dim area As Rectangle = CellArea()
            If rc.X >= area.Right OrElse rc.Y >= area.Bottom Then Return Rectangle.Empty
            Return rc
        End Function

        Private Function VisibleRows() As List(Of Integer)
            Dim l As New List(Of Integer)
            Dim area As Rectangle = CellArea()
            For i As Integer = 0 To Math.Min(_rows.Fixed, RowList.Count) - 1
                If RowList(i).Visible Then l.Add(i)
            Next
            Dim y As Integer = area.Y + FixedHeight()
            Dim r As Integer = _topRow
            While r < RowList.Count AndAlso y < area.Bottom
                If RowList(r).Visible Then l.Add(r)
                y += RowList(r).HeightDisplay
                r += 1
            End While
            Return l
        End Function

        Private Function VisibleCols() As List(Of Integer)
            Dim l As New List(Of Integer)
            Dim area As Rectangle = CellArea()
            For i As Integer = 0 To Math.Min(_cols.Fixed, ColList.Count) - 1
                If ColList(i).Visible AndAlso ColList(i).WidthDisplay > 0 Then l.Add(i)
            Next
            Dim x As Integer = area.X + FixedWidth()
            Dim c As Integer = _leftCol
            While c < ColList.Count AndAlso x < area.Right
                If ColList(c).Visible AndAlso ColList(c).WidthDisplay > 0 Then l.Add(c)
                x += ColList(c).WidthDisplay
                c += 1
            End While
            Return l
        End Function

        Friend Function HitTest(ByVal x As Integer, ByVal y As Integer, ByRef row As Integer, ByRef col As Integer) As Boolean
            row = -1 : col = -1
            For Each r As Integer In VisibleRows()
                Dim t As Integer = RowTop(r)
                If y >= t AndAlso y < t + RowList(r).HeightDisplay Then row = r : Exit For
            Next
            For Each c As Integer In VisibleCols()
                Dim l As Integer = ColLeft(c)
                If x >= l AndAlso x < l + ColList(c).WidthDisplay Then col = c : Exit For
            Next
            Return row >= 0 AndAlso col >= 0
        End Function

        ' Scrolls so that the cell is in view.
        Friend Sub ShowCell(ByVal r As Integer, ByVal c As Integer)
            If _vs Is Nothing Then Return
            Dim area As Rectangle = CellArea()
            If r >= _rows.Fixed AndAlso r < RowList.Count Then
                If r < _topRow Then
                    _topRow = r
                Else
                    Dim avail As Integer = area.Height - FixedHeight()
                    Dim h As Integer = 0
                    For i As Integer = _topRow To r : h += RowList(i).HeightDisplay : Next
                    While h > avail AndAlso _topRow < r
                        h -= RowList(_topRow).HeightDisplay
                        _topRow += 1
                    End While
                End If
            End If
            If c >= _cols.Fixed AndAlso c < ColList.Count Then
                If c < _leftCol Then
                    _leftCol = c
                Else
                    Dim avail As Integer = area.Width - FixedWidth()
                    Dim w As Integer = 0
                    For i As Integer = _leftCol To c : w += ColList(i).WidthDisplay : Next
                    While w > avail AndAlso _leftCol < c
                        w -= ColList(_leftCol).WidthDisplay
                        _leftCol += 1
                    End While
                End If
            End If
            SyncScrollBars()
        End Sub

        Friend Sub InvalidateCell(ByVal r As Integer, ByVal c As Integer)
            Invalidate()
        End Sub

#Region "Look of a cell"
        ' Cell style, then row style, then column style.
        Private Function StyleChain(ByVal r As Integer, ByVal c As Integer) As List(Of CellStyle)
            Dim l As New List(Of CellStyle)(4)
            Dim s As CellStyle = Nothing
            If RowList(r).CellStyles.TryGetValue(ColList(c), s) Then l.Add(s)
            If RowList(r).Style IsNot Nothing Then l.Add(RowList(r).Style)
            If ColList(c).Style IsNot Nothing Then l.Add(ColList(c).Style)
            Return l
        End Function

        Private Function IsFixed(ByVal r As Integer, ByVal c As Integer) As Boolean
            Return r < _rows.Fixed OrElse c < _cols.Fixed
        End Function

        Friend Function CellFont(ByVal r As Integer, ByVal c As Integer) As Font
            For Each s As CellStyle In StyleChain(r, c)
                If s.OwnFont IsNot Nothing Then Return s.OwnFont
            Next
            Dim baseStyle As CellStyle = If(IsFixed(r, c), _styles.Fixed, _styles.Normal)
            If baseStyle.OwnFont IsNot Nothing Then Return baseStyle.OwnFont
            If _styles.Normal.OwnFont IsNot Nothing Then Return _styles.Normal.OwnFont
            Return Font
        End Function

        Friend Function CellBackColor(ByVal r As Integer, ByVal c As Integer, ByVal selected As Boolean) As Color
            If selected Then Return If(_styles.Highlight.BackColor.IsEmpty, SystemColors.Highlight, _styles.Highlight.BackColor)
            For Each s As CellStyle In StyleChain(r, c)
                If Not s.BackColor.IsEmpty Then Return s.BackColor
            Next
            If IsFixed(r, c) Then Return If(_styles.Fixed.BackColor.IsEmpty, SystemColors.Control, _styles.Fixed.BackColor)
            Return If(_styles.Normal.BackColor.IsEmpty, BackColor, _styles.Normal.BackColor)
        End Function

        ' The grid draws cell text through GDI, where a colour's alpha plays no part: a fore colour of alpha 0 (as the
        ' converted designers' FromArgb(0, 0, 0, 8) inherited from a container) shows as its colour, not invisible.
        Private Function CellForeColor(ByVal r As Integer, ByVal c As Integer, ByVal selected As Boolean) As Color
            Return Color.FromArgb(255, StyleForeColor(r, c, selected))
        End Function

        Private Function StyleForeColor(ByVal r As Integer, ByVal c As Integer, ByVal selected As Boolean) As Color
            If selected Then Return If(_styles.Highlight.ForeColor.IsEmpty, SystemColors.HighlightText, _styles.Highlight.ForeColor)
            For Each s As CellStyle In StyleChain(r, c)
                If Not s.ForeColor.IsEmpty Then Return s.ForeColor
            Next
            If IsFixed(r, c) AndAlso Not _styles.Fixed.ForeColor.IsEmpty Then Return _styles.Fixed.ForeColor
            If Not _styles.Normal.ForeColor.IsEmpty Then Return _styles.Normal.ForeColor
            Return ForeColor
        End Function

        Private Function CellWrap(ByVal r As Integer, ByVal c As Integer) As Boolean
            For Each s As CellStyle In StyleChain(r, c)
                If s.WordWrap Then Return True
            Next
            Return If(IsFixed(r, c), _styles.Fixed.WordWrap, _styles.Normal.WordWrap)
        End Function

        Private Function CellAlign(ByVal r As Integer, ByVal c As Integer) As TextAlignEnum
            For Each s As CellStyle In StyleChain(r, c)
                If s.TextAlignSet Then Return s.TextAlign
            Next
            If RowList(r).TextAlignSet Then Return RowList(r).TextAlign
            If ColList(c).TextAlignSet AndAlso r >= _rows.Fixed Then Return ColList(c).TextAlign
            Return TextAlignEnum.GeneralCenter
        End Function

        ' The text a cell shows: its value through the column's (or style's) Format.
        Friend Function GetDisplayText(ByVal r As Integer, ByVal c As Integer) As String
            Dim v As Object = Item(r, c)
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return ""
            Dim fmt As String = ""
            If r >= _rows.Fixed Then
                For Each s As CellStyle In StyleChain(r, c)
                    If s.Format <> "" Then fmt = s.Format : Exit For
                Next
                If fmt = "" Then fmt = ColList(c).Format
            End If
            If fmt <> "" AndAlso TypeOf v Is IFormattable Then
                Try
                    Return DirectCast(v, IFormattable).ToString(fmt, Nothing)
                Catch ex As FormatException
                End Try
            End If
            If TypeOf v Is Date Then
                Dim d As Date = CDate(v)
                If d.TimeOfDay = TimeSpan.Zero Then Return d.ToShortDateString()
                Return d.ToString()
            End If
            Return v.ToString()
        End Function

        Private Shared Function IsNumber(ByVal v As Object) As Boolean
            Return TypeOf v Is Integer OrElse TypeOf v Is Double OrElse TypeOf v Is Decimal OrElse TypeOf v Is Single OrElse
                   TypeOf v Is Long OrElse TypeOf v Is Short OrElse TypeOf v Is Byte
        End Function

        Private Function IsSelected(ByVal r As Integer, ByVal c As Integer) As Boolean
            If _row < _rows.Fixed OrElse r < _rows.Fixed OrElse c < _cols.Fixed Then Return False
            Dim r1 As Integer = Math.Min(_row, _rowSel), r2 As Integer = Math.Max(_row, _rowSel)
            Dim c1 As Integer = Math.Min(_col, _colSel), c2 As Integer = Math.Max(_col, _colSel)
            Select Case _selectionMode
                Case SelectionModeEnum.Row
                    Return r >= r1 AndAlso r <= r2
                Case SelectionModeEnum.Column
                    Return c >= c1 AndAlso c <= c2
                Case SelectionModeEnum.Cell
                    Return r = _row AndAlso c = _col AndAlso _focusRect = FocusRectEnum.None
                Case Else
                    If r = _row AndAlso c = _col Then Return _focusRect = FocusRectEnum.None
                    Return r >= r1 AndAlso r <= r2 AndAlso c >= c1 AndAlso c <= c2
            End Select
        End Function

        ' The block of cells merged with (r, c): along the row when the row allows merging,
        ' else down the column when the column does; neighbours merge when they show the same text.
        Private Function MergedRange(ByVal r As Integer, ByVal c As Integer, ByRef r1 As Integer, ByRef c1 As Integer, ByRef r2 As Integer, ByRef c2 As Integer) As Boolean
            r1 = r : r2 = r : c1 = c : c2 = c
            ' Every AllowMerging mode other than None is treated alike here, by comparing display
            ' text along the row or down the column. In the library the modes differ: FixedOnly
            ' merges only fixed cells, and Spill lets long text run into empty neighbouring cells
            ' instead of merging equal ones.
            If _allowMerging = AllowMergingEnum.None Then Return False
            Dim t As String = GetDisplayText(r, c)
            If t = "" Then Return False
            If RowList(r).AllowMerging Then
                Dim lo As Integer = If(c < _cols.Fixed, 0, _cols.Fixed), hi As Integer = If(c < _cols.Fixed, _cols.Fixed - 1, ColList.Count - 1)
                While c1 - 1 >= lo AndAlso ColList(c1 - 1).Visible AndAlso GetDisplayText(r, c1 - 1) = t : c1 -= 1 : End While
                While c2 + 1 <= hi AndAlso ColList(c2 + 1).Visible AndAlso GetDisplayText(r, c2 + 1) = t : c2 += 1 : End While
            ElseIf ColList(c).AllowMerging Then
                Dim lo As Integer = If(r < _rows.Fixed, 0, _rows.Fixed), hi As Integer = If(r < _rows.Fixed, _rows.Fixed - 1, RowList.Count - 1)
                While r1 - 1 >= lo AndAlso RowList(r1 - 1).Visible AndAlso GetDisplayText(r1 - 1, c) = t : r1 -= 1 : End While
                While r2 + 1 <= hi AndAlso RowList(r2 + 1).Visible AndAlso GetDisplayText(r2 + 1, c) = t : r2 += 1 : End While
            End If
            Return r1 <> r2 OrElse c1 <> c2
        End Function

        Friend Shared Function MakeFormat(ByVal align As TextAlignEnum, ByVal numeric As Boolean, ByVal wrap As Boolean) As StringFormat
            Dim sf As New StringFormat()
            Dim h As Integer = CInt(align) \ 3, v As Integer = CInt(align) Mod 3
            If h = 3 Then h = If(numeric, 2, 0)
            sf.Alignment = If(h = 0, StringAlignment.Near, If(h = 1, StringAlignment.Center, StringAlignment.Far))
            sf.LineAlignment = If(v = 0, StringAlignment.Near, If(v = 1, StringAlignment.Center, StringAlignment.Far))
            sf.Trimming = StringTrimming.EllipsisCharacter
            If Not wrap Then sf.FormatFlags = StringFormatFlags.NoWrap
            Return sf
        End Function
#End Region

#Region "Drawing"
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            g.Clear(BackColor)
            Dim area As Rectangle = CellArea()
            Dim fw As Integer = FixedWidth(), fh As Integer = FixedHeight()
            Dim rows As List(Of Integer) = VisibleRows(), cols As List(Of Integer) = VisibleCols()
            Dim done As New HashSet(Of String)
            For Each r As Integer In rows
                For Each c As Integer In cols
                    ' The part of the control this cell's region may draw in.
                    Dim clipX As Integer = If(c < _cols.Fixed, area.X, area.X + fw)
                    Dim clipY As Integer = If(r < _rows.Fixed, area.Y, area.Y + fh)
                    Dim clip As New Rectangle(clipX, clipY, area.Right - clipX, area.Bottom - clipY)
                    Dim r1, c1, r2, c2 As Integer
                    Dim rc As Rectangle
                    If MergedRange(r, c, r1, c1, r2, c2) Then
                        Dim key As String = r1 & "," & c1 & "," & r2 & "," & c2
                        If done.Contains(key) Then Continue For
                        done.Add(key)
                        Dim x1 As Integer = ColLeft(c1), y1 As Integer = RowTop(r1)
                        rc = New Rectangle(x1, y1, ColLeft(c2) + ColList(c2).WidthDisplay - x1, RowTop(r2) + RowList(r2).HeightDisplay - y1)
                    Else
                        rc = New Rectangle(ColLeft(c), RowTop(r), ColList(c).WidthDisplay, RowList(r).HeightDisplay)
                    End If
                    g.SetClip(clip)
                    DrawCell(g, r, c, rc)
                    g.ResetClip()
                Next
            Next
            If _borderStyle <> Util.BaseControls.BorderStyleEnum.None Then
                Using p As New Pen(SystemColors.ControlDark)
                    g.DrawRectangle(p, 0, 0, ClientSize.Width - 1, ClientSize.Height - 1)
                End Using
            End If
            MyBase.OnPaint(e)
        End Sub

        Private Sub DrawCell(ByVal g As Graphics, ByVal r As Integer, ByVal c As Integer, ByVal rc As Rectangle)
            Dim sel As Boolean = IsSelected(r, c)
            Dim fixedCell As Boolean = IsFixed(r, c)
            Using b As New SolidBrush(CellBackColor(r, c, sel))
                g.FillRectangle(b, rc)
            End Using
            Using p As New Pen(If(fixedCell, SystemColors.ControlDark, Color.LightGray))
                g.DrawLine(p, rc.Right - 1, rc.Top, rc.Right - 1, rc.Bottom - 1)
                g.DrawLine(p, rc.Left, rc.Bottom - 1, rc.Right - 1, rc.Bottom - 1)
            End Using
            Dim text As String = GetDisplayText(r, c)
            If IsCheckCell(r, c) Then
                Dim sz As Integer = Math.Min(13, Math.Min(rc.Width, rc.Height) - 2)
                If sz > 4 Then ControlPaint.DrawCheckBox(g, rc.X + (rc.Width - sz) \ 2, rc.Y + (rc.Height - sz) \ 2, sz, sz,
                                                   If(IsChecked(Item(r, c)), ButtonState.Checked Or ButtonState.Flat, ButtonState.Flat))
            ElseIf text <> "" Then
                Using sf As StringFormat = MakeFormat(CellAlign(r, c), IsNumber(Item(r, c)), CellWrap(r, c))
                    Using b As New SolidBrush(CellForeColor(r, c, sel))
                        Dim tr As New RectangleF(rc.X + 2, rc.Y + 1, Math.Max(0, rc.Width - 5), Math.Max(0, rc.Height - 2))
                        g.DrawString(text, CellFont(r, c), b, tr, sf)
                    End Using
                End Using
            End If
            If r = _row AndAlso c = _col AndAlso _focusRect <> FocusRectEnum.None AndAlso Focused AndAlso _selectionMode <> SelectionModeEnum.Row Then
                Dim fr As New Rectangle(rc.X, rc.Y, rc.Width - 2, rc.Height - 2)
                If _focusRect = FocusRectEnum.Solid Then
                    Using p As New Pen(ForeColor)
                        g.DrawRectangle(p, fr)
                    End Using
                Else
                    ControlPaint.DrawFocusRectangle(g, fr)
                End If
            End If
        End Sub

        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            MyBase.OnGotFocus(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
            MyBase.OnLostFocus(e)
            Invalidate()
        End Sub
#End Region

#Region "AutoSize"
        Private Function MeasureCell(ByVal g As Graphics, ByVal r As Integer, ByVal c As Integer, ByVal wrapWidth As Integer) As Size
            Dim t As String = GetDisplayText(r, c)
            If t = "" Then Return Size.Empty
            Dim f As Font = CellFont(r, c)
            Dim s As SizeF
            If wrapWidth > 0 AndAlso CellWrap(r, c) Then
                s = g.MeasureString(t, f, Math.Max(1, wrapWidth - 5))
            Else
                s = g.MeasureString(t, f)
            End If
            Return New Size(CInt(Math.Ceiling(s.Width)) + 6, CInt(Math.Ceiling(s.Height)) + 3)
        End Function

        Public Sub AutoSizeCol(ByVal col As Integer)
            If col < 0 OrElse col >= ColList.Count Then Throw New ArgumentOutOfRangeException("col")
            Using g As Graphics = CreateGraphics()
                Dim w As Integer = 0
                For r As Integer = 0 To RowList.Count - 1
                    If RowList(r).Visible Then w = Math.Max(w, MeasureCell(g, r, col, 0).Width)
                Next
                If w > 0 Then ColList(col).Width = w
            End Using
        End Sub

        Public Sub AutoSizeCols()
            For c As Integer = 0 To ColList.Count - 1
                If ColList(c).Visible Then AutoSizeCol(c)
            Next
        End Sub

        Public Sub AutoSizeRows()
            Using g As Graphics = CreateGraphics()
                For r As Integer = 0 To RowList.Count - 1
                    Dim h As Integer = 0
                    For c As Integer = 0 To ColList.Count - 1
                        If ColList(c).Visible Then h = Math.Max(h, MeasureCell(g, r, c, ColList(c).WidthDisplay).Height)
                    Next
                    RowList(r).Height = If(h > 0, Math.Max(h, _rows.DefaultSize), -1)
                Next
            End Using
        End Sub
#End Region

    End Class

End Namespace
