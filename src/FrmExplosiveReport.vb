' Windows form that reports stock movement for sub-products 12 and 13 over the chosen date range.
' On View it rebuilds a scratch table named with this node's Node_Id suffix. That table is filled
' by a three-part union: per-transaction receipts and issues inside the range, an opening balance
' before the from-date, and a closing balance up to the to-date. It then totals the scratch table
' per sub-product, adds a TOTAL row and binds the result to MsfReport. Enter moves focus from the
' sub-product box to the from-date, the to-date and then View. Ctrl+P prints a grid, and F4
' exports it to an .xls file and opens it in Excel.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports WeighmentLink.conset
Public Class FrmExplosiveReport
    ''' <summary>
    ''' Among the form-level fields, only DataFind is assigned in this form: it is cleared before
    ''' the report query runs and set again only once the grid has been bound and styled.
    ''' </summary>
    Dim RelBillNo As String
    Dim RelRecIssNo As Long
    Dim RelRno As Long
    Dim R As Integer
    Dim StrAgainstCode As Double
    Dim SalesMan As Double
    Dim StrProjectCode As Integer
    Dim RecTotal As Double
    Dim StartRno As Double
    Dim SkChk As Boolean
    Dim Newentry As Boolean
    Dim DataFind As Boolean
    Dim b As String
    Dim DefaultWt As Double
    Dim SkCon As String

    Dim StrInsert As String
    Dim StrColumn As String
    Dim PStrInsert As String
    Dim PStrColumn As String
    Dim TRANS As SqlTransaction
    Dim MAINS As SqlTransaction
    Dim EntMode As Integer
    Dim ERefNo As Double
    Dim ERecIssNo As Double
    Dim ReturnCash1 As Double
    Dim RecdCash As Double
    Dim SRDiscount As Double
    Dim RsCus As SqlDataReader
    Dim RsCus1 As SqlDataReader
    Dim EYearControl As String
    Dim ERDate As String
    Dim EBillNo As String
    Dim PrnCompID1 As String
    Dim PrnStrStr As String
    Dim PrnStrStr1 As String

    ''' <summary>
    ''' Each activation resets the size and key preview, so the form returns to this fixed size
    ''' after being restored from the minimized state that CmdExit leaves it in.
    ''' </summary>
    Private Sub FrmExplosiveReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
    End Sub

    ''' <summary>
    ''' Closing the form shows the main form's picture again, clears the VFrmExplosiveReport flag
    ''' and calls MainForm.ViewSet; CmdExit does the same except that it minimizes instead of
    ''' clearing the flag.
    ''' </summary>
    Private Sub FrmExplosiveReport_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VFrmExplosiveReport = False
        MainForm.ViewSet()
    End Sub

    Private Sub FrmExplosiveReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
        ' The list holds only active sub-products with code 12 or 13, given as Name and Code
        ' pairs; cmdView later reads the code back from the text after the backtick.
        CboSubProduct = FillComboBox1(CboSubProduct, "Select distinct SubProName Name,SubCode Code from SubProduct where subcode in(12,13) and isnull(active,'')<>'N' Order by Name", MainCon, "ALL", 1)
    End Sub


    Private Sub CboSubProduct_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProduct.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub CboSubProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSubProduct.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the same list so that sub-products changed since the form loaded appear.
            CboSubProduct = FillComboBox1(CboSubProduct, "Select distinct SubProName Name,SubCode Code from SubProduct where subcode in(12,13) and isnull(active,'')<>'N' Order by Name", MainCon, "ALL", 1)
        End If
    End Sub

    Private Sub CboSubProduct_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProduct.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboSubProduct_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSubProduct.SelectedIndexChanged

    End Sub
    ''' <summary>
    ''' Sets the backcolor by late binding, so any control with that property works; Pattern 1 gives
    ''' aqua for focus and any other value resets it to white.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Focus()
        End If
    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            cmdView.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Builds and displays the stock summary; the scratch table must exist before the summary query
    ''' runs, so a failed create aborts before anything is bound to the grid.
    ''' </summary>
    Private Sub cmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdView.Click
        Dim rssub As SqlDataAdapter
        Dim rs As DataSet
        Dim Condt As String
        With MsfReport
            Dim Str As String
            Str = ""
            Dim strSubCode As String
            strSubCode = "12,13"


            ' Sno 1 rows are one per transaction group inside the range. Purchase sums Pieces
            ' where RecIss is 'R' and Sales sums Pieces where it is 'I', and both columns stay
            ' NULL when there is no match.
            Str = "select CusCode,RefNo,YearControl,BillNo,RecIssNo,Branch,SubCode,1 Sno,TranDate,convert(varchar,TranDate,103) Dates,"
            Str = Str + " 0  Opening,"
            Str = Str + " sum(case when RecIss='R' then Pieces end) Purchase,sum(case when RecIss='I' then Pieces end) Sales,"
            Str = Str + " 0 Clo_Stock "
            Str = Str + " into SKDieselStkRep" + Node_Id + " from inventorytrans D  where isnull(DE,'')<>'Y' "
            Str = Str + " and D.TranDate Between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' "
            Str = Str + " and isnull(D.SubCode,0) in(" & strSubCode & ") "

            ' The code is the text after the first backtick, passed through Val: for "NAME`13",
            ' Mid starts after the backtick and the filter becomes SubCode=13. With no backtick,
            ' InStr gives 0, Mid reads the whole text and "ALL" gives 0, so no extra filter is
            ' added.
            If Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) > 0 Then
                Str = Str + " and isnull(D.SubCode,0)=" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1)))
            End If

            Str = Str + " group by CusCode,RefNo,YearControl,BillNo,RecIssNo,Branch,TranDate,D.Subcode "

            ' The opening row, one per sub-product, counts 'R' as plus and every other RecIss as
            ' minus, strictly before the from-date. For example, R 100 and I 30 before the range
            ' give Opening 70.
            Str = Str + " union all select Null CusCode,Null RefNo,Null YearControl,Null BillNo,Null RecIssNo,Null Branch,SubCode,0 Sno,max(TranDate) TranDate,convert(varchar,max(TranDate),103) Dates,"
            Str = Str + " sum(Case when ReCIss='R' then Pieces else -Pieces end) Opening,"
            Str = Str + " 0 Purchase,0 Sales,0 Clo_Stock "
            Str = Str + " from inventorytrans D  where isnull(DE,'')<>'Y' "
            Str = Str + " and D.TranDate <'" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' "
            Str = Str + " and isnull(D.SubCode,0) in(" & strSubCode & ") "
            If Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) > 0 Then
                Str = Str + " and isnull(D.SubCode,0)=" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1)))
            End If
            Str = Str + " group by subcode "

            ' The closing row is computed on its own up to and including the to-date rather than
            ' from Opening+Purchase-Sales. Continuing the example, R 50 and I 20 in range give
            ' Closing 100. The two agree only when every row is 'R' or 'I'.
            Str = Str + " union all select Null CusCode,Null RefNo,Null YearControl,Null BillNo,Null RecIssNo,Null Branch,SubCode,0 Sno,max(TranDate) TranDate,convert(varchar,max(TranDate),103) Dates,"
            Str = Str + " 0 Opening,"
            Str = Str + " 0 Purchase,0 Sales,sum(Case when ReCIss='R' then Pieces else -Pieces end) Clo_Stock "
            Str = Str + " from inventorytrans D  where isnull(DE,'')<>'Y' "
            Str = Str + " and isnull(D.SubCode,0) in(" & strSubCode & ") "
            Str = Str + " and D.TranDate <='" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' "
            If Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) > 0 Then
                Str = Str + " and isnull(D.SubCode,0)=" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1)))
            End If
            Str = Str + " group by subcode "

            Str = Str + " Order by Sno,SubCode,TranDate "
            ' SELECT INTO fails if the target already exists, so the per-node table is cleared
            ' first; the Node_Id suffix keeps separate nodes from overwriting each other's table.
            Call SKCLEAR("SKDieselStkRep" + Node_Id, conset.TranCon)
            If SKCREATE(Str, TranCon) = False Then
                MsgBox("Create Error Kindly ReTry")
                Exit Sub
            End If
            ' Only for company code SRRF0, every quantity of sub-product 13 is divided by 200, so
            ' a Purchase of 400 is shown as 2; sub-product 12 is left unchanged.
            If UCase(Trim(conset.compcode)) = "SRRF0" Then
                Str = "update SKDieselStkRep" & Trim(conset.Node_Id) & " set Opening=isnull(opening,0)/200,Purchase=ISNULL(Purchase,0)/200,Sales=ISNULL(Sales,0)/200,Clo_Stock=ISNULL(Clo_Stock,0)/200 where subcode in(13)"
                If SKCREATE(Str, TranCon) = False Then
                    MsgBox("Create Error Kindly ReTry")
                    Exit Sub
                End If
            End If

            ' Sno 100 rows give one line per sub-product, with its Sorder and name looked up in
            ' SubProduct in MAINDB. The Sno 200 row totals all columns, and ordering by Sno puts
            ' it last. Being an aggregate without GROUP BY, it returns one row even when the
            ' scratch table is empty.
            Str = "select 100 Sno,SubCode,(select top 1 Sorder from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) Sorder,(select top 1 SubProName from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) Meterial,SUM(Opening) [Opening Stock],SUM(PurChase) [Purchase],SUM(Sales) Issue,SUM(Clo_Stock) [Closing Stock] "
            Str = Str + "from SKDieselStkRep" + Node_Id + " D  Group by SubCode"
            Str = Str + " union all "
            Str = Str + " select 200 Sno,0 SubCode,0 SOrder,'TOTAL' Meterial,SUM(Opening) Opening,SUM(PurChase) Purchase,SUM(Sales) Issue,SUM(Clo_Stock) CloStock "
            Str = Str + "from SKDieselStkRep" + Node_Id + " "
            Str = Str + " Order by Sno,Sorder,SubCode,Meterial"
            Using Con As New SqlConnection
                Con.ConnectionString = conset.TranStr
                Con.Open()
                DataFind = False
                rssub = New SqlDataAdapter(Str, Con)
                rs = New DataSet
                rssub.Fill(rs, "SKStkView" + conset.Node_Id)
            End Using
            ' The data source is cleared before rebinding, so each View replaces the previous
            ' result completely.
            .DataSource = Nothing
            .DataSource = rs.Tables("SKStkView" + conset.Node_Id)
            .Refresh()
            ' The first three grid columns are hidden and the next five are given fixed widths.
            ' This depends on the column order of the summary query.
            .Cols(0).Visible = False
            .Cols(1).Visible = False
            .Cols(2).Visible = False
            .Cols(3).Width = 400
            .Cols(4).Width = 175
            .Cols(5).Width = 200
            .Cols(6).Width = 225
            .Cols(7).Width = 175
            Dim st As C1.Win.C1FlexGrid.CellStyle = Nothing

            st = .Styles.Add("Yellow")
            st.BackColor = Color.Yellow
            st.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
            Dim st1 As C1.Win.C1FlexGrid.CellStyle = Nothing

            st1 = .Styles.Add("Cyan")
            st1.BackColor = Color.Cyan

            Dim i As Integer
            ' The last grid row is always the TOTAL row, because of the Sno ordering, so it alone
            ' gets the cyan style.
            For i = 0 To .Cols.Count - 1
                .SetCellStyle(.Rows.Count - 1, i, st1)
            Next
            .Refresh()
            DataFind = True
        End With
    End Sub

    ''' <summary>
    ''' The form is minimized rather than closed, so its inputs and grid survive until it is shown
    ''' again.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    Private Sub MsfReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown
        ' Modifiers must equal Control exactly, so Ctrl+Shift+P does nothing. Str is empty, so the
        ' title is "DIESEL REPORT" followed by the from and to dates.
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Dim Str As String
            Str = ""
            Dim Str1 As String
            Str1 = "DIESEL REPORT " & Str & " FROM " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            ' The footer is tabbed into position and the grid fills {0} and {1} with the page
            ' number and page count. Preview, page setup and print dialogs are all shown, and the
            ' print is scaled to page width.
            MsfReport.PrintGrid("DIESELREPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, Str1, "" & vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim svfile As SaveFileDialog
            Dim File As String
            svfile = New SaveFileDialog
            File = ""
            svfile.Filter = "(*.xls)|*.xls"
            ' Cancelling leaves File empty, which reaches the "InValid File" message and stops
            ' before anything is written.
            If (svfile.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
                File = svfile.FileName
            End If
            svfile.Dispose()
            If Trim(File) = "" Then MsgBox("InValid File") : Exit Sub
            ' The grid is written, including its fixed header cells, before Excel is started, so
            ' the file remains even if Excel cannot be created.
            MsfReport.SaveExcel(File, "DIESELREPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Dim appXL As Object = NewExcel()
            If appXL Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ' The workbook is opened through late binding on the object NewExcel returned and is
            ' then shown to the user.
            appXL.Workbooks.Open(File)
            appXL.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' The same Ctrl+P and F4 handling is applied to MsfBoulders, with the same title built from
    ''' the date pickers and the same sheet name.
    ''' </summary>
    Private Sub MsfBoulders_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfBoulders.KeyDown
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Dim Str As String
            Str = ""
            Dim Str1 As String
            Str1 = "DIESEL REPORT " & Str & " FROM " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            MsfBoulders.PrintGrid("DIESELREPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, Str1, "" & vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim svfile As SaveFileDialog
            Dim File As String
            svfile = New SaveFileDialog
            File = ""
            svfile.Filter = "(*.xls)|*.xls"
            If (svfile.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
                File = svfile.FileName
            End If
            svfile.Dispose()
            If Trim(File) = "" Then MsgBox("InValid File") : Exit Sub
            MsfBoulders.SaveExcel(File, "DIESELREPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Dim appXL As Object = NewExcel()
            If appXL Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            appXL.Workbooks.Open(File)
            appXL.Visible = True
        End If
    End Sub
End Class
