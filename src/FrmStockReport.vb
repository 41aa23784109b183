' Builds a stock movement report for a chosen date range and shows it in two C1FlexGrid grids.
' MsfBoulders holds the sub-products listed in the KATTISUBPROCODE parameter, and MsfReport holds
' every other qualifying sub-product. Each grid is loaded the same way. cmdView_Click first fills
' a scratch table, SKStkRep plus Node_Id, with per-day movements and opening and closing balances
' from inventorytrans. It then sums that table per sub-product, adds a TOTAL row and binds the
' result. The grid key handlers print a grid (Ctrl+P) or export it to Excel (F4).
Imports System.Data.SqlClient
Public Class FrmStockReport
    Dim RelBillNo As String
    Dim RelRecIssNo As Long
    Dim RelRno As Long
    Dim R As Integer
    Dim StrAgainstCode As Double
    Dim SalesMan As Double
    Dim StrProjectCode As Integer
    Dim RecTotal, StartRno As Double
    ''' <summary>
    ''' DataFind is set False just before each grid's data is fetched and True after that grid is
    ''' bound and styled.
    ''' </summary>
    Dim SkChk, Newentry, DataFind As Boolean
    Dim b As String
    Dim DefaultWt As Double
    Dim SkCon, StrInsert, StrColumn, PStrInsert, PStrColumn As String
    Dim TRANS, MAINS As SqlClient.SqlTransaction
    Dim EntMode As Integer
    Dim ERefNo, ERecIssNo As Double
    Dim ReturnCash1, RecdCash, SRDiscount As Double
    Dim RsCus As SqlDataReader
    Dim RsCus1 As SqlDataReader
    Dim EYearControl, ERDate, EBillNo As String
    Dim PrnCompID1, PrnStrStr, PrnStrStr1 As String

    ''' <summary>
    ''' Runs on every activation, so the fixed size and KeyPreview are set again each time the form
    ''' regains focus. KeyPreview lets the form see keys before the focused control does.
    ''' </summary>
    Private Sub FrmStockReport_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True

    End Sub

    ''' <summary>
    ''' Restores the main form's picture and menu label and clears the VFrmStockReport flag that
    ''' tracks whether this form is open.
    ''' </summary>
    Private Sub FrmStockReport_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VFrmStockReport = False  ''' For Checking Whether Transactions Form are Open or Not
        MainForm.ViewSet()  ''' Set Main Form Top Menu Lable

    End Sub

    Private Sub FrmStockReport_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True

        ' Loads the sub-product list with the same filter the report queries apply: department
        ' code not 2, sales or purchase-return flag set, and not inactive. The "ALL" argument is
        ' passed to FillComboBox1 as given.
        CboSubProduct = FillComboBox1(CboSubProduct, "Select distinct SubProName Name,SubCode Code from SubProduct where isnull(PDepartmentCode,0) not in(2) and (isnull(PurchaseReturn,'')='Y' or isnull(Sales,'')='Y') and isnull(active,'')<>'N' Order by Name", MainCon, "ALL", 1)


    End Sub

    Private Sub CboSubProduct_Enter(sender As Object, e As EventArgs) Handles CboSubProduct.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves focus along the input order: product, from date, to date, then the View button.
    ''' F1 reloads the product list with the same query used at load.
    ''' </summary>
    Private Sub CboSubProduct_KeyDown(sender As Object, e As KeyEventArgs) Handles CboSubProduct.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboSubProduct = FillComboBox1(CboSubProduct, "Select distinct SubProName Name,SubCode Code from SubProduct where isnull(PDepartmentCode,0) not in(2) and (isnull(PurchaseReturn,'')='Y' or isnull(Sales,'')='Y') and isnull(active,'')<>'N' Order by Name", MainCon, "ALL", 1)
        End If
    End Sub

    Private Sub CboSubProduct_Leave(sender As Object, e As EventArgs) Handles CboSubProduct.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboSubProduct_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboSubProduct.SelectedIndexChanged
    End Sub
    ''' <summary>
    ''' Late-bound highlight for whichever control is passed in. Pattern 1 paints it Aqua, and any
    ''' other value restores White. The Enter and Leave handlers use it to mark the active field.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then Str.backcolor = Drawing.Color.Aqua Else Str.backcolor = Drawing.Color.White
    End Sub

    Private Sub DtpFrDate_KeyDown(sender As Object, e As KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then DtpToDate.Focus()

    End Sub
    Private Sub DtpToDate_KeyDown(sender As Object, e As KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then cmdView.Focus()
    End Sub



    ''' <summary>
    ''' Builds both grids in turn, and each grid goes through the same two stages. First a SELECT
    ''' INTO fills the scratch table, then a summary query reads from it. Both grids reuse the same
    ''' scratch table name, so the second build replaces the first one's data. An SKCREATE failure
    ''' shows a message and ends the handler, leaving any later grid unbuilt.
    ''' </summary>
    Private Sub cmdView_Click(sender As Object, e As EventArgs) Handles cmdView.Click
        Dim Mstr As String = ""
        ' Mstr is placed directly inside SQL in(...) lists, so it must hold a comma-separated list
        ' of numeric sub-product codes.
        Mstr = Trim(SKPARAMCONTROL("KATTISUBPROCODE", "ParamText"))
        With MsfBoulders
            ' With no parameter list, the first grid is only unbound, and the second grid then
            ' covers every qualifying sub-product.
            If Trim(Mstr) <> "" Then


                Dim StrBoulders As String = ""

                ' Part one (Sno 1) gives per-day, per-sub-product receipts (RecIss 'R') as
                ' Purchase and issues ('I') as Sales within the date range. The CASE has no ELSE,
                ' so non-matching rows give NULL, which SUM ignores.
                StrBoulders = "select SubCode,1 Sno,TranDate,convert(varchar,TranDate,103) Dates,"
                StrBoulders = StrBoulders & " 0  Opening,"
                StrBoulders = StrBoulders & " sum(case when RecIss='R' then Pieces end) Purchase,sum(case when RecIss='I' then Pieces end) Sales,"
                StrBoulders = StrBoulders & " 0 Clo_Stock "
                ' When INTO appears in the first SELECT of a UNION ALL, the combined result of all
                ' three parts goes into the scratch table.
                StrBoulders = StrBoulders & " into SKStkRep" & Node_Id & " from inventorytrans D  where isnull(DE,'')<>'Y' and Subcode  in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where isnull(PDepartmentCode,0) not in(2) and (ISNULL(Sales,'')='Y' or ISNULL(PurchaseReturn,'')='Y')) "
                StrBoulders = StrBoulders & " and D.TranDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SubCode,0) in(" & Mstr & ") "
                ' The selected product's code is read from the text after the first backtick in
                ' the combo text. For example, "Sand ` 12" gives 12. With no backtick, Val reads
                ' the whole text, and a plain name gives 0. A value of 0 means no extra filter, so
                ' all products in the list are reported.
                If Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) > 0 Then
                    StrBoulders = StrBoulders & " and isnull(D.SubCode,0)=" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1)))
                End If
                StrBoulders = StrBoulders & " group by TranDate,D.Subcode "
                ' Part two (Sno 0) gives the opening balance: the net of all rows dated before the
                ' from-date. 'R' adds Pieces, and any other RecIss value subtracts them. For
                ' example, receipts of 80 and issues of 30 give an opening of 50.
                StrBoulders = StrBoulders & " union all select SubCode,0 Sno,max(TranDate) TranDate,convert(varchar,max(TranDate),103) Dates,"
                StrBoulders = StrBoulders & " sum(Case when ReCIss='R' then Pieces else -Pieces end) Opening,"
                StrBoulders = StrBoulders & " 0 Purchase,0 Sales,0 Clo_Stock "
                StrBoulders = StrBoulders & " from inventorytrans D  where isnull(DE,'')<>'Y' and Subcode  in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where isnull(PDepartmentCode,0) not in(2) and (ISNULL(Sales,'')='Y' or ISNULL(PurchaseReturn,'')='Y')) "
                StrBoulders = StrBoulders & " and D.TranDate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and isnull(SubCode,0) in(" & Mstr & ") "
                If Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) > 0 Then
                    StrBoulders = StrBoulders & " and isnull(D.SubCode,0)=" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1)))
                End If
                StrBoulders = StrBoulders & " group by subcode "
                ' Part three (Sno 0) gives the closing balance directly as the net up to and
                ' including the to-date. It is not derived from the other parts. Continuing the
                ' example, a receipt of 20 and an issue of 15 in range give 50 + 20 - 15 = 55.
                StrBoulders = StrBoulders & " union all select SubCode,0 Sno,max(TranDate) TranDate,convert(varchar,max(TranDate),103) Dates,"
                StrBoulders = StrBoulders & " 0 Opening,"
                StrBoulders = StrBoulders & " 0 Purchase,0 Sales,sum(Case when ReCIss='R' then Pieces else -Pieces end) Clo_Stock "
                StrBoulders = StrBoulders & " from inventorytrans D  where isnull(DE,'')<>'Y' and Subcode  in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where isnull(PDepartmentCode,0) not in(2) and (ISNULL(Sales,'')='Y' or ISNULL(PurchaseReturn,'')='Y')) "
                StrBoulders = StrBoulders & " and D.TranDate <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SubCode,0) in(" & Mstr & ") "
                If Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) > 0 Then
                    StrBoulders = StrBoulders & " and isnull(D.SubCode,0)=" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1)))
                End If
                StrBoulders = StrBoulders & " group by subcode "
                StrBoulders = StrBoulders & " Order by Sno,SubCode,TranDate "

                ' SELECT INTO needs a target table that does not yet exist, so SKCLEAR is called
                ' on the scratch table name before SKCREATE runs the build.
                Call SKCLEAR("SKStkRep" & Node_Id, TranCon)

                If SKCREATE(StrBoulders, TranCon) = False Then
                    MsgBox("Create Error Kindly ReTry")
                    Exit Sub
                End If


                ' Collapses the scratch rows to one row per sub-product (Sno 100). Because each
                ' part fills only its own column, summing across parts gives opening, in-range
                ' movement and closing together. Sorder and the name are looked up from SubProduct
                ' in MAINDB.
                StrBoulders = "select 100 Sno,SubCode,(select top 1 Sorder from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) Sorder,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) Meterial,SUM(Opening) [Opening Stock],SUM(PurChase) [Quarry To Stock Point],SUM(Sales) [Stock Point To Machine],SUM(Clo_Stock) [Closing Stock] "
                StrBoulders = StrBoulders & "from SKStkRep" & Node_Id & " D "

                StrBoulders = StrBoulders & " Group by SubCode"
                StrBoulders = StrBoulders & " union all "
                ' The TOTAL row gets Sno 200 and sorts after every product row, so it is always
                ' the grid's last row. The cyan styling below relies on this.
                StrBoulders = StrBoulders & " select 200 Sno,0 SubCode,0 SOrder,'TOTAL' Meterial,SUM(Opening) Opening,SUM(PurChase) Purchase,SUM(Sales) Sales,SUM(Clo_Stock) CloStock "
                StrBoulders = StrBoulders & "from SKStkRep" & Node_Id
                StrBoulders = StrBoulders & " Order by Sno,Sorder,Meterial,SubCode"

                Dim StockCon As New SqlClient.SqlConnection
                StockCon.ConnectionString = TranStr
                StockCon.Open()
                DataFind = False

                ' The adapter fills the DataSet from the already-open connection. The connection
                ' is closed before binding, because binding uses only the in-memory table.
                Dim Cmdtotal As New SqlClient.SqlDataAdapter(StrBoulders, StockCon)
                Dim Dstotal As New DataSet
                Cmdtotal.Fill(Dstotal, "SKStkViewB" & Node_Id)
                StockCon.Close()

                ' Clearing DataSource first makes the grid rebuild its columns from the new table
                ' rather than keep the previous layout.
                .DataSource = Nothing
                .DataSource = Dstotal.Tables("SKStkViewB" & Node_Id)

                .Refresh()

                ' Columns 0 to 2 are Sno, SubCode and Sorder, which are kept only for ordering.
                ' Columns 3 to 7 are the name and the four quantity columns. These indexes depend
                ' on the SELECT column order above.
                .Cols(0).Visible = False
                .Cols(1).Visible = False
                .Cols(2).Visible = False
                .Cols(3).Width = 400
                .Cols(4).Width = 175
                .Cols(5).Width = 200
                .Cols(6).Width = 225
                .Cols(7).Width = 175


                Dim mstylemst As C1.Win.C1FlexGrid.CellStyle
                mstylemst = Nothing
                mstylemst = .Styles.Add("Yellow")
                mstylemst.BackColor = Color.Yellow
                mstylemst.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)

                Dim mstyle As C1.Win.C1FlexGrid.CellStyle
                mstyle = Nothing
                mstyle = .Styles.Add("Cyan")
                mstyle.BackColor = Color.Cyan


                ' Paints every cell of the last row, the TOTAL row, cyan.
                For C As Integer = 0 To .Cols.Count - 1
                    .SetCellStyle(.Rows.Count - 1, C, mstyle)
                Next C

                .Refresh()

                DataFind = True
            Else

                .DataSource = Nothing

            End If
        End With

        With MsfReport
            Dim StrHoral As String = ""


            ' Keeps the not in(...) list non-empty so the SQL stays well-formed when the parameter
            ' is blank.
            If Trim(Mstr) = "" Then
                Mstr = "9999.9999"
            End If

            StrHoral = "select SubCode,1 Sno,TranDate,convert(varchar,TranDate,103) Dates,"
            StrHoral = StrHoral & " 0  Opening,"
            StrHoral = StrHoral & " sum(case when RecIss='R' then Pieces end) Purchase,sum(case when RecIss='I' then Pieces end) Sales,"
            StrHoral = StrHoral & " 0 Clo_Stock "
            StrHoral = StrHoral & " into SKStkRep" & Node_Id & " from inventorytrans D " & " where isnull(DE,'')<>'Y' and Subcode  in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where isnull(PDepartmentCode,0) not in(2) and (ISNULL(Sales,'')='Y' or ISNULL(PurchaseReturn,'')='Y')) "
            ' Same three-part build as the first grid, with "not in" in place of "in", so this
            ' grid takes every qualifying sub-product outside the parameter list.
            StrHoral = StrHoral & " and D.TranDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SubCode,0) not in(" & Mstr & ") "

            If Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) > 0 Then
                StrHoral = StrHoral & " and isnull(D.SubCode,0)=" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1)))

            End If
            StrHoral = StrHoral & " group by TranDate,D.Subcode "
            StrHoral = StrHoral & " union all select SubCode,0 Sno,max(TranDate) TranDate,convert(varchar,max(TranDate),103) Dates,"
            StrHoral = StrHoral & " sum(Case when ReCIss='R' then Pieces else -Pieces end) Opening,"
            StrHoral = StrHoral & " 0 Purchase,0 Sales,0 Clo_Stock "
            StrHoral = StrHoral & " from inventorytrans D  where isnull(DE,'')<>'Y' and Subcode  in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where isnull(PDepartmentCode,0) not in(2) and (ISNULL(Sales,'')='Y' or ISNULL(PurchaseReturn,'')='Y')) "
            StrHoral = StrHoral & " and D.TranDate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and isnull(SubCode,0) not in(" & Mstr & ") "
            If Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) > 0 Then
                StrHoral = StrHoral & " and isnull(D.SubCode,0)=" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1)))
            End If
            StrHoral = StrHoral & " group by subcode "
            StrHoral = StrHoral & " union all select SubCode,0 Sno,max(TranDate) TranDate,convert(varchar,max(TranDate),103) Dates,"
            StrHoral = StrHoral & " 0 Opening,"
            StrHoral = StrHoral & " 0 Purchase,0 Sales,sum(Case when ReCIss='R' then Pieces else -Pieces end) Clo_Stock "
            StrHoral = StrHoral & " from inventorytrans D  where isnull(DE,'')<>'Y' and Subcode  in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where isnull(PDepartmentCode,0) not in(2) and (ISNULL(Sales,'')='Y' or ISNULL(PurchaseReturn,'')='Y')) "
            StrHoral = StrHoral & " and D.TranDate <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SubCode,0) not in(" & Mstr & ") "
            If Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) > 0 Then
                StrHoral = StrHoral & " and isnull(D.SubCode,0)=" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1)))
            End If
            StrHoral = StrHoral & " group by subcode "
            StrHoral = StrHoral & " Order by Sno,SubCode,TranDate "


            Call SKCLEAR("SKStkRep" & Node_Id, TranCon)
            If SKCREATE(StrHoral, TranCon) = False Then
                MsgBox("Create Error Kindly ReTry")
                Exit Sub
            End If


            ' For company code SRRF0 only, every quantity column of sub-product 13 is divided by
            ' 200 in the scratch table before summarising. Opening, Purchase, Sales and closing
            ' are all scaled alike, so the row stays consistent.
            If UCase(Trim(compcode)) = "SRRF0" Then
                StrHoral = "update SKStkRep" & Trim(Node_Id) & " set Opening=isnull(opening,0)/200,Purchase=ISNULL(Purchase,0)/200,Sales=ISNULL(Sales,0)/200,Clo_Stock=ISNULL(Clo_Stock,0)/200 where subcode in(13)"
                If SKCREATE(StrHoral, TranCon) = False Then
                    MsgBox("Create Error Kindly ReTry")
                    Exit Sub
                End If
            End If


            ' Same summary shape as the first grid, but Purchase is headed Machine Production and
            ' Sales keeps its own name.
            StrHoral = "select 100 Sno,SubCode,(select top 1 Sorder from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) Sorder,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) Meterial,SUM(Opening) [Opening Stock],SUM(PurChase) [Machine Production],SUM(Sales) Sales,SUM(Clo_Stock) [Closing Stock] "
            StrHoral = StrHoral & "from SKStkRep" & Node_Id & " D "


            StrHoral = StrHoral & " Group by SubCode"
            StrHoral = StrHoral & " union all "
            StrHoral = StrHoral & " select 200 Sno,0 SubCode,0 SOrder,'TOTAL' Meterial,SUM(Opening) Opening,SUM(PurChase) Purchase,SUM(Sales) Sales,SUM(Clo_Stock) CloStock "
            StrHoral = StrHoral & "from SKStkRep" & Node_Id
            StrHoral = StrHoral & " Order by Sno,Sorder,Meterial,SubCode"

            Dim TransCon As New SqlClient.SqlConnection
            TransCon.ConnectionString = TranStr
            TransCon.Open()
            DataFind = False

            ' This grid's table is named SKStkView plus Node_Id. The first grid uses SKStkViewB,
            ' so the two DataSets keep separate table names.
            Dim Cmd As New SqlClient.SqlDataAdapter(StrHoral, TransCon)
            Dim Ds As New DataSet
            Cmd.Fill(Ds, "SKStkView" & Node_Id)
            TransCon.Close()

            .DataSource = Nothing
            .DataSource = Ds.Tables("SKStkView" & Node_Id)

            .Refresh()

            ' Same column layout as the first grid: three hidden ordering columns, then the name
            ' and the four quantity columns.
            .Cols(0).Visible = False
            .Cols(1).Visible = False
            .Cols(2).Visible = False
            .Cols(3).Width = 400
            .Cols(4).Width = 175
            .Cols(5).Width = 200
            .Cols(6).Width = 225
            .Cols(7).Width = 175


            Dim mstylemst As C1.Win.C1FlexGrid.CellStyle
            mstylemst = Nothing
            mstylemst = .Styles.Add("Yellow")
            mstylemst.BackColor = Color.Yellow
            mstylemst.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)

            Dim mstyle As C1.Win.C1FlexGrid.CellStyle
            mstyle = Nothing
            mstyle = .Styles.Add("Cyan")
            mstyle.BackColor = Color.Cyan


            ' The last row is again the Sno 200 TOTAL row, and it is painted cyan.
            For C As Integer = 0 To .Cols.Count - 1
                .SetCellStyle(.Rows.Count - 1, C, mstyle)
            Next C

            .Refresh()

            DataFind = True
        End With

    End Sub


    ''' <summary>
    ''' Minimizes instead of closing, so FormClosed does not run and the VFrmStockReport flag is
    ''' left as it is. The main form's picture and menu label are restored directly here.
    ''' </summary>
    Private Sub CmdExit_Click(sender As Object, e As EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()  ''' Set Main Form Top Menu Lable

    End Sub

    ''' <summary>
    ''' Ctrl+P prints this grid with a page setup dialog and a preview. The title carries the
    ''' selected date range with the month written as an abbreviation, and the footer shows the page
    ''' number of the total. Exit Sub stops the F4 check from running for the same key press.
    ''' </summary>
    Private Sub MsfReport_KeyDown(sender As Object, e As KeyEventArgs) Handles MsfReport.KeyDown
        If e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            Dim strval As String
            Dim strtitle As String
            strval = ""
            strtitle = "STOCK REPORT " & strval & " FROM " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")

            MsfReport.PrintGrid("STOCKREPORT", C1.Win.C1FlexGrid.PrintGridFlags.ExtendLastCol Or C1.Win.C1FlexGrid.PrintGridFlags.FitToPage Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog, strtitle, vbTab & vbTab & "Page {0} of {1}")
            Exit Sub

        End If
        ' F4 saves the grid, fixed cells included, to an .xls file, then opens that file in Excel
        ' through a late-bound object. A cancelled dialog leaves the file name empty, so the user
        ' gets the invalid-file message.
        If e.KeyCode = Keys.F4 Then
            Dim dlgSave As New SaveFileDialog
            Dim flnm As String = ""
            dlgSave.Filter = "(*.xls)|*.xls"
            If dlgSave.ShowDialog = Windows.Forms.DialogResult.OK Then
                flnm = dlgSave.FileName
                dlgSave.Dispose()
            End If
            If Trim(flnm) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            MsfReport.SaveExcel(flnm, "STOCKREPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            ' NewExcel returns Nothing when Excel cannot be started. In that case the file is
            ' already saved, but it is not opened.
            Dim ExApp As Object = NewExcel()
            If ExApp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ExApp.Workbooks.Open(flnm)
            ExApp.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Same Ctrl+P print and F4 Excel export as the second grid, applied to the first grid. The
    ''' print title is also the same.
    ''' </summary>
    Private Sub MsfBoulders_KeyDown(sender As Object, e As KeyEventArgs) Handles MsfBoulders.KeyDown
        If e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            Dim strval As String
            Dim strtitle As String
            strval = ""
            strtitle = "STOCK REPORT " & strval & " FROM " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")

            MsfBoulders.PrintGrid("STOCKREPORT", C1.Win.C1FlexGrid.PrintGridFlags.ExtendLastCol Or C1.Win.C1FlexGrid.PrintGridFlags.FitToPage Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog, strtitle, vbTab & vbTab & "Page {0} of {1}")
            Exit Sub

        End If
        ' The file name check and the Excel start-up check work as in the second grid's handler.
        If e.KeyCode = Keys.F4 Then
            Dim dlgSave As New SaveFileDialog
            Dim flnm As String = ""
            dlgSave.Filter = "(*.xls)|*.xls"
            If dlgSave.ShowDialog = Windows.Forms.DialogResult.OK Then
                flnm = dlgSave.FileName
                dlgSave.Dispose()
            End If
            If Trim(flnm) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            MsfBoulders.SaveExcel(flnm, "STOCKREPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Dim ExApp As Object = NewExcel()
            If ExApp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ExApp.Workbooks.Open(flnm)
            ExApp.Visible = True
        End If
    End Sub
End Class
