' Stand-in for Excel.Application, the host program the forms start with CreateObject("Excel.Application") and drive late
' bound. Mono's CreateObject finds a class by its ProgId in the dlls beside the program, so this library only has to be
' copied there (a ProjectReference of the program does that).
' Written from what the forms call on the object they make: Workbooks.Add / Workbooks.Open(file), Visible,
' SheetsInNewWorkbook, Worksheets(n or name).Select, Worksheets.Add, Cells(r, c).Value, .EntireRow.Font.Bold,
' .Interior.ColorIndex, .Borders.Weight, .Select, Columns(n).AutoFit / .Delete, ActiveWindow.FreezePanes,
' ActiveCell.Worksheet.SaveAs(path).
' What the code puts in is kept in memory and written as a SpreadsheetML 2003 workbook (XML that spreadsheet programs
' open) when the code saves it (SaveAs), or, when it makes the application visible with unsaved work, to
' <temp folder>/<workbook name>.xml. A workbook opened from a file is the file itself: it is already on disk.
Imports System.Collections.Generic
Imports System.Globalization
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Xml

Namespace Global.Excel

    <ProgId("Excel.Application")>
    Public Class Application

        Private ReadOnly _workbooks As Workbooks
        Private _visible As Boolean
        Private _window As Window

        Public Sub New()
            _workbooks = New Workbooks(Me)
        End Sub

        ''' <summary>Sheets a workbook made by Workbooks.Add starts with.</summary>
        Public Property SheetsInNewWorkbook As Integer = 3

        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return _workbooks
            End Get
        End Property

        Friend Property ActiveWorkbook As Workbook

        Friend ReadOnly Property ActiveSheet As Worksheet
            Get
                Return RequireWorkbook().ActiveSheet
            End Get
        End Property

        Private Function RequireWorkbook() As Workbook
            If ActiveWorkbook Is Nothing Then Throw New COMException("No workbook is open.")
            Return ActiveWorkbook
        End Function

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return RequireWorkbook().Worksheets
            End Get
        End Property

        Public ReadOnly Property Cells As Range
            Get
                Return ActiveSheet.Cells
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return ActiveSheet.Columns
            End Get
        End Property

        Public ReadOnly Property ActiveCell As Range
            Get
                Dim s As Worksheet = ActiveSheet
                Return New Range(s, RangeKind.Cell, s.ActiveRow, s.ActiveCol)
            End Get
        End Property

        Public ReadOnly Property ActiveWindow As Window
            Get
                RequireWorkbook()
                If _window Is Nothing Then _window = New Window(Me)
                Return _window
            End Get
        End Property

        ''' <summary>Showing the application shows its workbooks: each one with unsaved work is written out.</summary>
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                If value Then
                    For Each wb As Workbook In _workbooks.List
                        If Not wb.Saved Then wb.WriteTo(Path.Combine(Path.GetTempPath(), wb.Name & ".xml"))
                    Next
                End If
            End Set
        End Property

    End Class

    Public Class Workbooks
        Private ReadOnly _app As Application
        Friend ReadOnly List As New List(Of Workbook)
        Private _made As Integer

        Friend Sub New(app As Application)
            _app = app
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        ''' <summary>A new workbook (Book1, Book2 ...) with SheetsInNewWorkbook sheets; it becomes the active one.</summary>
        Public Function Add() As Workbook
            _made += 1
            Dim wb As New Workbook(_app, "Book" & _made, "")
            ' Excel refuses to set SheetsInNewWorkbook below 1, but this stub stores any value and
            ' still makes at least one sheet here.
            For i As Integer = 1 To Math.Max(1, _app.SheetsInNewWorkbook)
                wb.Worksheets.AddLast()
            Next
            wb.Saved = True
            List.Add(wb)
            _app.ActiveWorkbook = wb
            Return wb
        End Function

        ''' <summary>Opens a workbook file (as written by the program just before); it becomes the active one.</summary>
        Public Function Open(ByVal Filename As String) As Workbook
            If Not File.Exists(Filename) AndAlso Not File.Exists(Filename.Replace("\"c, Path.DirectorySeparatorChar)) Then
                Throw New COMException("'" & Filename & "' could not be found.")
            End If
            Dim wb As New Workbook(_app, Path.GetFileName(Filename.Replace("\"c, "/"c)), Filename)
            ' Excel loads the file's sheets and cells. This stub reads nothing from the file, so
            ' the opened workbook holds one empty sheet, and reading its cells gives nothing back.
            wb.Worksheets.AddLast()
            wb.Saved = True
            List.Add(wb)
            _app.ActiveWorkbook = wb
            Return wb
        End Function
    End Class

    Public Class Workbook
        Private ReadOnly _app As Application
        Private ReadOnly _sheets As Sheets
        Friend ActiveSheet As Worksheet
        Friend SheetsMade As Integer

        Friend Sub New(app As Application, name As String, fullName As String)
            _app = app
            Me.Name = name
            Me.FullName = fullName
            _sheets = New Sheets(Me)
        End Sub

        Public ReadOnly Property Name As String
        Public ReadOnly Property FullName As String

        ''' <summary>False when something was put in since the last save.</summary>
        Public Property Saved As Boolean

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return _sheets
            End Get
        End Property

        Public Sub SaveAs(ByVal Filename As String)
            ' Excel chooses the saved format from its FileFormat argument or its default. This
            ' stub always writes SpreadsheetML 2003 XML, whatever the file name's extension.
            WriteTo(Filename)
            _FullName = Filename
            _Name = Path.GetFileName(Filename.Replace("\"c, "/"c))
            Saved = True
        End Sub

        ''' <summary>Writes the workbook as SpreadsheetML 2003.</summary>
        Friend Sub WriteTo(ByVal fileName As String)
            Dim styles As New List(Of String)   ' style keys, index+1 = style number
            Dim settings As New XmlWriterSettings With {.Indent = True, .Encoding = New System.Text.UTF8Encoding(False)}
            Dim ss As String = "urn:schemas-microsoft-com:office:spreadsheet"
            ' Styles first: collect every cell's style.
            For Each sh As Worksheet In _sheets.List
                For Each kv As KeyValuePair(Of Long, Object) In sh.CellValues
                    Dim k As String = sh.StyleKey(Worksheet.RowOf(kv.Key), Worksheet.ColOf(kv.Key), kv.Value)
                    If k <> "" AndAlso Not styles.Contains(k) Then styles.Add(k)
                Next
                For Each key As Long In sh.CellStyles.Keys
                    Dim k As String = sh.StyleKey(Worksheet.RowOf(key), Worksheet.ColOf(key), sh.ValueAt(Worksheet.RowOf(key), Worksheet.ColOf(key)))
                    If k <> "" AndAlso Not styles.Contains(k) Then styles.Add(k)
                Next
            Next
            Using w As XmlWriter = XmlWriter.Create(fileName, settings)
                w.WriteStartDocument()
                w.WriteProcessingInstruction("mso-application", "progid=""Excel.Sheet""")
                w.WriteStartElement("", "Workbook", ss)
                w.WriteAttributeString("xmlns", "o", Nothing, "urn:schemas-microsoft-com:office:office")
                w.WriteAttributeString("xmlns", "x", Nothing, "urn:schemas-microsoft-com:office:excel")
                w.WriteAttributeString("xmlns", "ss", Nothing, ss)
                w.WriteStartElement("", "Styles", ss)
                For i As Integer = 0 To styles.Count - 1
                    Worksheet.WriteStyle(w, ss, "s" & (i + 1), styles(i))
                Next
                w.WriteEndElement()
                For Each sh As Worksheet In _sheets.List
                    sh.WriteTo(w, ss, styles)
                Next
                w.WriteEndElement()
                w.WriteEndDocument()
            End Using
        End Sub
    End Class

    ''' <summary>A workbook's worksheets, by 1-based number or by name.</summary>
    Public Class Sheets
        Private ReadOnly _wb As Workbook
        Friend ReadOnly List As New List(Of Worksheet)

        Friend Sub New(wb As Workbook)
            _wb = wb
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Object) As Worksheet
            Get
                If TypeOf Index Is String Then
                    For Each s As Worksheet In List
                        If String.Equals(s.Name, CStr(Index), StringComparison.OrdinalIgnoreCase) Then Return s
                    Next
                    Throw New COMException("Subscript out of range")
                End If
                Dim i As Integer = CInt(Index)
                If i < 1 Or i > List.Count Then Throw New COMException("Subscript out of range")
                Return List(i - 1)
            End Get
        End Property

        Private Function NewSheet() As Worksheet
            _wb.SheetsMade += 1
            Return New Worksheet(_wb, "Sheet" & _wb.SheetsMade)
        End Function

        Friend Sub AddLast()
            Dim s As Worksheet = NewSheet()
            List.Add(s)
            If _wb.ActiveSheet Is Nothing Then _wb.ActiveSheet = s
        End Sub

        ''' <summary>A new sheet before the active one; it becomes the active sheet.</summary>
        Public Function Add() As Worksheet
            Dim s As Worksheet = NewSheet()
            Dim at As Integer = If(_wb.ActiveSheet Is Nothing, 0, List.IndexOf(_wb.ActiveSheet))
            List.Insert(Math.Max(0, at), s)
            _wb.ActiveSheet = s
            _wb.Saved = False
            Return s
        End Function
    End Class

    Friend Enum RangeKind
        AllCells
        AllColumns
        Cell
        EntireRow
        Column
    End Enum

    Friend Class CellStyle
        Public Bold As Boolean
        Public ColorIndex As Integer
        Public BorderWeight As Integer
    End Class

    Public Class Worksheet
        Private ReadOnly _wb As Workbook
        Friend ReadOnly CellValues As New SortedDictionary(Of Long, Object)
        Friend ReadOnly CellStyles As New Dictionary(Of Long, CellStyle)
        Friend ReadOnly RowStyles As New Dictionary(Of Integer, CellStyle)
        Friend ReadOnly ColumnWidths As New SortedDictionary(Of Integer, Double)
        Friend ActiveRow As Integer = 1
        Friend ActiveCol As Integer = 1
        Friend FrozenRow As Integer = 0
        Friend FrozenCol As Integer = 0

        Friend Sub New(wb As Workbook, name As String)
            _wb = wb
            Me.Name = name
        End Sub

        Public Property Name As String

        Friend ReadOnly Property Workbook As Workbook
            Get
                Return _wb
            End Get
        End Property

        Friend Shared Function Key(r As Integer, c As Integer) As Long
            Return CLng(r) * 100000L + c
        End Function
        Friend Shared Function RowOf(k As Long) As Integer
            Return CInt(k \ 100000L)
        End Function
        Friend Shared Function ColOf(k As Long) As Integer
            Return CInt(k Mod 100000L)
        End Function

        Friend Function ValueAt(r As Integer, c As Integer) As Object
            Dim v As Object = Nothing
            CellValues.TryGetValue(Key(r, c), v)
            Return v
        End Function

        Friend Sub SetValue(r As Integer, c As Integer, v As Object)
            If v Is Nothing OrElse TypeOf v Is DBNull OrElse (TypeOf v Is String AndAlso CStr(v) = "") Then
                CellValues.Remove(Key(r, c))
            Else
                CellValues(Key(r, c)) = v
            End If
            _wb.Saved = False
        End Sub

        Friend Function CellStyleOf(r As Integer, c As Integer) As CellStyle
            Dim s As CellStyle = Nothing
            If Not CellStyles.TryGetValue(Key(r, c), s) Then
                s = New CellStyle()
                CellStyles(Key(r, c)) = s
            End If
            _wb.Saved = False
            Return s
        End Function

        Friend Function RowStyleOf(r As Integer) As CellStyle
            Dim s As CellStyle = Nothing
            If Not RowStyles.TryGetValue(r, s) Then
                s = New CellStyle()
                RowStyles(r) = s
            End If
            _wb.Saved = False
            Return s
        End Function

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, RangeKind.AllCells, 0, 0)
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return New Range(Me, RangeKind.AllColumns, 0, 0)
            End Get
        End Property

        Public Sub [Select]()
            _wb.ActiveSheet = Me
        End Sub

        ''' <summary>Saves the workbook the sheet is in.</summary>
        Public Sub SaveAs(ByVal Filename As String)
            _wb.SaveAs(Filename)
        End Sub

        Friend Sub DeleteColumn(c As Integer)
            Dim moved As New SortedDictionary(Of Long, Object)
            For Each kv As KeyValuePair(Of Long, Object) In CellValues
                Dim cc As Integer = ColOf(kv.Key)
                If cc < c Then moved(kv.Key) = kv.Value Else If cc > c Then moved(Key(RowOf(kv.Key), cc - 1)) = kv.Value
            Next
            CellValues.Clear()
            For Each kv As KeyValuePair(Of Long, Object) In moved
                CellValues(kv.Key) = kv.Value
            Next
            Dim movedStyles As New Dictionary(Of Long, CellStyle)
            For Each kv As KeyValuePair(Of Long, CellStyle) In CellStyles
                Dim cc As Integer = ColOf(kv.Key)
                If cc < c Then movedStyles(kv.Key) = kv.Value Else If cc > c Then movedStyles(Key(RowOf(kv.Key), cc - 1)) = kv.Value
            Next
            CellStyles.Clear()
            For Each kv As KeyValuePair(Of Long, CellStyle) In movedStyles
                CellStyles(kv.Key) = kv.Value
            Next
            Dim widths As New SortedDictionary(Of Integer, Double)
            For Each kv As KeyValuePair(Of Integer, Double) In ColumnWidths
                If kv.Key < c Then widths(kv.Key) = kv.Value Else If kv.Key > c Then widths(kv.Key - 1) = kv.Value
            Next
            ColumnWidths.Clear()
            For Each kv As KeyValuePair(Of Integer, Double) In widths
                ColumnWidths(kv.Key) = kv.Value
            Next
            _wb.Saved = False
        End Sub

        ''' <summary>Width (points) that fits the longest text in the column.</summary>
        Friend Sub AutoFitColumn(c As Integer)
            Dim longest As Integer = 0
            For Each kv As KeyValuePair(Of Long, Object) In CellValues
                If ColOf(kv.Key) = c Then longest = Math.Max(longest, Text(kv.Value).Length)
            Next
            ' Excel measures the rendered text in the column's font. This stub estimates the width
            ' from the character count alone, so wide or narrow glyphs are not accounted for.
            If longest = 0 Then ColumnWidths.Remove(c) Else ColumnWidths(c) = Math.Round(longest * 5.5 + 6, 1)
            _wb.Saved = False
        End Sub

        Private Shared Function Text(v As Object) As String
            If TypeOf v Is Date Then Return CDate(v).ToString("dd/MM/yyyy")
            Return Convert.ToString(v, CultureInfo.InvariantCulture)
        End Function

        Private Shared Function IsNumber(v As Object) As Boolean
            Select Case Type.GetTypeCode(v.GetType())
                Case TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.UInt16, TypeCode.Int32, TypeCode.UInt32,
                     TypeCode.Int64, TypeCode.UInt64, TypeCode.Single, TypeCode.Double, TypeCode.Decimal
                    Return True
            End Select
            Return False
        End Function

        ''' <summary>"bold|color|border|date" for a cell, "" for a cell with no style.</summary>
        Friend Function StyleKey(r As Integer, c As Integer, v As Object) As String
            Dim bold As Boolean = False, color As Integer = 0, border As Integer = 0
            Dim rs As CellStyle = Nothing
            If RowStyles.TryGetValue(r, rs) Then bold = rs.Bold : color = rs.ColorIndex : border = rs.BorderWeight
            Dim cs As CellStyle = Nothing
            If CellStyles.TryGetValue(Key(r, c), cs) Then
                bold = bold Or cs.Bold
                If cs.ColorIndex <> 0 Then color = cs.ColorIndex
                If cs.BorderWeight <> 0 Then border = cs.BorderWeight
            End If
            Dim isDate As Boolean = TypeOf v Is Date
            If Not bold AndAlso color = 0 AndAlso border = 0 AndAlso Not isDate Then Return ""
            Return If(bold, "1", "0") & "|" & color & "|" & border & "|" & If(isDate, "1", "0")
        End Function

        ' Excel's default palette, the first 16 colour indexes.
        Private Shared ReadOnly Palette As String() = {"#000000", "#FFFFFF", "#FF0000", "#00FF00", "#0000FF", "#FFFF00",
            "#FF00FF", "#00FFFF", "#800000", "#008000", "#000080", "#808000", "#800080", "#008080", "#C0C0C0", "#808080"}

        Friend Shared Sub WriteStyle(w As XmlWriter, ss As String, id As String, styleKey As String)
            Dim p As String() = styleKey.Split("|"c)
            w.WriteStartElement("", "Style", ss)
            w.WriteAttributeString("ss", "ID", ss, id)
            If p(3) = "1" Then
                w.WriteStartElement("", "NumberFormat", ss) : w.WriteAttributeString("ss", "Format", ss, "dd/mm/yyyy") : w.WriteEndElement()
            End If
            If p(0) = "1" Then
                w.WriteStartElement("", "Font", ss) : w.WriteAttributeString("ss", "Bold", ss, "1") : w.WriteEndElement()
            End If
            Dim ci As Integer = CInt(p(1))
            ' Excel's default palette has 56 colour indexes. This stub writes a fill only for the
            ' first 16; a higher index is stored but leaves the saved cell unfilled.
            If ci >= 1 AndAlso ci <= Palette.Length Then
                w.WriteStartElement("", "Interior", ss)
                w.WriteAttributeString("ss", "Color", ss, Palette(ci - 1))
                w.WriteAttributeString("ss", "Pattern", ss, "Solid")
                w.WriteEndElement()
            End If
            Dim bw As Integer = CInt(p(2))
            If bw > 0 Then
                w.WriteStartElement("", "Borders", ss)
                For Each pos As String In {"Left", "Top", "Right", "Bottom"}
                    w.WriteStartElement("", "Border", ss)
                    w.WriteAttributeString("ss", "Position", ss, pos)
                    w.WriteAttributeString("ss", "LineStyle", ss, "Continuous")
                    w.WriteAttributeString("ss", "Weight", ss, Math.Min(3, bw - 1).ToString(CultureInfo.InvariantCulture))
                    w.WriteEndElement()
                Next
                w.WriteEndElement()
            End If
            w.WriteEndElement()
        End Sub

        Friend Sub WriteTo(w As XmlWriter, ss As String, styles As List(Of String))
            w.WriteStartElement("", "Worksheet", ss)
            w.WriteAttributeString("ss", "Name", ss, Name)
            w.WriteStartElement("", "Table", ss)
            For Each kv As KeyValuePair(Of Integer, Double) In ColumnWidths
                w.WriteStartElement("", "Column", ss)
                w.WriteAttributeString("ss", "Index", ss, kv.Key.ToString(CultureInfo.InvariantCulture))
                w.WriteAttributeString("ss", "Width", ss, kv.Value.ToString(CultureInfo.InvariantCulture))
                w.WriteEndElement()
            Next
            ' Every cell that has a value or a style, row by row.
            Dim keys As New SortedSet(Of Long)(CellValues.Keys)
            For Each k As Long In CellStyles.Keys
                keys.Add(k)
            Next
            Dim row As Integer = 0
            For Each k As Long In keys
                Dim r As Integer = RowOf(k), c As Integer = ColOf(k)
                Dim v As Object = ValueAt(r, c)
                Dim sk As String = StyleKey(r, c, v)
                If v Is Nothing AndAlso sk = "" Then Continue For
                If r <> row Then
                    If row <> 0 Then w.WriteEndElement()
                    w.WriteStartElement("", "Row", ss)
                    w.WriteAttributeString("ss", "Index", ss, r.ToString(CultureInfo.InvariantCulture))
                    row = r
                End If
                w.WriteStartElement("", "Cell", ss)
                w.WriteAttributeString("ss", "Index", ss, c.ToString(CultureInfo.InvariantCulture))
                If sk <> "" Then w.WriteAttributeString("ss", "StyleID", ss, "s" & (styles.IndexOf(sk) + 1))
                If v IsNot Nothing Then
                    w.WriteStartElement("", "Data", ss)
                    If TypeOf v Is Boolean Then
                        w.WriteAttributeString("ss", "Type", ss, "Boolean") : w.WriteString(If(CBool(v), "1", "0"))
                    ElseIf TypeOf v Is Date Then
                        w.WriteAttributeString("ss", "Type", ss, "DateTime") : w.WriteString(CDate(v).ToString("yyyy-MM-ddTHH:mm:ss.fff", CultureInfo.InvariantCulture))
                    ElseIf IsNumber(v) Then
                        w.WriteAttributeString("ss", "Type", ss, "Number") : w.WriteString(Convert.ToString(v, CultureInfo.InvariantCulture))
                    Else
                        w.WriteAttributeString("ss", "Type", ss, "String") : w.WriteString(Text(v))
                    End If
                    w.WriteEndElement()
                End If
                w.WriteEndElement()
            Next
            If row <> 0 Then w.WriteEndElement()
            w.WriteEndElement() ' Table
            If FrozenRow > 0 OrElse FrozenCol > 0 Then
                Dim x As String = "urn:schemas-microsoft-com:office:excel"
                w.WriteStartElement("", "WorksheetOptions", x)
                w.WriteElementString("", "FreezePanes", x, "")
                w.WriteElementString("", "FrozenNoSplit", x, "")
                If FrozenRow > 0 Then
                    w.WriteElementString("", "SplitHorizontal", x, FrozenRow.ToString(CultureInfo.InvariantCulture))
                    w.WriteElementString("", "TopRowBottomPane", x, FrozenRow.ToString(CultureInfo.InvariantCulture))
                End If
                If FrozenCol > 0 Then
                    w.WriteElementString("", "SplitVertical", x, FrozenCol.ToString(CultureInfo.InvariantCulture))
                    w.WriteElementString("", "LeftColumnRightPane", x, FrozenCol.ToString(CultureInfo.InvariantCulture))
                End If
                w.WriteEndElement()
            End If
            w.WriteEndElement() ' Worksheet
        End Sub
    End Class

    ''' <summary>A cell, a whole row, a column, or all cells / all columns of a sheet (which are indexed to give one).</summary>
    Public Class Range
        Private ReadOnly _sheet As Worksheet
        Private ReadOnly _kind As RangeKind
        Private ReadOnly _row As Integer
        Private ReadOnly _col As Integer

        Friend Sub New(sheet As Worksheet, kind As RangeKind, row As Integer, col As Integer)
            _sheet = sheet : _kind = kind : _row = row : _col = col
        End Sub

        ''' <summary>Cells(row, column) of all cells; Columns(n) of all columns.</summary>
        Default Public ReadOnly Property Item(ByVal RowIndex As Object, Optional ByVal ColumnIndex As Object = Nothing) As Range
            Get
                Select Case _kind
                    Case RangeKind.AllCells
                        ' Excel also accepts a column letter such as "A" as ColumnIndex and
                        ' rejects indexes past the sheet's last row or column. This stub converts
                        ' both arguments with CInt, so a letter fails with a cast error, and it
                        ' only rejects values below 1.
                        Dim r As Integer = CInt(RowIndex), c As Integer = CInt(ColumnIndex)
                        If r < 1 Or c < 1 Then Throw New COMException("Application-defined or object-defined error")
                        Return New Range(_sheet, RangeKind.Cell, r, c)
                    Case RangeKind.AllColumns
                        ' Excel accepts column letters such as Columns("B"). This stub converts
                        ' the index with CInt, so a letter fails with a cast error rather than
                        ' naming a column.
                        Dim c As Integer = CInt(RowIndex)
                        If c < 1 Then Throw New COMException("Application-defined or object-defined error")
                        Return New Range(_sheet, RangeKind.Column, 0, c)
                    Case Else
                        Throw New COMException("Application-defined or object-defined error")
                End Select
            End Get
        End Property

        Private Sub RequireCell()
            If _kind <> RangeKind.Cell Then Throw New COMException("Application-defined or object-defined error")
        End Sub

        Public Property Value As Object
            Get
                ' In Excel, Value on a row or column gives an array of the cells' values. This
                ' stub throws unless the range is a single cell.
                RequireCell()
                Return _sheet.ValueAt(_row, _col)
            End Get
            Set(v As Object)
                RequireCell()
                _sheet.SetValue(_row, _col, v)
            End Set
        End Property

        Public ReadOnly Property Worksheet As Worksheet
            Get
                Return _sheet
            End Get
        End Property

        Public ReadOnly Property EntireRow As Range
            Get
                RequireCell()
                Return New Range(_sheet, RangeKind.EntireRow, _row, 0)
            End Get
        End Property

        Friend Function Style() As CellStyle
            If _kind = RangeKind.Cell Then Return _sheet.CellStyleOf(_row, _col)
            If _kind = RangeKind.EntireRow Then Return _sheet.RowStyleOf(_row)
            Throw New COMException("Application-defined or object-defined error")
        End Function

        Public ReadOnly Property Font As Font
            Get
                Return New Font(Me)
            End Get
        End Property

        Public ReadOnly Property Interior As Interior
            Get
                Return New Interior(Me)
            End Get
        End Property

        Public ReadOnly Property Borders As Borders
            Get
                Return New Borders(Me)
            End Get
        End Property

        Public Sub [Select]()
            ' Excel can also select whole rows and columns. This stub throws for anything but a
            ' single cell.
            RequireCell()
            _sheet.Workbook.ActiveSheet = _sheet
            _sheet.ActiveRow = _row : _sheet.ActiveCol = _col
        End Sub

        Public Sub AutoFit()
            ' Excel also auto-fits rows, such as EntireRow.AutoFit. This stub fits only a column's
            ' width and throws for any other range.
            If _kind <> RangeKind.Column Then Throw New COMException("AutoFit method of Range class failed")
            _sheet.AutoFitColumn(_col)
        End Sub

        Public Sub Delete()
            ' Excel also deletes rows and cells and shifts the rest. This stub deletes only a
            ' whole column and throws for any other range.
            If _kind <> RangeKind.Column Then Throw New COMException("Delete method of Range class failed")
            _sheet.DeleteColumn(_col)
        End Sub
    End Class

    ''' <summary>
    ''' Excel's Font also has Name, Size, Color and other properties. This stub has only Bold, which
    ''' applies to a single cell or an entire row.
    ''' </summary>
    Public Class Font
        Private ReadOnly _range As Range
        Friend Sub New(r As Range)
            _range = r
        End Sub

        Public Property Bold As Boolean
            Get
                Return _range.Style().Bold
            End Get
            Set(value As Boolean)
                _range.Style().Bold = value
            End Set
        End Property
    End Class

    Public Class Interior
        Private ReadOnly _range As Range
        Friend Sub New(r As Range)
            _range = r
        End Sub

        ''' <summary>A colour of Excel's default palette (1 black, 2 white, 3 red, 4 green ...).</summary>
        Public Property ColorIndex As Integer
            Get
                Return _range.Style().ColorIndex
            End Get
            Set(value As Integer)
                _range.Style().ColorIndex = value
            End Set
        End Property
    End Class

    Public Class Borders
        Private ReadOnly _range As Range
        Friend Sub New(r As Range)
            _range = r
        End Sub

        ''' <summary>Line weight of the cell's four borders: 1 hairline, 2 thin, -4138 medium, 4 thick.</summary>
        Public Property Weight As Integer
            Get
                Return _range.Style().BorderWeight
            End Get
            Set(value As Integer)
                ' Excel gives back the value that was set, -4138 for medium. This stub stores
                ' medium as 3, so reading Weight after setting -4138 returns 3.
                _range.Style().BorderWeight = If(value = -4138, 3, value)
            End Set
        End Property
    End Class

    Public Class Window
        Private ReadOnly _app As Application
        Friend Sub New(app As Application)
            _app = app
        End Sub

        ''' <summary>Freezes the rows above and the columns left of the active cell of the active sheet.</summary>
        Public Property FreezePanes As Boolean
            Get
                Dim s As Worksheet = _app.ActiveSheet
                Return s.FrozenRow > 0 OrElse s.FrozenCol > 0
            End Get
            Set(value As Boolean)
                Dim s As Worksheet = _app.ActiveSheet
                If value Then
                    ' The stub keeps one frozen row count and one frozen column count per sheet,
                    ' taken from the active cell. Excel keeps the split per window.
                    s.FrozenRow = s.ActiveRow - 1 : s.FrozenCol = s.ActiveCol - 1
                Else
                    s.FrozenRow = 0 : s.FrozenCol = 0
                End If
                s.Workbook.Saved = False
            End Set
        End Property
    End Class

End Namespace
