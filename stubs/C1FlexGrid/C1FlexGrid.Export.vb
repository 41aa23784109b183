' Stand-in for ComponentOne's C1FlexGrid (C1.Win.C1FlexGrid), written from the project's calls:
' SaveExcel (SpreadsheetML 2003 workbook, or CSV/tab text by the file's extension) and
' PrintGrid/PrintParameters (printing the grid through System.Drawing.Printing).
Imports System.Drawing.Printing
Imports System.IO
Imports System.Text
Imports System.Globalization
Imports System.Text.RegularExpressions

Namespace Global.C1.Win.C1FlexGrid

    ''' <summary>
    ''' GridPrinter here holds only the PrintDocument. The library's GridPrinter also carries header
    ''' and footer text and their fonts; in this stub those come only from PrintGrid's arguments and
    ''' the grid's own Font.
    ''' </summary>
    Public Class GridPrinter
        Private ReadOnly _doc As PrintDocument

        Friend Sub New()
            _doc = New PrintDocument()
            ' No "printing page n" status window.
            _doc.PrintController = New StandardPrintController()
        End Sub

        Public ReadOnly Property PrintDocument() As PrintDocument
            Get
                Return _doc
            End Get
        End Property
    End Class

    Partial Public Class C1FlexGrid

        Private _printer As GridPrinter

        <System.ComponentModel.Browsable(False)> Public ReadOnly Property PrintParameters() As GridPrinter
            Get
                If _printer Is Nothing Then _printer = New GridPrinter()
                Return _printer
            End Get
        End Property

#Region "SaveExcel"
        Public Sub SaveExcel(ByVal fileName As String, ByVal sheetName As String)
            SaveExcel(fileName, sheetName, FileFlags.None)
        End Sub

        ' .csv writes comma-separated text, .txt tab-separated text, anything else (.xls) a SpreadsheetML workbook.
        Public Sub SaveExcel(ByVal fileName As String, ByVal sheetName As String, ByVal flags As FileFlags)
            EndEdit(True)
            ' Only IncludeFixedCells and VisibleOnly change what this stub writes. Any other
            ' FileFlags bits, which the library honours, are read nowhere here.
            Dim withFixed As Boolean = (flags And FileFlags.IncludeFixedCells) <> 0
            Dim visibleOnly As Boolean = (flags And FileFlags.VisibleOnly) <> 0
            Dim rows As New List(Of Integer), cols As New List(Of Integer)
            For r As Integer = If(withFixed, 0, _rows.Fixed) To RowList.Count - 1
                If Not visibleOnly OrElse RowList(r).Visible Then rows.Add(r)
            Next
            For c As Integer = If(withFixed, 0, _cols.Fixed) To ColList.Count - 1
                If Not visibleOnly OrElse ColList(c).Visible Then cols.Add(c)
            Next
            ' The library's SaveExcel always writes an Excel workbook and leaves delimited text to
            ' SaveGrid. Here the extension decides: .csv and .txt give delimited text, and any
            ' other name gives SpreadsheetML XML text rather than a binary workbook.
            Dim ext As String = Path.GetExtension(fileName).ToLowerInvariant()
            If ext = ".csv" OrElse ext = ".txt" Then
                Dim sep As String = If(ext = ".csv", ",", vbTab)
                Using w As New StreamWriter(fileName, False, New UTF8Encoding(True))
                    For Each r As Integer In rows
                        Dim parts As New List(Of String)
                        For Each c As Integer In cols
                            Dim t As String = GetDisplayText(r, c)
                            If sep = "," AndAlso (t.Contains(",") OrElse t.Contains("""") OrElse t.Contains(vbLf) OrElse t.Contains(vbCr)) Then t = """" & t.Replace("""", """""") & """"
                            If sep = vbTab Then t = t.Replace(vbTab, " ")
                            parts.Add(t)
                        Next
                        w.WriteLine(String.Join(sep, parts.ToArray()))
                    Next
                End Using
                Return
            End If
            WriteSpreadsheetML(fileName, sheetName, rows, cols)
        End Sub

        Private Shared ReadOnly PlainNumber As New Regex("^-?(0|[1-9][0-9]*)(\.[0-9]+)?$")

        Private Shared Function Xml(ByVal s As String) As String
            Dim sb As New StringBuilder(s.Length)
            For Each ch As Char In s
                Select Case ch
                    Case "&"c : sb.Append("&amp;")
                    Case "<"c : sb.Append("&lt;")
                    Case ">"c : sb.Append("&gt;")
                    Case """"c : sb.Append("&quot;")
                    Case ControlChars.Cr : sb.Append("&#13;")
                    Case ControlChars.Lf : sb.Append("&#10;")
                    Case Else
                        If AscW(ch) >= 32 OrElse ch = ControlChars.Tab Then sb.Append(ch)
                End Select
            Next
            Return sb.ToString()
        End Function

        Private Shared Function HexColor(ByVal c As Color) As String
            Return "#" & c.R.ToString("X2") & c.G.ToString("X2") & c.B.ToString("X2")
        End Function

        Private Sub WriteSpreadsheetML(ByVal fileName As String, ByVal sheetName As String, ByVal rows As List(Of Integer), ByVal cols As List(Of Integer))
            ' Each distinct look (back colour, font, bold/italic) becomes one workbook style.
            Dim styleIds As New Dictionary(Of String, String)
            Dim styleXml As New StringBuilder()
            Dim cellStyle(rows.Count - 1, cols.Count - 1) As String
            For i As Integer = 0 To rows.Count - 1
                For j As Integer = 0 To cols.Count - 1
                    Dim r As Integer = rows(i), c As Integer = cols(j)
                    Dim back As Color = CellBackColor(r, c, False)
                    Dim f As Font = CellFont(r, c)
                    Dim fore As Color = CellForeColor(r, c, False)
                    Dim key As String = HexColor(back) & "|" & HexColor(fore) & "|" & f.Name & "|" & f.SizeInPoints.ToString(CultureInfo.InvariantCulture) & "|" & CInt(f.Style)
                    Dim id As String = Nothing
                    If Not styleIds.TryGetValue(key, id) Then
                        id = "s" & (styleIds.Count + 1)
                        styleIds(key) = id
                        styleXml.Append("  <Style ss:ID=""" & id & """>")
                        If back.ToArgb() <> Color.White.ToArgb() AndAlso back.A > 0 Then styleXml.Append("<Interior ss:Color=""" & HexColor(back) & """ ss:Pattern=""Solid""/>")
                        styleXml.Append("<Font ss:FontName=""" & Xml(f.Name) & """ ss:Size=""" & f.SizeInPoints.ToString("0.#", CultureInfo.InvariantCulture) & """")
                        If fore.ToArgb() <> Color.Black.ToArgb() Then styleXml.Append(" ss:Color=""" & HexColor(fore) & """")
                        If f.Bold Then styleXml.Append(" ss:Bold=""1""")
                        If f.Italic Then styleXml.Append(" ss:Italic=""1""")
                        styleXml.Append("/></Style>" & vbCrLf)
                    End If
                    cellStyle(i, j) = id
                Next
            Next
            Dim name As String = Regex.Replace(If(sheetName, ""), "[\[\]\*\?/\\:]", " ").Trim()
            If name = "" Then name = "Sheet1"
            If name.Length > 31 Then name = name.Substring(0, 31)
            Using w As New StreamWriter(fileName, False, New UTF8Encoding(False))
                w.WriteLine("<?xml version=""1.0"" encoding=""utf-8""?>")
                w.WriteLine("<?mso-application progid=""Excel.Sheet""?>")
                w.WriteLine("<Workbook xmlns=""urn:schemas-microsoft-com:office:spreadsheet"" xmlns:o=""urn:schemas-microsoft-com:office:office"" xmlns:x=""urn:schemas-microsoft-com:office:excel"" xmlns:ss=""urn:schemas-microsoft-com:office:spreadsheet"" xmlns:html=""http://www.w3.org/TR/REC-html40"">")
                w.WriteLine(" <Styles>")
                w.Write(styleXml.ToString())
                w.WriteLine(" </Styles>")
                w.WriteLine(" <Worksheet ss:Name=""" & Xml(name) & """>")
                w.WriteLine("  <Table ss:ExpandedColumnCount=""" & Math.Max(1, cols.Count) & """ ss:ExpandedRowCount=""" & Math.Max(1, rows.Count) & """ x:FullColumns=""1"" x:FullRows=""1"">")
                For Each c As Integer In cols
                    Dim wpx As Integer = If(ColList(c).Width < 0, _cols.DefaultSize, ColList(c).Width)
                    w.Write("   <Column ss:Width=""" & (wpx * 0.75).ToString("0.##", CultureInfo.InvariantCulture) & """")
                    If Not ColList(c).Visible Then w.Write(" ss:Hidden=""1""")
                    w.WriteLine("/>")
                Next
                For i As Integer = 0 To rows.Count - 1
                    Dim r As Integer = rows(i)
                    w.Write("   <Row")
                    If Not RowList(r).Visible Then w.Write(" ss:Hidden=""1""")
                    w.Write(">")
                    For j As Integer = 0 To cols.Count - 1
                        Dim c As Integer = cols(j)
                        Dim v As Object = Item(r, c)
                        Dim t As String = GetDisplayText(r, c)
                        w.Write("<Cell ss:StyleID=""" & cellStyle(i, j) & """>")
                        If t <> "" Then
                            Dim num As Double
                            Dim isNum As Boolean = False
                            If IsNumber(v) AndAlso ColList(c).Format = "" Then
                                num = Convert.ToDouble(v, CultureInfo.InvariantCulture) : isNum = True
                            ElseIf PlainNumber.IsMatch(t) Then
                                isNum = Double.TryParse(t, NumberStyles.Float, CultureInfo.InvariantCulture, num)
                            End If
                            If isNum Then
                                w.Write("<Data ss:Type=""Number"">" & num.ToString("R", CultureInfo.InvariantCulture) & "</Data>")
                            Else
                                w.Write("<Data ss:Type=""String"">" & Xml(t) & "</Data>")
                            End If
                        End If
                        w.Write("</Cell>")
                    Next
                    w.WriteLine("</Row>")
                Next
                w.WriteLine("  </Table>")
                w.WriteLine(" </Worksheet>")
                w.WriteLine("</Workbook>")
            End Using
        End Sub
#End Region

#Region "PrintGrid"
        Private _pFlags As PrintGridFlags
        Private _pHeader As String
        Private _pFooter As String
        Private _pScale As Single
        Private _pPages As List(Of KeyValuePair(Of List(Of Integer), List(Of Integer)))
        Private _pPage As Integer
        Private _pFixedRows As List(Of Integer)
        Private _pFixedCols As List(Of Integer)

        ' Prints the grid to the PrintParameters' document, through the dialogs the flags ask for.
        ' Header and footer: "left<Tab>centre<Tab>right", {0} = page number, {1} = page count.
        Public Function PrintGrid(ByVal docName As String, Optional ByVal flags As PrintGridFlags = PrintGridFlags.ActualSize,
                                  Optional ByVal header As String = "", Optional ByVal footer As String = "") As Boolean
            EndEdit(True)
            Dim doc As PrintDocument = PrintParameters.PrintDocument
            doc.DocumentName = If(docName, "")
            _pFlags = flags : _pHeader = If(header, "") : _pFooter = If(footer, "")
            AddHandler doc.BeginPrint, AddressOf DocBeginPrint
            AddHandler doc.PrintPage, AddressOf DocPrintPage
            Try
                If (flags And PrintGridFlags.ShowPageSetupDialog) <> 0 Then
                    Using d As New PageSetupDialog()
                        d.Document = doc
                        If d.ShowDialog(FindForm()) <> DialogResult.OK Then Return False
                    End Using
                End If
                If (flags And PrintGridFlags.ShowPreviewDialog) <> 0 Then
                    ' The preview instead of printing at once: the user prints from its Print button (through the
                    ' print dialog when the flags ask for it) or closes it without printing.
                    Dim controller As PrintController = doc.PrintController
                    Try
                        Using d As New PrintPreviewDialog()
                            d.Document = doc
                            HookPreviewPrint(d, Sub() PrintFromPreview(doc, controller, (flags And PrintGridFlags.ShowPrintDialog) <> 0, d))
                            d.ShowDialog(FindForm())
                        End Using
                    Finally
                        doc.PrintController = controller
                    End Try
                    Return True
                End If
                If (flags And PrintGridFlags.ShowPrintDialog) <> 0 Then
                    Using d As New PrintDialog()
                        d.Document = doc
                        If d.ShowDialog(FindForm()) <> DialogResult.OK Then Return False
                    End Using
                End If
                doc.Print()
                Return True
            Finally
                RemoveHandler doc.BeginPrint, AddressOf DocBeginPrint
                RemoveHandler doc.PrintPage, AddressOf DocPrintPage
            End Try
        End Function

        ' Mono's PrintPreviewDialog has a Print button (the first button of its ToolBar) that only writes
        ' "do print here" to the console, and its preview leaves the document's PrintController on the preview
        ' controller. The button is made to print here as .NET's does (the document printed through its own
        ' controller). .NET's dialog has a ToolStrip instead, whose button prints already: left alone.
        Private Shared Sub HookPreviewPrint(ByVal d As PrintPreviewDialog, ByVal print As Action)
            For Each c As Control In d.Controls
                Dim bar As ToolBar = TryCast(c, ToolBar)
                If bar Is Nothing OrElse bar.Buttons.Count = 0 Then Continue For
                Dim button As ToolBarButton = bar.Buttons(0)
                AddHandler bar.ButtonClick, Sub(sender As Object, e As ToolBarButtonClickEventArgs)
                                                If e.Button Is button Then print()
                                            End Sub
                Return
            Next
        End Sub

        Private Sub PrintFromPreview(ByVal doc As PrintDocument, ByVal controller As PrintController, ByVal askPrinter As Boolean, ByVal owner As Form)
            If askPrinter Then
                Using p As New PrintDialog()
                    p.Document = doc
                    If p.ShowDialog(owner) <> DialogResult.OK Then Return
                End Using
            End If
            Dim previewing As PrintController = doc.PrintController
            doc.PrintController = controller
            Try
                doc.Print()
            Finally
                doc.PrintController = previewing
            End Try
        End Sub

        Private Shared Function PxToUnits(ByVal px As Integer) As Single
            Return px * 100.0F / 96.0F
        End Function

        ' Splits the grid into pages: fixed rows and columns repeat on every page.
        Private Sub DocBeginPrint(ByVal sender As Object, ByVal e As PrintEventArgs)
            Dim doc As PrintDocument = DirectCast(sender, PrintDocument)
            Dim ps As PageSettings = doc.DefaultPageSettings
            Dim bounds As Rectangle = MarginArea(ps)
            Dim headH As Single = If(_pHeader <> "", Font.GetHeight() * 100 / 96 + 10, 0) + If(_pFooter <> "", Font.GetHeight() * 100 / 96 + 10, 0)
            _pFixedRows = New List(Of Integer) : _pFixedCols = New List(Of Integer)
            Dim bodyRows As New List(Of Integer), bodyCols As New List(Of Integer)
            For r As Integer = 0 To RowList.Count - 1
                If RowList(r).Visible Then If r < _rows.Fixed Then _pFixedRows.Add(r) Else bodyRows.Add(r)
            Next
            For c As Integer = 0 To ColList.Count - 1
                If ColList(c).Visible AndAlso ColList(c).WidthDisplay > 0 Then If c < _cols.Fixed Then _pFixedCols.Add(c) Else bodyCols.Add(c)
            Next
            Dim totalW As Single = 0, totalH As Single = 0
            For Each c As Integer In _pFixedCols.Concat(bodyCols) : totalW += PxToUnits(ColList(c).WidthDisplay) : Next
            For Each r As Integer In _pFixedRows.Concat(bodyRows) : totalH += PxToUnits(RowList(r).HeightDisplay) : Next
            Dim availH As Single = bounds.Height - headH
            _pScale = 1
            If (_pFlags And PrintGridFlags.FitToPage) <> 0 Then
                _pScale = Math.Min(1, Math.Min(bounds.Width / Math.Max(1, totalW), availH / Math.Max(1, totalH)))
            ElseIf (_pFlags And PrintGridFlags.FitToPageWidth) <> 0 Then
                _pScale = Math.Min(1, bounds.Width / Math.Max(1, totalW))
            End If
            ' Column bands that fit the page width, then row bands that fit its height.
            Dim fixedW As Single = 0, fixedH As Single = 0
            For Each c As Integer In _pFixedCols : fixedW += PxToUnits(ColList(c).WidthDisplay) * _pScale : Next
            For Each r As Integer In _pFixedRows : fixedH += PxToUnits(RowList(r).HeightDisplay) * _pScale : Next
            Dim colBands As New List(Of List(Of Integer)), band As New List(Of Integer), used As Single = fixedW
            For Each c As Integer In bodyCols
                Dim w As Single = PxToUnits(ColList(c).WidthDisplay) * _pScale
                If band.Count > 0 AndAlso used + w > bounds.Width + 0.5 Then colBands.Add(band) : band = New List(Of Integer) : used = fixedW
                band.Add(c) : used += w
            Next
            colBands.Add(band)
            Dim rowBands As New List(Of List(Of Integer)), rband As New List(Of Integer)
            used = fixedH
            For Each r As Integer In bodyRows
                Dim h As Single = PxToUnits(RowList(r).HeightDisplay) * _pScale
                If rband.Count > 0 AndAlso used + h > availH + 0.5 Then rowBands.Add(rband) : rband = New List(Of Integer) : used = fixedH
                rband.Add(r) : used += h
            Next
            rowBands.Add(rband)
            _pPages = New List(Of KeyValuePair(Of List(Of Integer), List(Of Integer)))
            For Each cb As List(Of Integer) In colBands
                For Each rb As List(Of Integer) In rowBands
                    _pPages.Add(New KeyValuePair(Of List(Of Integer), List(Of Integer))(rb, cb))
                Next
            Next
            _pPage = 0
        End Sub

        ' From the paper's size: Mono's PageSettings.Bounds is the area inside the margins already.
        Private Shared Function MarginArea(ByVal ps As PageSettings) As Rectangle
            Dim w As Integer = ps.PaperSize.Width, h As Integer = ps.PaperSize.Height
            If ps.Landscape Then
                Dim t As Integer = w : w = h : h = t
            End If
            Dim m As Margins = ps.Margins
            Return New Rectangle(m.Left, m.Top, Math.Max(10, w - m.Left - m.Right), Math.Max(10, h - m.Top - m.Bottom))
        End Function

        Private Sub DrawHeaderLine(ByVal g As Graphics, ByVal text As String, ByVal y As Single, ByVal bounds As RectangleF, ByVal f As Font)
            Dim parts() As String = text.Replace("{0}", CStr(_pPage + 1)).Replace("{1}", CStr(_pPages.Count)).Split(ControlChars.Tab)
            Dim aligns() As StringAlignment = {StringAlignment.Near, StringAlignment.Center, StringAlignment.Far}
            For i As Integer = 0 To Math.Min(parts.Length, 3) - 1
                If parts(i) = "" Then Continue For
                ' One line: a text wider than the page gets a smaller font.
                Dim wide As Single = g.MeasureString(parts(i), f).Width
                Using pf As New Font(f.FontFamily, If(wide > bounds.Width, Math.Max(1.0F, f.SizeInPoints * bounds.Width / wide), f.SizeInPoints), f.Style, GraphicsUnit.Point)
                    Using sf As New StringFormat(StringFormatFlags.NoWrap)
                        sf.Alignment = aligns(i)
                        g.DrawString(parts(i), pf, Brushes.Black, New RectangleF(bounds.Left, y, bounds.Width, f.GetHeight(g) + 2), sf)
                    End Using
                End Using
            Next
        End Sub

        ' Points in 1/100 inch, the printer's unit.
        Private Const PointsPerUnit As Single = 0.72F

        ' The page is drawn in points (PageUnit Point): Mono's printer Graphics in its default unit (1/100 inch) puts
        ' text where points would be and drops text drawn into a rectangle, while its lines and fills are right;
        ' in points text, lines and fills all land in place, as on .NET.
        Private Sub DocPrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
            Dim g As Graphics = e.Graphics
            g.PageUnit = GraphicsUnit.Point
            Dim mb As Rectangle = e.MarginBounds
            Dim bounds As New RectangleF(mb.X * PointsPerUnit, mb.Y * PointsPerUnit, mb.Width * PointsPerUnit, mb.Height * PointsPerUnit)
            Dim page As KeyValuePair(Of List(Of Integer), List(Of Integer)) = _pPages(_pPage)
            Dim y As Single = bounds.Top
            If _pHeader <> "" Then
                DrawHeaderLine(g, _pHeader, y, bounds, Font)
                y += Font.GetHeight(g) + 10 * PointsPerUnit
            End If
            Dim rows As New List(Of Integer)(_pFixedRows) : rows.AddRange(page.Key)
            Dim cols As New List(Of Integer)(_pFixedCols) : cols.AddRange(page.Value)
            ' Widths on paper; ExtendLastCol stretches the last column to the right margin.
            Dim widths As New List(Of Single)
            For Each c As Integer In cols : widths.Add(PxToUnits(ColList(c).WidthDisplay) * _pScale * PointsPerUnit) : Next
            If (_pFlags And PrintGridFlags.ExtendLastCol) <> 0 AndAlso widths.Count > 0 Then
                Dim sum As Single = 0
                For Each w As Single In widths : sum += w : Next
                If sum < bounds.Width Then widths(widths.Count - 1) += bounds.Width - sum
            End If
            For Each r As Integer In rows
                Dim h As Single = PxToUnits(RowList(r).HeightDisplay) * _pScale * PointsPerUnit
                Dim x As Single = bounds.Left
                For j As Integer = 0 To cols.Count - 1
                    Dim c As Integer = cols(j)
                    Dim rc As New RectangleF(x, y, widths(j), h)
                    Using b As New SolidBrush(CellBackColor(r, c, False))
                        g.FillRectangle(b, rc)
                    End Using
                    ' Each printed cell is drawn on its own. Merged ranges are not joined and
                    ' check-box cells print their value's text, such as "True", unlike the screen
                    ' drawing in DrawCell.
                    Dim t As String = GetDisplayText(r, c)
                    If t <> "" Then
                        Dim f0 As Font = CellFont(r, c)
                        Using f As New Font(f0.FontFamily, Math.Max(1.0F, f0.SizeInPoints * _pScale), f0.Style, GraphicsUnit.Point)
                            Using sf As StringFormat = MakeFormat(CellAlign(r, c), IsNumber(Item(r, c)), CellWrap(r, c))
                                Using b As New SolidBrush(CellForeColor(r, c, False))
                                    g.DrawString(t, f, b, New RectangleF(rc.X + 2, rc.Y, Math.Max(0, rc.Width - 4), rc.Height), sf)
                                End Using
                            End Using
                        End Using
                    End If
                    g.DrawRectangle(Pens.Gray, rc.X, rc.Y, rc.Width, rc.Height)
                    x += widths(j)
                Next
                y += h
            Next
            If _pFooter <> "" Then DrawHeaderLine(g, _pFooter, bounds.Bottom - Font.GetHeight(g), bounds, Font)
            _pPage += 1
            e.HasMorePages = _pPage < _pPages.Count
        End Sub
#End Region

    End Class

End Namespace
