' Builds a stock summary for inventory items from the inventorytrans table and shows it in a
' C1FlexGrid, one row per SubCode followed by a TOTAL row. cmdView_Click runs in two stages: it
' first writes raw rows into a per-node work table through SKCLEAR and SKCREATE, then aggregates
' that table into a DataSet bound to MsfReport. Enter on the combo and the date pickers moves
' focus toward cmdView, and BackColorSk highlights the focused control. Both grids share the same
' print (Ctrl+P) and Excel export (F4) handling.
Imports System.Data.SqlClient
Imports System.IO
Imports C1.Win.C1FlexGrid
Public Class FrmDieselReport
    Dim RelBillNo As String
    Dim RelRecIssNo, RelRno As Long
    Dim R As Integer, StrAgainstCode As Double
    Dim StrProjectCode As Integer
    Dim RecTotal, StartRno As Double
    Dim SalesMan As Double
    Dim SkChk As Boolean
    Dim Newentry As Boolean
    Dim DataFind As Boolean
    Dim b As String
    Dim DefaultWt As Double
    Dim SkCon As String
    Dim StrInsert, StrColumn, PStrInsert, PStrColumn As String
    Dim TRANS, MAINS As SqlClient.SqlTransaction
    Dim EntMode As Integer
    Dim ERefNo As Double
    Dim ERecIssNo, ReturnCash1 As Double
    Dim RecdCash As Double
    Dim SRDiscount As Double
    Dim RsCus As SqlClient.SqlDataReader
    Dim RsCus1 As SqlClient.SqlDataReader
    Dim EYearControl, ERDate, EBillNo, PrnCompID1 As String
    Dim PrnStrStr As String
    Dim PrnStrStr1 As String
    ''' <summary>
    ''' The size is set again on every activation as well as in Load, so the form returns to
    ''' 1250x650 each time it is brought forward.
    ''' </summary>
    Private Sub FrmDieselReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
    End Sub
    ''' <summary>
    ''' Clears the VFrmDieselReport flag and restores the main form's picture and layout when the
    ''' form really closes.
    ''' </summary>
    Private Sub FrmDieselReport_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VFrmDieselReport = False
        MainForm.ViewSet()
    End Sub
    Private Sub FrmDieselReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
        ' The list holds only active sub-products outside department 2 that are flagged for sales
        ' or purchase return, sorted by name.
        CboSubProduct = FillComboBox1(CboSubProduct, "Select distinct SubProName Name,SubCode Code from SubProduct where isnull(PDepartmentCode,0) not in(2) and (isnull(PurchaseReturn,'')='Y' or isnull(Sales,'')='Y') and isnull(active,'')<>'N' Order by Name", MainCon, "ALL", 1)
    End Sub
    Private Sub CboSubProduct_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProduct.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub CboSubProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSubProduct.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the list with the same query used in Load, so changes made in the
            ' SubProduct table appear without reopening the form.
            CboSubProduct = FillComboBox1(CboSubProduct, "Select distinct SubProName Name,SubCode Code from SubProduct where isnull(PDepartmentCode,0) not in(2) and (isnull(PurchaseReturn,'')='Y' or isnull(Sales,'')='Y') and isnull(active,'')<>'N' Order by Name", MainCon, "ALL", 1)
        End If
    End Sub
    Private Sub CboSubProduct_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProduct.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub CboSubProduct_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProduct.SelectedIndexChanged
    End Sub
    ''' <summary>
    ''' Str is late-bound, so any control that has a backcolor property can be passed. Pattern 1
    ''' gives Aqua for the focused control, and any other value restores White.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub
    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If (e.KeyCode = Keys.Enter) Then DtpToDate.Focus()
    End Sub
    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If (e.KeyCode = Keys.Enter) Then cmdView.Focus()
    End Sub
    ''' <summary>
    ''' Builds the report in two SQL passes. The second pass reads only from the work table that the
    ''' first pass creates, so the steps must run in this order.
    ''' </summary>
    Private Sub cmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdView.Click
        With MsfReport
            Dim StrSql As String = ""
            Dim no As Integer = 24
            ' This overwrites whatever the user picked with the fixed text "DIESEL`24", so the
            ' filters below always parse 24 as the SubCode.
            CboSubProduct.Text = "DIESEL`" & no
            ' The first branch gives one Sno 1 row per date and SubCode inside the range. It sums
            ' 'R' pieces as Purchase and 'I' pieces as Sales. A CASE with no ELSE yields NULL,
            ' which SUM later ignores.
            StrSql = "select SubCode,1 Sno,TranDate,convert(varchar,TranDate,103) Dates,"
            StrSql += " 0  Opening,"
            StrSql += " sum(case when RecIss='R' then Pieces end) Purchase,sum(case when RecIss='I' then Pieces end) Sales,"
            StrSql += " 0 Clo_Stock "
            StrSql += " into SKDieselStkRep" & Node_Id & " from inventorytrans D  where isnull(DE,'')<>'Y' "
            StrSql += " and D.TranDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            ' The code is the text after the backtick. For "DIESEL`24", Mid starts after position
            ' 7 and Val gives 24, which adds SubCode=24. With no backtick, InStr returns 0 and the
            ' whole name is parsed, which gives 0, so no SubCode filter is added.
            If Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) > 0 Then StrSql += " and isnull(D.SubCode,0)=" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1)))
            StrSql += " group by TranDate,D.Subcode "
            ' The second branch gives the Opening balance per SubCode as a Sno 0 row. It is the
            ' net of all movements before the from date: 'R' adds pieces and any other RecIss
            ' subtracts them.
            StrSql += " union all select SubCode,0 Sno,max(TranDate) TranDate,convert(varchar,max(TranDate),103) Dates,"
            StrSql += " sum(Case when ReCIss='R' then Pieces else -Pieces end) Opening,"
            StrSql += " 0 Purchase,0 Sales,0 Clo_Stock "
            StrSql += " from inventorytrans D  where isnull(DE,'')<>'Y' "
            StrSql += " and D.TranDate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' "
            If Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) > 0 Then StrSql += " and isnull(D.SubCode,0)=" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1)))
            StrSql += " group by subcode "
            ' The third branch gives the Closing balance per SubCode with the same net rule, but
            ' through the to date inclusive. For example, if Opening is 500, range receipts are
            ' 200 and range issues are 150, Closing is 550.
            StrSql += " union all select SubCode,0 Sno,max(TranDate) TranDate,convert(varchar,max(TranDate),103) Dates,"
            StrSql += " 0 Opening,"
            StrSql += " 0 Purchase,0 Sales,sum(Case when ReCIss='R' then Pieces else -Pieces end) Clo_Stock "
            StrSql += " from inventorytrans D  where isnull(DE,'')<>'Y' "
            StrSql += " and D.TranDate <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            If Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) > 0 Then StrSql += " and isnull(D.SubCode,0)=" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1)))
            StrSql += " group by subcode "
            StrSql += " Order by Sno,SubCode,TranDate "
            ' SELECT INTO cannot target an existing table, so the per-node table name goes to
            ' SKCLEAR first. Node_Id keeps each node's work table separate. If SKCREATE fails, the
            ' view stops before the grid is touched.
            Call SKCLEAR("SKDieselStkRep" & Node_Id, TranCon)
            If Not SKCREATE(StrSql, TranCon) Then MsgBox("Create Error Kindly ReTry") : Exit Sub
            ' Each SubCode's rows collapse into one Sno 100 line. Sort order and display name are
            ' looked up in the main database's SubProduct table.
            StrSql = "select 100 Sno,SubCode,(select top 1 Sorder from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) Sorder,"
            StrSql += "(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) Meterial,"
            StrSql += "SUM(Opening) [Opening Stock],SUM(PurChase) [Purchase],SUM(Sales) Issue,SUM(Clo_Stock) [Closing Stock] "
            StrSql += "from SKDieselStkRep" & Node_Id & " D  Group by SubCode"
            StrSql += " union all "
            ' The Sno 200 TOTAL row sums every SubCode. Ordering by Sno first keeps it as the last
            ' grid row, and the cyan styling below relies on that.
            StrSql += " select 200 Sno,0 SubCode,0 SOrder,'TOTAL' Meterial,SUM(Opening) Opening,SUM(PurChase) Purchase,SUM(Sales) Issue,SUM(Clo_Stock) CloStock "
            StrSql += "from SKDieselStkRep" & Node_Id
            StrSql += " Order by Sno,Sorder,Meterial,SubCode"
            Dim connection As SqlClient.SqlConnection = New SqlClient.SqlConnection
            connection.ConnectionString = TranStr
            connection.Open()
            ' DataFind is False while loading and becomes True only after the grid is bound and
            ' styled.
            DataFind = False
            Dim adapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(StrSql, connection)
            Dim ds As DataSet = New DataSet
            adapter.Fill(ds, "SKStkView" & Node_Id)
            adapter.Dispose()
            connection.Close()
            .DataSource = Nothing
            .DataSource = ds.Tables("SKStkView" & Node_Id)
            .Refresh()
            ' Columns 0 to 2 hold Sno, SubCode and Sorder, which are needed only for ordering, so
            ' they are hidden. The widths that follow apply to the material name and the four
            ' quantity columns.
            .Cols(0).Visible = False
            .Cols(1).Visible = False
            .Cols(2).Visible = False
            .Cols(3).Width = 400
            .Cols(4).Width = 175
            .Cols(5).Width = 200
            .Cols(6).Width = 225
            .Cols(7).Width = 175

            Dim CellStyle1 As C1.Win.C1FlexGrid.CellStyle = Nothing
            CellStyle1 = .Styles.Add("Yellow")
            CellStyle1.BackColor = Color.Yellow
            CellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10, FontStyle.Bold)
            Dim CellStyle2 As C1.Win.C1FlexGrid.CellStyle = Nothing
            CellStyle2 = .Styles.Add("Cyan")
            CellStyle2.BackColor = Color.Cyan
            ' The last row is the TOTAL row, so the cyan style marks only the totals.
            For XXX As Integer = 0 To .Cols.Count - 1
                .SetCellStyle(.Rows.Count - 1, XXX, CellStyle2)
            Next
            .Refresh()
            DataFind = True
        End With
    End Sub
    ''' <summary>
    ''' Exit only minimizes the form, so FormClosed does not run here and VFrmDieselReport keeps its
    ''' value. The main form's view is still restored.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub
    Private Sub MsfReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown
        ' Ctrl+P prints with the page setup, preview and print dialogs. The title shows the
        ' selected date range. The two tabs in the footer place the page counter in the last
        ' footer section.
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Dim SPath As String = ""
            Dim StringstTitle As String = ("DIESEL REPORT " & SPath & " FROM " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy"))
            MsfReport.PrintGrid("DIESELREPORT", PrintGridFlags.FitToPageWidth Or PrintGridFlags.ShowPageSetupDialog Or PrintGridFlags.ShowPreviewDialog Or PrintGridFlags.ShowPrintDialog, StringstTitle, ControlChars.Tab & ControlChars.Tab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim saveFileDialog1 As New SaveFileDialog()
            Dim excelFname As String = ""
            saveFileDialog1.Filter = "(*.xls)|*.xls"
            If saveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                excelFname = saveFileDialog1.FileName
            End If
            saveFileDialog1.Dispose()
            If Trim(excelFname) = "" Then MsgBox("InValid File") : Exit Sub
            MsfReport.SaveExcel(excelFname, "DIESELREPORT", FileFlags.IncludeFixedCells)
            ' NewExcel returning Nothing is treated as Excel being unavailable. The file is
            ' already saved by then, so only the step of opening it is skipped.
            Dim oXL As Object = NewExcel()
            If oXL Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine." & " This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            oXL.Workbooks.Open(excelFname)
            oXL.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Gives the MsfBoulders grid the same Ctrl+P print and F4 Excel export as MsfReport, using the
    ''' same title and sheet name.
    ''' </summary>
    Private Sub MsfBoulders_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfBoulders.KeyDown
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Dim SPath As String = ""
            Dim StringstTitle As String = ("DIESEL REPORT " & SPath & " FROM " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy"))
            MsfBoulders.PrintGrid("DIESELREPORT", PrintGridFlags.FitToPageWidth Or PrintGridFlags.ShowPageSetupDialog Or PrintGridFlags.ShowPreviewDialog Or PrintGridFlags.ShowPrintDialog, StringstTitle, ControlChars.Tab & ControlChars.Tab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim saveFileDialog1 As New SaveFileDialog()
            Dim excelFname As String = ""
            saveFileDialog1.Filter = "(*.xls)|*.xls"
            If saveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                excelFname = saveFileDialog1.FileName
            End If
            saveFileDialog1.Dispose()
            If Trim(excelFname) = "" Then MsgBox("InValid File") : Exit Sub
            MsfBoulders.SaveExcel(excelFname, "DIESELREPORT", FileFlags.IncludeFixedCells)
            Dim oXL As Object = NewExcel()
            If oXL Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine." & " This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            oXL.Workbooks.Open(excelFname)
            oXL.Visible = True
        End If
    End Sub
End Class
