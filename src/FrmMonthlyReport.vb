''' <summary>
''' Builds a monthly production, sales, stock and profit register in the MsfReport grid, one row per
''' date plus a yellow total row. Load fills the project and branch lists, with the branch rule
''' chosen by company code, and then runs CmdOk_Click straight away with the date pickers' defaults.
''' CmdOk_Click reads opening stock from InventoryTrans before the from date. It then builds a
''' per-node work table SKMonRep&lt;Node_Id&gt; from a UNION of sales, production, MD, expense and
''' salary rows. It re-aggregates that table by date and entry point and writes the grid cell by
''' cell, carrying stock forward in local accumulators. Key handlers move focus between inputs,
''' print the grid with Ctrl+P and export it to Excel with F4, while SkTimer ends the program once
''' the main form's date range is reversed.
''' </summary>
Public Class FrmMonthlyReport
    Dim SavCode As Double
    Dim FinanceCode As Double
    Dim R As Integer
    Dim PrintName As String
    Dim LineCount As Integer
    Dim Currow As Integer
    Dim PagNo As Integer
    Dim tcuscode As Double
    Dim cuspurity As Double
    Dim StrPass As Boolean
    Dim EntMode As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim StrColumn As String
    Dim StrInsert As String
    Dim TRANS As SqlClient.SqlTransaction
    Dim MAINS As SqlClient.SqlTransaction
    Dim SchemeYear As String
    Dim SchemeWC As String
    Dim cond As Integer
    Public g As Short
    Dim CUSNO As Short
    Dim SkCon As String
    Dim PStrInsert As String
    Dim PStrColumn As String
    Dim edno As Double
    Dim cuscode As Double
    Dim Ecuscode As Double
    Dim b As String
    Dim CAmt As Double
    Dim CWt As Double
    Dim CTotAmt As Double
    Dim CTotWt As Double
    Dim DAmt As Double
    Dim DWt As Double
    Dim DTotAmt As Double
    Dim DTotWt As Double
    ''' <summary>
    ''' Load resets these flags and sets them again from the company code and from the codes found
    ''' in the project list; nothing else in this form reads or writes them.
    ''' </summary>
    Dim SavingsAllow, LoanAllow, DepositAllow, FinanceAllow As Boolean
    ''' <summary>
    ''' Runs on every activation, so the form returns to 1024x768 each time it comes back into
    ''' focus, including after CmdExit has minimized it. KeyPreview lets the form see keystrokes
    ''' before the focused control does.
    ''' </summary>
    Private Sub FrmMonthlyReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1024
        Me.Height = 768
        Me.KeyPreview = True
    End Sub

    ''' <summary>
    ''' Raised only on a real close, not on CmdExit's minimize. It restores the main form's picture,
    ''' clears the global VFrmMonthlyReport flag and lets MainForm.ViewSet refresh the main view.
    ''' </summary>
    Private Sub FrmMonthlyReport_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VFrmMonthlyReport = False
        MainForm.ViewSet()
    End Sub

    ''' <summary>
    ''' Prepares the selection lists and then builds the report at once, so the grid is filled
    ''' before the user presses OK.
    ''' </summary>
    Private Sub FrmMonthlyReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1024
        Me.Height = 768
        Me.KeyPreview = True
        ' Starts the periodic check in SkTimer_Tick, which can end the whole program.
        SkTimer.Enabled = True
        ' Project list items carry text of the form name, backtick, code. The loop below and the
        ' print title both split item text on that backtick.
        CboProject = FillListView(CboProject, 560, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N' Order By ProjectCode", conset.MainCon, "ALL")
        ' The flags are cleared before being derived again, so a reload never keeps a value from
        ' an earlier run.
        SavingsAllow = False : LoanAllow = False : DepositAllow = False : FinanceAllow = False
        ' DepositAllow is set by company code alone, not by the project list.
        If (UCase(Trim(compcode)) = "SKSUN") Or (UCase(Trim(compcode)) = "KGL12") Then DepositAllow = True

        With CboProject
            Dim I As Integer
            ' Starts at index 1, so item 0, which Load later checks as the default, is not
            ' examined for a project code.
            For I = 1 To .Items.Count - 1
                ' Takes the text after the first backtick and converts it with Val. For example,
                ' "Name`12" gives 12, which sets FinanceAllow on the line below the next. With no
                ' backtick, InStr returns 0, Mid starts at character 1, and Val of a leading name
                ' yields 0, so no flag is set.
                If Val(Trim(Mid(Trim(.Items(I).Text), InStr(Trim(.Items(I).Text), "`") + 1))) = 1 Then SavingsAllow = True
                If Val(Trim(Mid(Trim(.Items(I).Text), InStr(Trim(.Items(I).Text), "`") + 1))) = 2 Then LoanAllow = True
                If Val(Trim(Mid(Trim(.Items(I).Text), InStr(Trim(.Items(I).Text), "`") + 1))) = 12 Then FinanceAllow = True
            Next
        End With

        ' For this fixed list of company codes, the branch list is limited to the MULTYBRANCHCODE
        ' parameter, which is spliced into an SQL IN list and so must be comma-separated numeric
        ' codes. When that parameter is blank, only Val(DefaultBranch) is used.
        If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Then
            CboBranch = FillListView(CboBranch, 550, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", conset.MainCon, "")
        ElseIf Not HeadOffice Then
            ' A company that is not the head office sees only the branch whose compcode matches
            ' its own. Single quotes are doubled so the code stays a valid SQL string literal.
            CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select BranchCode from Branch where compcode='" & Replace(Trim(compcode), "'", "''") & "')", conset.MainCon, "")
        Else
            ' The head office sees every active branch. The last argument supplies the text passed
            ' to FillListView for its header or first entry.
            CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' ", conset.MainCon, "ALL                 BRANCH NAME")
        End If
        ' Scrolls the list back to its first entry after the refill.
        If CboBranch.Items.Count >= 1 Then CboBranch.TopItem = CboBranch.Items(0)
        ' Item 0 of each list is checked by default. For the branch list, a checked item 0 makes
        ' the Ctrl+P print title include every branch name.
        If CboProject.Items.Count > 0 Then CboProject.Items(0).Checked = True
        If CboBranch.Items.Count > 0 Then CboBranch.Items(0).Checked = True
        CboProject.Focus()
        ' Runs the report with whatever the date pickers hold when the form loads.
        CmdOk_Click(CmdOk, EventArgs.Empty)
    End Sub
    ''' <summary>
    ''' Enter moves focus from the from-date picker to the to-date picker.
    ''' </summary>
    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then DtpToDate.Focus()
    End Sub
    ''' <summary>
    ''' Enter on the to-date picker moves focus to OK, which completes the keyboard path from the
    ''' project list to OK.
    ''' </summary>
    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then CmdOk.Focus()
    End Sub
    ''' <summary>
    ''' Rebuilds the grid from scratch in four steps: opening stock, header rows, the SKMonRep work
    ''' table, and then a read of that table grouped by date and entry point. Grid rows are written
    ''' in the order the second query returns its records, and running stock depends on that order.
    ''' </summary>
    Private Sub CmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOk.Click
        ' The payments grid is hidden whenever the report is rebuilt. Its Escape handler does the
        ' same.
        MsfPayments.Visible = False
        With MsfReport
            Dim ProdOP As Double
            Dim OnlyIssue As Double
            Dim OnlyProduction As Double
            Dim AllProduction As Double
            Dim AllSalesWt As Double
            Dim kallapettysub As Double
            Dim AllStkSubProCode As String
            Dim RES As SqlClient.SqlDataReader
            Dim StrRes As String
            ' These locals carry running totals across every record of one run. Stock for each
            ' date therefore includes all earlier dates plus the opening balance.
            OnlyProduction = 0 : ProdOP = 0 : AllSalesWt = 0 : OnlyIssue = 0
            AllProduction = 0 : kallapettysub = 0
            Dim KasSutti, Exp1 As String
            Dim SalCode As Double
            AllStkSubProCode = ""
            KasSutti = "" : Exp1 = "" : SalCode = 0
            StrRes = ""
            ' KATTISUBPROCODE holds a comma list of sub-product codes. When it is set, the report
            ' tracks those codes (the boulder side) apart from other saleable products (the
            ' material side).
            AllStkSubProCode = Trim(SKPARAMCONTROL("KATTISUBPROCODE", "ParamText"))
            StrRes = AllStkSubProCode
            ' Because AllStkSubProCode is emptied right after the parameter is copied to StrRes,
            ' every test of it below finds it blank and adds no extra SubCode filter.
            AllStkSubProCode = ""
            ' With a sub-product list, two opening balances are read: OnlyProduction for the
            ' listed codes and ProdOP for all other saleable sub-products.
            If Trim(StrRes) <> "" Then
                ' Net pieces before the from date: RecIss 'R' adds, anything else subtracts, and
                ' rows with de='Y' are left out. For example, 500 received and 320 issued gives
                ' 180.
                RES = SKDATA("Select sum(Case when RecIss='R' then Pieces else -Pieces end) Qty from InventoryTrans where isnull(de,'')<>'Y' and isnull(SubCode,0) in(" & Trim(StrRes) & ") " & IIf(Trim(AllStkSubProCode) = "", "", " and isnull(SubCode,0) in(" & AllStkSubProCode & ")") & " and Trandate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "'", TranCon)
                ' SUM returns NULL when no rows match. RES("Qty") & "" then becomes an empty
                ' string and Val turns it into 0, so an empty history gives a zero opening.
                If RES.Read Then OnlyProduction = Format(Val(RES("Qty") & ""), "0.000")
                RES.Close()
                ' Covers the sub-products outside the list that SubProduct in the main database
                ' marks with Sales='Y'.
                RES = SKDATA("Select sum(Case when RecIss='R' then Pieces else -Pieces end) Qty from InventoryTrans where isnull(de,'')<>'Y' and isnull(SubCode,0) not in(" & Trim(StrRes) & ") " & IIf(Trim(AllStkSubProCode) = "", "", " and isnull(SubCode,0) in(" & AllStkSubProCode & ")") & " and isnull(SubCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where isnull(Sales,'')='Y') and Trandate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "'", TranCon)
                If RES.Read Then ProdOP = Format(Val(RES("Qty") & ""), "0.000")
                RES.Close()
            Else
                ' Without a list, every saleable sub-product goes into ProdOP and OnlyProduction
                ' stays 0, so the Boulders stock column starts from zero.
                RES = SKDATA("Select sum(Case when RecIss='R' then Pieces else -Pieces end) Qty from InventoryTrans where isnull(de,'')<>'Y' " & IIf(Trim(AllStkSubProCode) = "", "", " and isnull(SubCode,0) in(" & AllStkSubProCode & ")") & " and isnull(SubCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where isnull(Sales,'')='Y') and Trandate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "'", TranCon)
                If RES.Read Then ProdOP = Format(Val(RES("Qty") & ""), "0.000")
                RES.Close()
            End If
            '------------------------------------------------------------------
            '-------Cell Style Defination For Group or Heading-----------------
            '------------------------------------------------------------------
            Dim CS As C1.Win.C1FlexGrid.CellStyle : Dim CS1 As C1.Win.C1FlexGrid.CellStyle : Dim CS2 As C1.Win.C1FlexGrid.CellStyle : Dim CS3 As C1.Win.C1FlexGrid.CellStyle
            Dim CS4 As C1.Win.C1FlexGrid.CellStyle : Dim CS5 As C1.Win.C1FlexGrid.CellStyle : Dim CS6 As C1.Win.C1FlexGrid.CellStyle : Dim CS7 As C1.Win.C1FlexGrid.CellStyle
            Dim CS8 As C1.Win.C1FlexGrid.CellStyle : Dim CS9 As C1.Win.C1FlexGrid.CellStyle
            Dim CS10 As C1.Win.C1FlexGrid.CellStyle : Dim CS11 As C1.Win.C1FlexGrid.CellStyle
            CS = Nothing : CS1 = Nothing : CS2 = Nothing : CS3 = Nothing
            CS4 = Nothing : CS5 = Nothing : CS6 = Nothing : CS7 = Nothing
            CS8 = Nothing : CS9 = Nothing : CS10 = Nothing : CS11 = Nothing

            ' Named styles are added to the grid's style collection. CS8, the yellow style, is
            ' applied to every cell of the total row further down.
            CS8 = .Styles.Add("Yellow") : CS8.BackColor = Color.Yellow
            CS2 = .Styles.Add("cyan") : CS2.BackColor = Color.Cyan
            CS = .Styles.Add("Blue") : CS.BackColor = Color.LightPink
            CS1 = .Styles.Add("Green") : CS1.BackColor = Color.Lime
            ' Clear empties the grid before the counts are reset, so rows from an earlier run
            ' cannot survive. Columns 0 to 33 are available, and row 0 becomes the top header.
            .Clear()
            .Cols.Count = 34
            .Rows.Count = 1
            .Row = .Rows.Count - 1

            .Item(.Row, 0) = "Sno"
            ' Column 0 (Sno) and column 2 are hidden. The date sits in column 1 and the figures
            ' start at column 3.
            .Cols(0).Visible = False
            .Cols(2).Visible = False

            .Item(.Row, 1) = "Date"
            ' The same caption is repeated in adjacent cells so that free merging joins them into
            ' one group heading above the Day/Night/Total captions of row 1.
            .Item(.Row, 3) = "Production"
            .Item(.Row, 4) = "Production"
            .Item(.Row, 5) = "Production"

            .Item(.Row, 6) = "Day Sales"
            .Item(.Row, 7) = "Day Sales"
            .Item(.Row, 8) = "Day Sales"

            .Item(.Row, 9) = "Night Sales"
            .Item(.Row, 10) = "Night Sales"
            .Item(.Row, 11) = "Night Sales"

            .Item(.Row, 12) = "Total Sales"
            .Item(.Row, 13) = "Total Sales"
            .Item(.Row, 14) = "Total Sales"

            .Item(.Row, 15) = "Stock"
            .Item(.Row, 16) = "Stock"
            .Item(.Row, 17) = "Stock"

            .Item(.Row, 18) = "ProductionCost"
            .Item(.Row, 19) = "ProductionCost"
            .Item(.Row, 20) = "ProductionCost"

            .Item(.Row, 21) = "Sales Amount"
            .Item(.Row, 22) = "Sales Amount"
            .Item(.Row, 23) = "Sales Amount"

            .Item(.Row, 24) = "Stock"
            .Item(.Row, 25) = "Production Cost"
            .Item(.Row, 26) = "Sales"
            .Item(.Row, 27) = "Gross Profit Loss"
            .Item(.Row, 28) = "Gross Profit Loss"
            .Item(.Row, 29) = "Loan"
            .Item(.Row, 30) = "Salary"
            .Item(.Row, 31) = "Others"
            .Item(.Row, 32) = "MD"
            .Item(.Row, 33) = "Net Profit"

            ' Free merging, enabled for row 0, joins neighbouring cells that hold equal text into
            ' one centred cell.
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            '-------------------------------------------------
            .Rows.Count = .Rows.Count + 1
            ' Second header row with the sub-captions under each group.
            .Row = .Rows.Count - 1
            .Item(.Row, 3) = "Day"
            .Item(.Row, 4) = "Night"
            .Item(.Row, 5) = "Total"

            .Item(.Row, 6) = "Crusher"
            .Item(.Row, 7) = "Delivery"
            .Item(.Row, 8) = "Total"

            .Item(.Row, 9) = "Crusher"
            .Item(.Row, 10) = "Delivery"
            .Item(.Row, 11) = "Total"

            .Item(.Row, 12) = "Crusher"
            .Item(.Row, 13) = "Delivery"
            .Item(.Row, 14) = "Total"

            .Item(.Row, 15) = "Material"
            .Item(.Row, 16) = "Boulders"
            .Item(.Row, 17) = "Total"
            .Item(.Row, 18) = "Venk (110)"
            .Item(.Row, 19) = "O&M (7.5)"
            ' Only the caption of column 20 depends on the company code. The column holds the EXP1
            ' amounts in both cases.
            If UCase(Trim(compcode)) = "SRR80" Or UCase(Trim(compcode)) = "SRR81" Or UCase(Trim(compcode)) = "SRR82" Or UCase(Trim(compcode)) = "SRRAP" Then
                .Item(.Row, 20) = "RBM"
            Else
                .Item(.Row, 20) = "KBM"
            End If

            .Item(.Row, 21) = "Crusher"
            .Item(.Row, 22) = "Delivery"
            .Item(.Row, 23) = "Total"

            .Item(.Row, 24) = "Value"
            .Item(.Row, 25) = "Per Ton"
            .Item(.Row, 26) = "Per Ton"
            .Item(.Row, 27) = "Per Ton"
            .Item(.Row, 28) = "Amount"
            .Item(.Row, 29) = "Repayments"
            .Item(.Row, 30) = "Expenses"
            .Item(.Row, 31) = "Expenses"
            .Item(.Row, 32) = "Drawings"
            .Item(.Row, 33) = "Loss"

            .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            ' Two fixed rows keep both header rows in place while scrolling. Data rows therefore
            ' start at row 2.
            .Rows.Fixed = 2

            ' Both expense parameters are comma lists of account codes spliced into IN lists.
            ' SALARYCODE is read as one number. A blank list or a zero code drops the matching
            ' UNION block.
            KasSutti = Trim(SKPARAMCONTROL("EXPENSESACCODES", "ParamText"))
            Exp1 = Trim(SKPARAMCONTROL("EXPENSESACCODES1", "ParamText"))
            SalCode = Val(Trim(SKPARAMCONTROL("SALARYCODE", "PARAMLONG")))
            '----------------------Day Book Query Formation------------------------------------ 
            Dim SSQL As String
            ' With a sub-product list, sales are split into SAB (listed codes) and SAM (others),
            ' and production into PUB and PUM. Without a list, only SAM and PUM rows are produced,
            ' so the Boulders stock figures come from the opening balance alone.
            If Trim(StrRes) <> "" Then
                '---------------------Day Book Select Query formation----------------
                SSQL = "select RDate,SUM(pieces) Qty,SUM(Total) Amount, "
                ' Day and night are split on uptime, which is compared as a time on the base date
                ' 1900-01-01. BETWEEN is inclusive, so 12:00:00 counts as day and 12:00:01 as
                ' night.
                SSQL = SSQL & "sum(case when uptime between '1900-01-01 00:00:00.000' and '1900-01-01 12:00:00.000' then Pieces else 0 end) DSalQty,"
                SSQL = SSQL & "sum(case when uptime between '1900-01-01 00:00:00.000' and '1900-01-01 12:00:00.000' then 0 else Pieces end) NSalQty,"
                SSQL = SSQL & "sum(case when uptime between '1900-01-01 00:00:00.000' and '1900-01-01 12:00:00.000' then Total else 0 end) DSalAmt,"
                ' EntryPoint is 'D' when Hold is 'D' and 'C' otherwise. In the grid fill, 'D' rows
                ' go to the Delivery columns and all other rows to the Crusher columns.
                SSQL = SSQL & "sum(case when uptime between '1900-01-01 00:00:00.000' and '1900-01-01 12:00:00.000' then 0 else Total end) NSalAmt,'SAB' Flag,(Case when isnull(Hold,'')='D' then 'D' else 'C' end) EntryPoint "
                ' SELECT ... INTO creates SKMonRep plus the node id from the first SELECT of the
                ' UNION, which fixes the column names and types for every later block. Rows whose
                ' PONO is 'START' are left out, and the date range includes both end dates.
                SSQL = SSQL & " into SKMonRep" & Trim(Node_Id) & " from Sales D where isnull(PONO,'')<>'START' and ISNULL(de,'')<>'Y' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                SSQL = SSQL & " and isnull(D.subCode,0) in(" & StrRes & ") "
                SSQL = SSQL & " Group by RDate,(Case when isnull(Hold,'')='D' then 'D' else 'C' end) "
                SSQL = SSQL & " union all select RDate,SUM(pieces) Qty,SUM(Total) Amount, "
                SSQL = SSQL & "sum(case when uptime between '1900-01-01 00:00:00.000' and '1900-01-01 12:00:00.000' then Pieces else 0 end) DSalQty,"
                SSQL = SSQL & "sum(case when uptime between '1900-01-01 00:00:00.000' and '1900-01-01 12:00:00.000' then 0 else Pieces end) NSalQty,"
                SSQL = SSQL & "sum(case when uptime between '1900-01-01 00:00:00.000' and '1900-01-01 12:00:00.000' then Total else 0 end) DSalAmt,"
                SSQL = SSQL & "sum(case when uptime between '1900-01-01 00:00:00.000' and '1900-01-01 12:00:00.000' then 0 else Total end) NSalAmt,'SAM' Flag,(Case when isnull(Hold,'')='D' then 'D' else 'C' end) EntryPoint "
                SSQL = SSQL & " from Sales D where isnull(PONO,'')<>'START' and ISNULL(de,'')<>'Y' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                SSQL = SSQL & " and isnull(D.subCode,0) not in(" & StrRes & ") "
                SSQL = SSQL & " Group by RDate,(Case when isnull(Hold,'')='D' then 'D' else 'C' end) "
                ' Production is read from InventoryTrans receipts with BType 'PU' and BillNo
                ' starting 'PUM'. OrderNo 'DAY' marks a day shift, and value is pieces times MRP.
                ' An empty EntryPoint lets these rows group apart from the sales rows of the same
                ' date.
                SSQL = SSQL & " union all select TranDate RDate,SUM(pieces) Qty,SUM(isnull(Pieces,0)*isnull(MRP,0)) Amount,"
                SSQL = SSQL & "sum(case when isnull(OrderNo,'')='DAY' then Pieces else 0 end) DSalQty,"
                SSQL = SSQL & "sum(case when isnull(OrderNo,'')='DAY' then 0 else Pieces end) NSalQty,"
                SSQL = SSQL & "sum(case when isnull(OrderNo,'')='DAY' then isnull(Pieces,0)*isnull(MRP,0) else 0 end) DSalAmt,"
                SSQL = SSQL & "sum(case when isnull(OrderNo,'')='DAY' then 0 else isnull(Pieces,0)*isnull(MRP,0) end) NSalAmt,'PUB' Flag,'' EntryPoint "
                SSQL = SSQL & " from InventoryTrans D where ISNULL(de,'')<>'Y' and TranDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                SSQL = SSQL & " and isnull(D.subCode,0) in(" & StrRes & ") "
                If Trim(AllStkSubProCode) <> "" Then SSQL = SSQL & " and isnull(SubCode,0) in(" & AllStkSubProCode & ") "
                SSQL = SSQL & " and BType='PU' and RecIss='R' and BillNo like 'PUM%' Group by TranDate "
                SSQL = SSQL & " union all select TranDate RDate,SUM(pieces) Qty,SUM(isnull(Pieces,0)*isnull(MRP,0)) Amount,"
                SSQL = SSQL & "sum(case when isnull(OrderNo,'')='DAY' then Pieces else 0 end) DSalQty,"
                SSQL = SSQL & "sum(case when isnull(OrderNo,'')='DAY' then 0 else Pieces end) NSalQty,"
                SSQL = SSQL & "sum(case when isnull(OrderNo,'')='DAY' then isnull(Pieces,0)*isnull(MRP,0) else 0 end) DSalAmt,"
                SSQL = SSQL & "sum(case when isnull(OrderNo,'')='DAY' then 0 else isnull(Pieces,0)*isnull(MRP,0) end) NSalAmt,'PUM' Flag,'' EntryPoint "
                SSQL = SSQL & " from InventoryTrans D where ISNULL(de,'')<>'Y' and TranDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                SSQL = SSQL & " and isnull(D.subCode,0) not in(" & StrRes & ") "
                ' The material-side production is limited to sub-products marked saleable,
                ' matching the opening balance that ProdOP was read from.
                SSQL = SSQL & " and isnull(SubCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where isnull(Sales,'')='Y') "
                If Trim(AllStkSubProCode) <> "" Then SSQL = SSQL & " and isnull(SubCode,0) in(" & AllStkSubProCode & ") "
                SSQL = SSQL & " and BType='PU' and RecIss='R' and BillNo like 'PUM%' Group by TranDate "
            Else
                '---------------------Day Book Select Query formation----------------
                SSQL = "select RDate,SUM(pieces) Qty,SUM(Total) Amount, "
                SSQL = SSQL & "sum(case when uptime between '1900-01-01 00:00:00.000' and '1900-01-01 12:00:00.000' then Pieces else 0 end) DSalQty,"
                SSQL = SSQL & "sum(case when uptime between '1900-01-01 00:00:00.000' and '1900-01-01 12:00:00.000' then 0 else Pieces end) NSalQty,"
                SSQL = SSQL & "sum(case when uptime between '1900-01-01 00:00:00.000' and '1900-01-01 12:00:00.000' then Total else 0 end) DSalAmt,"
                SSQL = SSQL & "sum(case when uptime between '1900-01-01 00:00:00.000' and '1900-01-01 12:00:00.000' then 0 else Total end) NSalAmt,'SAM' Flag,(Case when isnull(Hold,'')='D' then 'D' else 'C' end) EntryPoint "
                SSQL = SSQL & " into SKMonRep" & Trim(Node_Id) & " from Sales D where isnull(PONO,'')<>'START' and ISNULL(de,'')<>'Y' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' Group by RDate,(Case when isnull(Hold,'')='D' then 'D' else 'C' end) "
                SSQL = SSQL & " union all select TranDate RDate,SUM(pieces) Qty,SUM(isnull(Pieces,0)*isnull(MRP,0)) Amount,"
                SSQL = SSQL & "sum(case when isnull(OrderNo,'')='DAY' then Pieces else 0 end) DSalQty,"
                SSQL = SSQL & "sum(case when isnull(OrderNo,'')='DAY' then 0 else Pieces end) NSalQty,"
                SSQL = SSQL & "sum(case when isnull(OrderNo,'')='DAY' then isnull(Pieces,0)*isnull(MRP,0) else 0 end) DSalAmt,"
                SSQL = SSQL & "sum(case when isnull(OrderNo,'')='DAY' then 0 else isnull(Pieces,0)*isnull(MRP,0) end) NSalAmt,'PUM' Flag,'' EntryPoint "
                SSQL = SSQL & " from InventoryTrans D where ISNULL(de,'')<>'Y' and TranDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SubCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where isnull(Sales,'')='Y') "
                If Trim(AllStkSubProCode) <> "" Then SSQL = SSQL & " and isnull(SubCode,0) in(" & AllStkSubProCode & ") "
                SSQL = SSQL & " and BType='PU' and RecIss='R' and BillNo like 'PUM%' Group by TranDate "
            End If
            ' MD rows combine DPurchase and Collection for one customer code. Issues count as
            ' positive and every other RecIss as negative, so each date holds a net amount.
            SSQL = SSQL & " union all select RDate,0 Qty,"
            SSQL = SSQL & " sum(Case when isnull(RecIss,'')='I' then Amount Else -Amount end) Amount,"
            SSQL = SSQL & "0 DSalQty,0 NSalQty,0 DSalAmt,0 NSalAmt,'MD' Flag,'' EntryPoint from DPurchase "
            SSQL = SSQL & " where CusCode=87.00001 and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' "
            SSQL = SSQL & " group by Rdate "
            SSQL = SSQL & " union all select RDate,0 Qty,"
            SSQL = SSQL & " sum(Case when isnull(RecIss,'')='I' then Amount Else -Amount end) Amount,"
            SSQL = SSQL & "0 DSalQty,0 NSalQty,0 DSalAmt,0 NSalAmt,'MD' Flag,'' EntryPoint from Collection "
            SSQL = SSQL & " where CusCode=87.00001 and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' "
            SSQL = SSQL & " group by Rdate "
            ' Expense rows count issues only (other rows add 0) and are skipped entirely when the
            ' parameter is blank.
            If Trim(KasSutti) <> "" Then
                SSQL = SSQL & " union all select RDate,0 Qty,"
                SSQL = SSQL & " sum(Case when isnull(RecIss,'')='I' then Amount Else 0 end) Amount,"
                SSQL = SSQL & "0 DSalQty,0 NSalQty,0 DSalAmt,0 NSalAmt,'EXP' Flag,'' EntryPoint from DPurchase "
                SSQL = SSQL & " where CusCode in(" & Trim(KasSutti) & ") and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' "
                SSQL = SSQL & " group by Rdate "
                SSQL = SSQL & " union all select RDate,0 Qty,"
                SSQL = SSQL & " sum(Case when isnull(RecIss,'')='I' then Amount Else 0 end) Amount,"
                SSQL = SSQL & "0 DSalQty,0 NSalQty,0 DSalAmt,0 NSalAmt,'EXP' Flag,'' EntryPoint from Collection "
                SSQL = SSQL & " where CusCode in(" & Trim(KasSutti) & ") and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' "
                SSQL = SSQL & " group by Rdate "
            End If
            ' EXP1 rows are built the same way and later fill column 20, the third production-cost
            ' column.
            If Trim(Exp1) <> "" Then
                SSQL = SSQL & " union all select RDate,0 Qty,"
                SSQL = SSQL & " sum(Case when isnull(RecIss,'')='I' then Amount Else 0 end) Amount,"
                SSQL = SSQL & "0 DSalQty,0 NSalQty,0 DSalAmt,0 NSalAmt,'EXP1' Flag,'' EntryPoint from DPurchase "
                SSQL = SSQL & " where CusCode in(" & Trim(Exp1) & ") and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' "
                SSQL = SSQL & " group by Rdate "
                SSQL = SSQL & " union all select RDate,0 Qty,"
                SSQL = SSQL & " sum(Case when isnull(RecIss,'')='I' then Amount Else 0 end) Amount,"
                SSQL = SSQL & "0 DSalQty,0 NSalQty,0 DSalAmt,0 NSalAmt,'EXP1' Flag,'' EntryPoint from Collection "
                SSQL = SSQL & " where CusCode in(" & Trim(Exp1) & ") and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' "
                SSQL = SSQL & " group by Rdate "
            End If
            ' Salary rows use the single SALARYCODE value and later fill column 30.
            If Val(SalCode) <> 0 Then
                SSQL = SSQL & " union all select RDate,0 Qty,"
                SSQL = SSQL & " sum(Case when isnull(RecIss,'')='I' then Amount Else 0 end) Amount,"
                SSQL = SSQL & "0 DSalQty,0 NSalQty,0 DSalAmt,0 NSalAmt,'SAL' Flag,'' EntryPoint from DPurchase "
                SSQL = SSQL & " where CusCode in(" & Val(SalCode) & ") and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' "
                SSQL = SSQL & " group by Rdate "
                SSQL = SSQL & " union all select RDate,0 Qty,"
                SSQL = SSQL & " sum(Case when isnull(RecIss,'')='I' then Amount Else 0 end) Amount,"
                SSQL = SSQL & "0 DSalQty,0 NSalQty,0 DSalAmt,0 NSalAmt,'SAL' Flag,'' EntryPoint from Collection "
                SSQL = SSQL & " where CusCode in(" & Val(SalCode) & ") and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' "
                SSQL = SSQL & " group by Rdate "
            End If

            '-------------------Day Book Table Clear-------------------------------
            SKCLEAR("SKMonRep" & Trim(Node_Id), TranCon)
            '-------------------Day Book Table Create------------------------------
            If Not SKCREATE(SSQL, TranCon) Then
                MsgBox("Create Error Kindly ReTry") : Exit Sub
            End If

            ' Second pass over the work table. Sno 0 records are per date and entry point, and the
            ' UNION's Sno 1 records are per entry point with a NULL date, giving the period
            ' totals. Ordering by Sno puts every total record after every dated one, and the flag
            ' filters route each source into its own column set.
            SSQL = "select 0 Sno,RDate,EntryPoint,sum(case when Flag in('SAB','SAM') then Qty else 0 end) SQty,sum(case when Flag in('SAB','SAM') then Amount else 0 end) SAmt,"
            SSQL = SSQL & " sum(case when Flag in('SAB','SAM') then DSalQty else 0 end) DSQty,sum(case when Flag in('SAB','SAM') then NSalQty else 0 end) NSQty,"
            SSQL = SSQL & " SUM(case when Flag in('SAB','SAM') then DSalAmt else 0 end) DSAmt,SUM(case when Flag in('SAB','SAM') then NSalAmt else 0 end) NSAmt,"
            SSQL = SSQL & " sum(case when Flag in('SAB') then DSalQty else 0 end) DSABQty,sum(case when Flag in('SAB') then NSalQty else 0 end) NSABQty,"
            SSQL = SSQL & " SUM(case when Flag in('SAB') then DSalAmt else 0 end) DSABAmt,SUM(case when Flag in('SaB') then NSalAmt else 0 end) NSABAmt,"
            SSQL = SSQL & " sum(case when Flag in('SaM') then DSalQty else 0 end) DSAMQty,sum(case when Flag in('SaM') then NSalQty else 0 end) NSAMQty,"
            SSQL = SSQL & " SUM(case when Flag in('SAM') then DSalAmt else 0 end) DSAMAmt,SUM(case when Flag in('SAM') then NSalAmt else 0 end) NSAMAmt,"
            SSQL = SSQL & " sum(case when Flag in('PUM','PUB') then Qty else 0 end) PQty,sum(case when Flag in('PUM','PUB') then Amount else 0 end) PAmt,"
            SSQL = SSQL & " sum(case when Flag in('PUM','PUB') then DSalQty else 0 end) DPQty,sum(case when Flag in('PUM','PUB') then NSalQty else 0 end) NPQty,"
            SSQL = SSQL & " SUM(case when Flag in('PUM','PUB') then DSalAmt else 0 end) DPAmt,SUM(case when Flag in('PUM','PUB') then NSalAmt else 0 end) NPAmt,SUM(case when Flag='MD' then Amount else 0 end) MD,SUM(case when Flag='EXP' then Amount else 0 end) EXP,SUM(case when Flag='EXP1' then Amount else 0 end) EXP1,SUM(case when Flag='SAL' then Amount else 0 end) SALARY, "
            SSQL = SSQL & " sum(case when Flag in('PUB') then DSalQty else 0 end) DPUBQty,sum(case when Flag in('PUB') then NSalQty else 0 end) NPUBQty,"
            SSQL = SSQL & " SUM(case when Flag in('PUB') then DSalAmt else 0 end) DPUBAmt,SUM(case when Flag in('PUB') then NSalAmt else 0 end) NPUBAmt,"
            SSQL = SSQL & " sum(case when Flag in('PUM') then DSalQty else 0 end) DPUMQty,sum(case when Flag in('PUM') then NSalQty else 0 end) NPUMQty,"
            SSQL = SSQL & " SUM(case when Flag in('PUM') then DSalAmt else 0 end) DPUMAmt,SUM(case when Flag in('PUM') then NSalAmt else 0 end) NPUMAmt"
            SSQL = SSQL & " from SKMonRep" & Trim(Node_Id) & " group by RDate,EntryPoint"
            SSQL = SSQL & " union all select 1 Sno,Null RDate,EntryPoint,sum(case when Flag in('SAB','SAM') then Qty else 0 end) SQty,sum(case when Flag in('SAB','SAM') then Amount else 0 end) SAmt,"
            SSQL = SSQL & " sum(case when Flag in('SAB','SAM') then DSalQty else 0 end) DSQty,sum(case when Flag in('SAB','SAM') then NSalQty else 0 end) NSQty,"
            SSQL = SSQL & " SUM(case when Flag in('SAB','SAM') then DSalAmt else 0 end) DSAmt,SUM(case when Flag in('SAB','SAM') then NSalAmt else 0 end) NSAmt,"
            SSQL = SSQL & " sum(case when Flag in('SAB') then DSalQty else 0 end) DSABQty,sum(case when Flag in('SAB') then NSalQty else 0 end) NSABQty,"
            SSQL = SSQL & " SUM(case when Flag in('SAB') then DSalAmt else 0 end) DSABAmt,SUM(case when Flag in('SaB') then NSalAmt else 0 end) NSABAmt,"
            SSQL = SSQL & " sum(case when Flag in('SaM') then DSalQty else 0 end) DSAMQty,sum(case when Flag in('SaM') then NSalQty else 0 end) NSAMQty,"
            SSQL = SSQL & " SUM(case when Flag in('SAM') then DSalAmt else 0 end) DSAMAmt,SUM(case when Flag in('SAM') then NSalAmt else 0 end) NSAMAmt,"
            SSQL = SSQL & " sum(case when Flag in('PUM','PUB') then Qty else 0 end) PQty,sum(case when Flag in('PUM','PUB') then Amount else 0 end) PAmt,"
            SSQL = SSQL & " sum(case when Flag in('PUM','PUB') then DSalQty else 0 end) DPQty,sum(case when Flag in('PUM','PUB') then NSalQty else 0 end) NPQty,"
            SSQL = SSQL & " SUM(case when Flag in('PUM','PUB') then DSalAmt else 0 end) DPAmt,SUM(case when Flag in('PUM','PUB') then NSalAmt else 0 end) NPAmt,SUM(case when Flag='MD' then Amount else 0 end) MD,SUM(case when Flag='EXP' then Amount else 0 end) EXP,SUM(case when Flag='EXP1' then Amount else 0 end) EXP1,SUM(case when Flag='SAL' then Amount else 0 end) SALARY, "
            SSQL = SSQL & " sum(case when Flag in('PUB') then DSalQty else 0 end) DPUBQty,sum(case when Flag in('PUB') then NSalQty else 0 end) NPUBQty,"
            SSQL = SSQL & " SUM(case when Flag in('PUB') then DSalAmt else 0 end) DPUBAmt,SUM(case when Flag in('PUB') then NSalAmt else 0 end) NPUBAmt,"
            SSQL = SSQL & " sum(case when Flag in('PUM') then DSalQty else 0 end) DPUMQty,sum(case when Flag in('PUM') then NSalQty else 0 end) NPUMQty,"
            SSQL = SSQL & " SUM(case when Flag in('PUM') then DSalAmt else 0 end) DPUMAmt,SUM(case when Flag in('PUM') then NSalAmt else 0 end) NPUMAmt"
            SSQL = SSQL & " from SKMonRep" & Trim(Node_Id) & " group by EntryPoint"
            SSQL = SSQL & " Order by Sno,RDate,EntryPoint "
            ' The reader stays open until the Finally block below closes it.
            RES = SKDATA(SSQL, TranCon)
            Dim ChkDDate As String
            ' ChkDDate holds the key of the grid row now being filled: a date string for detail
            ' rows or "1" for the total row. "X" matches neither, so the first record always opens
            ' a new row.
            ChkDDate = "X"
            Try
            While RES.Read
                ' A detail record opens a grid row only when its date differs from the last one.
                ' The C, D and empty entry-point records of one date therefore add into the same
                ' row.
                If Val(RES("Sno") & "") = 0 Then
                    If UCase(Trim(ChkDDate)) <> UCase(Format(RES("RDate"), "dd/MMM/yyyy")) Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        If Val(RES("Sno") & "") = 0 Then
                            .Item(.Row, 1) = Format(RES("RDate"), "dd/MMM/yyyy")
                        Else
                            For I As Integer = 0 To .Cols.Count - 1
                                .SetCellStyle(.Row, I, CS8)
                            Next
                        End If
                        ChkDDate = UCase(Format(RES("RDate"), "dd/MMM/yyyy"))
                    End If
                Else
                    ' The first total record opens one yellow row. Later total records for other
                    ' entry points find ChkDDate already "1" and add into that same row.
                    If UCase(Trim(ChkDDate)) <> Trim(RES("Sno") & "") Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        For I As Integer = 0 To .Cols.Count - 1
                            .SetCellStyle(.Row, I, CS8)
                        Next
                    End If
                    ChkDDate = Trim(RES("Sno") & "")
                End If
                ' The cells are added to rather than overwritten because several records can land
                ' on one row. Val of a cell plus a formatted string is numeric addition under late
                ' binding. Columns 12 and 13 collect day and night together for Crusher and
                ' Delivery.
                If UCase(Trim(RES("EntryPoint") & "")) = "D" Then
                    .Item(.Row, 7) = (Val(.Item(.Row, 7) & "") + Format(Val(RES("DSQty") & ""), "0"))
                    .Item(.Row, 13) = (Val(.Item(.Row, 13) & "") + Format(Val(RES("DSQty") & ""), "0"))
                Else
                    .Item(.Row, 6) = (Val(.Item(.Row, 6) & "") + Format(Val(RES("DSQty") & ""), "0"))
                    .Item(.Row, 12) = (Val(.Item(.Row, 12) & "") + Format(Val(RES("DSQty") & ""), "0"))
                End If
                ' The day total is recalculated from its two cells after each record, so it stays
                ' right however many records feed the row.
                .Item(.Row, 8) = Format(Val(.Item(.Row, 6) & "") + Val(.Item(.Row, 7) & ""), "0")
                If UCase(Trim(RES("EntryPoint") & "")) = "D" Then
                    .Item(.Row, 10) = (Val(.Item(.Row, 10) & "") + Format(Val(RES("NSQty") & ""), "0"))
                    .Item(.Row, 13) = (Val(.Item(.Row, 13) & "") + Format(Val(RES("NSQty") & ""), "0"))
                Else
                    .Item(.Row, 9) = (Val(.Item(.Row, 9) & "") + Format(Val(RES("NSQty") & ""), "0"))
                    .Item(.Row, 12) = (Val(.Item(.Row, 12) & "") + Format(Val(RES("NSQty") & ""), "0"))
                End If
                .Item(.Row, 11) = Format(Val(.Item(.Row, 9) & "") + Val(.Item(.Row, 10) & ""), "0")
                ' Total sales quantity is day total plus night total. For example, 120 day and 180
                ' night gives 300.
                .Item(.Row, 14) = Format(Val(.Item(.Row, 8) & "") + Val(.Item(.Row, 11) & ""), "0")
                ' Production adds day and night pieces from both PUB and PUM, and column 5 holds
                ' their sum.
                .Item(.Row, 3) = (Val(.Item(.Row, 3) & "") + Format(Val(RES("DPQty") & ""), "0"))
                .Item(.Row, 4) = (Val(.Item(.Row, 4) & "") + Format(Val(RES("NPQty") & ""), "0"))
                .Item(.Row, 5) = Format(Val(.Item(.Row, 3) & "") + Val(.Item(.Row, 4) & ""), "0")
                ' Only detail records move the running accumulators. When the total row is reached
                ' they already hold the whole period, so the total row shows closing stock.
                If Val(RES("sno") & "") = 0 Then
                    kallapettysub = Val(kallapettysub) + Format(Val(RES("DPUBQty") & "") + Val(RES("NPUBQty") & ""), "0")
                    AllProduction = Val(AllProduction) + Format(Val(RES("DPUMQty") & "") + Val(RES("NPUMQty") & ""), "0")
                    OnlyIssue = Val(OnlyIssue) + Format(Val(RES("DSABQty") & "") + Val(RES("NSABQty") & ""), "0")
                    AllSalesWt = Val(AllSalesWt) + Format(Val(RES("DSAMQty") & "") + Val(RES("NSAMQty") & ""), "0")
                End If

                ' Material stock is ProdOP plus cumulative PUM production minus cumulative SAM
                ' sales. For example, 1,000 + 400 − 350 gives 1,050. Boulders stock follows the
                ' same rule with OnlyProduction, PUB and SAB.
                .Item(.Row, 15) = Format(Val(Val(ProdOP) + Val(AllProduction)) - Val(AllSalesWt), "0")
                .Item(.Row, 16) = Format(Val(Val(OnlyProduction) + Val(kallapettysub)) - Val(OnlyIssue), "0")
                .Item(.Row, 17) = Format(Val(.Item(.Row, 15)) + Val(.Item(.Row, 16)), "0")
                ' Production cost columns 18 and 19 scale the row's total production by the rates
                ' shown in their captions. For example, 40 tons gives 4,400 and 300.
                .Item(.Row, 18) = Format(Val(Format(Val(.Item(.Row, 5)), "0")) * 110, "0")
                .Item(.Row, 19) = Format(Val(Format(Val(.Item(.Row, 5)), "0")) * 7.5, "0")
                ' Column 20 adds up the EXP1 amounts.
                .Item(.Row, 20) = (Val(.Item(.Row, 20) & "") + Format(Val(RES("Exp1") & ""), "0"))
                ' Column 25 first holds the total production cost and is then turned into a
                ' per-ton figure. For example, (27,500 + 1,875 + 2,625) / 250 gives 128. The
                ' per-ton figure is 0 when there is no production.
                .Item(.Row, 25) = Val(.Item(.Row, 18)) + Val(.Item(.Row, 19)) + Val(.Item(.Row, 20))
                If Val(.Item(.Row, 5)) <> 0 Then .Item(.Row, 25) = Format(Val(.Item(.Row, 25)) / Val(.Item(.Row, 5)), "0") Else .Item(.Row, 25) = "0"
                ' Stock value is closing stock times per-ton cost. For example, 1,050 × 128 gives
                ' 134,400.
                .Item(.Row, 24) = Format(Val(.Item(.Row, 17)) * Val(.Item(.Row, 25)), "0")
                ' Sales amount is split by entry point in the same way as sales quantity, with
                ' Delivery in column 22 and Crusher in column 21.
                If UCase(Trim(RES("EntryPoint") & "")) = "D" Then
                    .Item(.Row, 22) = (Val(.Item(.Row, 22) & "") + Format(Val(RES("SAmt") & ""), "0"))
                Else
                    .Item(.Row, 21) = (Val(.Item(.Row, 21) & "") + Format(Val(RES("SAmt") & ""), "0"))
                End If
                .Item(.Row, 23) = Format(Val(.Item(.Row, 21) & "") + Val(.Item(.Row, 22) & ""), "0")
                ' Sales per ton is the total sales amount divided by the total quantity sold, or 0
                ' when nothing was sold. For example, 45,000 / 300 gives 150.
                If Val(.Item(.Row, 14)) <> 0 Then .Item(.Row, 26) = Format(Val(.Item(.Row, 23)) / Val(.Item(.Row, 14)), "0") Else .Item(.Row, 26) = "0"
                ' Gross profit per ton is sales per ton minus cost per ton. For example, 150 − 128
                ' gives 22.
                .Item(.Row, 27) = Format(Val(.Item(.Row, 26)) - Val(.Item(.Row, 25)), "0")
                ' Gross amount is the sales amount minus the three production cost columns. For
                ' example, 45,000 − 32,000 gives 13,000.
                .Item(.Row, 28) = Format(Val(.Item(.Row, 23)) - Val(Val(.Item(.Row, 18)) + Val(.Item(.Row, 19)) + Val(.Item(.Row, 20))), "0")
                ' Salary, other expenses and MD add into their columns in the same way as the
                ' quantities.
                .Item(.Row, 30) = (Val(.Item(.Row, 30) & "") + Format(Val(RES("Salary") & ""), "0"))
                .Item(.Row, 31) = (Val(.Item(.Row, 31) & "") + Format(Val(RES("Exp") & ""), "0"))
                .Item(.Row, 32) = (Val(.Item(.Row, 32) & "") + Format(Val(RES("MD") & ""), "0"))
                ' Net profit is gross amount minus columns 29 to 32, with empty cells counting as
                ' 0 through Val. For example, 13,000 − (0 + 3,000 + 1,500 + 500) gives 8,000.
                .Item(.Row, 33) = Format(Val(.Item(.Row, 28)) - Val(Val(.Item(.Row, 29)) + Val(.Item(.Row, 30)) + Val(.Item(.Row, 31)) + Val(.Item(.Row, 32))), "0")

            End While
            Finally
                ' The reader is closed even when writing to a cell throws. Otherwise the
                ' connection would stay busy for the next query.
                RES.Close()
            End Try
            ' Column widths are fitted after all rows are written, so they cover the longest
            ' figure.
            .AutoSizeCols()
        End With
    End Sub

    ''' <summary>
    ''' Minimizes instead of closing, so the grid keeps its contents and FormClosed is not raised.
    ''' Activated restores the size when the form comes back.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    Private Sub CboProject_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProject.Enter
        ' The list turns aqua on entry and white again in CboProject_Leave.
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' F1 reloads the project list with the same query Load uses. Enter moves on to the branch
    ''' list.
    ''' </summary>
    Private Sub CboProject_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboProject.KeyDown
        If e.KeyCode = Keys.F1 Then
            CboProject = FillListView(CboProject, 560, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N' Order By ProjectCode", conset.MainCon, "ALL")
        ElseIf e.KeyCode = Keys.Enter Then
            CboBranch.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Forwards to the button handler with the button as sender, so both paths behave the same.
    ''' </summary>
    Private Sub LinklblExit_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        CmdExit_Click(CmdExit, e)
    End Sub
    ''' <summary>
    ''' Forwards to CmdOk_Click, which rebuilds the whole grid.
    ''' </summary>
    Private Sub LinklblOK_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        CmdOk_Click(CmdOk, e)
    End Sub
    Private Sub DtpToDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpToDate.ValueChanged

    End Sub
    ''' <summary>
    ''' Enter copies the from-page value into the to-page box, a default of a single page.
    ''' </summary>
    Private Sub TxtFrPage_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFrPage.KeyDown
        If e.KeyCode = Keys.Enter Then TxtToPage.Text = TxtFrPage.Text
    End Sub
    Private Sub CboProject_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProject.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Compares the main form's two date pickers. When the from date is later, the timer is stopped
    ''' before the message so that further ticks cannot queue more messages, and End then stops the
    ''' application.
    ''' </summary>
    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub
    ''' <summary>
    ''' The parameter is typed Object, so BackColor is set through late binding and any control with
    ''' that property can be passed. A Pattern of 1 gives aqua, and any other value gives white.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)

    End Sub
    ''' <summary>
    ''' Enter moves to the from-date picker. F1 reloads the branch list under the same company-code
    ''' rules Load uses, and Alt+1 reloads it with the default branch added.
    ''' </summary>
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Then
                CboBranch = FillListView(CboBranch, 550, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", conset.MainCon, "")
            ElseIf UCase(Trim(compcode)) = "SRR18" Then
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select BranchCode from Branch where compcode='" & Replace(Trim(compcode), "'", "''") & "')", conset.MainCon, "")
            ElseIf Not HeadOffice Then
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select BranchCode from Branch where compcode='" & Replace(Trim(compcode), "'", "''") & "')", conset.MainCon, "")
            Else
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' ", conset.MainCon, "")
            End If
        ElseIf e.KeyCode = Keys.NumPad1 And e.Modifiers = Keys.Alt Or e.KeyCode = Keys.D1 And e.Modifiers = Keys.Alt Then
            ' This company-code list leaves out SRR18. For SRR18, Alt+1 falls through to the
            ' HeadOffice test.
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Then
                ' Appends Val(DefaultBranch) to the parameter list, so the default branch is
                ' listed together with the configured ones. A blank parameter gives the default
                ' branch alone.
                CboBranch = FillListView(CboBranch, 550, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) & "," & Val(DefaultBranch)) & ") ", conset.MainCon, "")
            ElseIf Not HeadOffice Then
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select BranchCode from Branch where compcode='" & Replace(Trim(compcode), "'", "''") & "')", conset.MainCon, "")
            Else
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' ", conset.MainCon, "")
            End If
        End If
    End Sub

    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged
    End Sub
    ''' <summary>
    ''' Ctrl+P prints the grid with a title naming the branches and dates. F4 saves it as an Excel
    ''' file and opens it.
    ''' </summary>
    Private Sub MsfReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Dim t As String
            Dim CompTi As String
            CompTi = ""
            Dim FlexiCol As Integer
            With CboBranch
                ' Starts at index 1. A checked item 0 adds every branch name, otherwise only
                ' checked items are added. Each name is the item text before its first backtick,
                ' and names are joined with commas.
                For FlexiCol = 1 To .Items.Count - 1
                    If .Items(FlexiCol).Checked = True Or .Items(0).Checked = True Then
                        If Trim(CompTi) <> "" Then CompTi = CompTi & ","
                        CompTi = CompTi & Trim(Mid(.Items(FlexiCol).Text, 1, InStr(Trim(.Items(FlexiCol).Text), "`") - 1))
                    End If
                Next
            End With
            ' The title has the form "MONTHLY REGISTER [A,B] FROM <from> TO <to>", with both dates
            ' in dd/MMM/yyyy.
            t = "MONTHLY REGISTER [" & CompTi & "] FROM  " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            Dim P As Printing.PrintDocument
            Dim ps As Printing.PageSettings
            ' The grid's own PrintDocument is changed, so the portrait layout and margins (in
            ' hundredths of an inch) apply to this print.
            P = MsfReport.PrintParameters.PrintDocument
            ps = P.DefaultPageSettings
            With ps
                .Landscape = False

                .Margins.Left = 50
                .Margins.Top = 100
                .Margins.Bottom = 100
                .Margins.Right = 10

            End With
            ' Fits the grid to the page width, stretches the last column, and shows the page setup
            ' and preview dialogs first. The grid fills {0} and {1} in the footer with the page
            ' number and page count.
            MsfReport.PrintGrid("MONTHLYREGISTER", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ExtendLastCol Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog, t, vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            ' The user picks the target file. A cancelled dialog leaves InfilePath empty.
            Dim sd As New SaveFileDialog()
            Dim InfilePath As String
            InfilePath = ""

            sd.Filter = "(*.xls)|*.xls"

            If sd.ShowDialog = Windows.Forms.DialogResult.OK Then
                InfilePath = sd.FileName

            End If
            sd.Dispose()
            ' An empty path stops the export before anything is written.
            If Trim(InfilePath) = "" Then MsgBox("InValid File", MsgBoxStyle.OkOnly) : Exit Sub
            ' IncludeFixedCells writes both header rows along with the data.
            MsfReport.SaveExcel(InfilePath, "MONTHLYREGISTER", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Dim APP As Object
            ' NewExcel creates the Excel automation object. A Nothing result is taken to mean
            ' Excel is not installed, and the export then stops after the file has been saved.
            APP = NewExcel()
            If APP Is Nothing Then
                MsgBox( _
                    "It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", _
                    MsgBoxStyle.Critical)
                Exit Sub
            End If
            ' Opens the saved file in the new Excel instance and makes that instance visible.
            APP.Workbooks.Open(InfilePath)
            APP.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Escape hides the payments grid and returns focus to the report grid. CmdOk_Click also hides
    ''' it on each rebuild.
    ''' </summary>
    Private Sub MsfPayments_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfPayments.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfPayments.Visible = False
            MsfReport.Focus()
        End If
    End Sub

End Class
