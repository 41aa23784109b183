Imports System.Reflection

''' <summary>The sales reports and registers, opened from MainForm's menu, on the seed of db/66-sales.sql.</summary>
Public Class SalesFormsTests
    Private Shared ReadOnly Fr As New Date(2026, 4, 20), Tod As New Date(2026, 4, 21)

    ''' <summary>
    ''' Shared arrange step: logs in, calls the menu handler directly with its own menu item as
    ''' sender, sets both dates and presses OK. The dates must be set before the click, since
    ''' MsfReport is only read after OK has filled it.
    ''' </summary>
    Private Shared Sub DaySummary()
        Login()
        MainForm.MnuDaySummary_Click(MainForm.MnuDaySummary, EventArgs.Empty)
        FrmDaySummary.DtpFrDate.Value = Fr : FrmDaySummary.DtpToDate.Value = Tod
        Click(FrmDaySummary.CmdOk)
    End Sub

    <Fact>
    Public Sub DaySummaryShowsSalesCashAndOutstanding()
        ' Rows are found by their label with RowOf(grid, column, text) rather than by a fixed
        ' index, so row order can change without breaking the test. The amount is read from column
        ' 2 on some rows and column 3 on others, so a value moving between those two columns fails
        ' the assertion.
        DaySummary()
        Dim g = FrmDaySummary.MsfReport
        ' Sales.Pieces is numeric(18,3): SQL Server casts its SUM to varchar as 18.000
        Assert.Equal("11400.00", g.Item(RowOf(g, 1, "Total Sales ( Qty 18.000 )"), 3))
        Assert.Equal("1500.00", g.Item(RowOf(g, 1, "Opening Balance"), 2))
        Assert.Equal("3000.00", g.Item(RowOf(g, 1, "RECEIPTS"), 3))
        Assert.Equal("1000.00", g.Item(RowOf(g, 1, "PAYMENT"), 2))
        Assert.Equal("500.00", g.Item(RowOf(g, 1, "Closing Balance"), 3))
        ' Outstanding comes from Collection/DPurchase/OpeningBal: RAVI TRADERS 5000 issued less 3000 received, SIVA 700 opening
        ' + 4000 issued, and db/61-finance.sql's RAVI BUILDERS 1000 opening (its receipt and purchase of Jan 2027 fall after the to date,
        ' RDate being datetime): 2000 + 4700 + 1000
        Assert.Equal("7700.00", g.Item(RowOf(g, 1, "Outstanding"), 3))
        Assert.Equal("6000.00", g.Item(RowOf(g, 1, "TODAY Outstanding"), 3))
        ' Controls.Find with searchAllChildren True finds the chart wherever it is nested, and the
        ' (0) index throws if no control has that name. The chart is held as Object, so Series and
        ' Points are resolved late-bound.
        Dim chart As Object = FrmDaySummary.Controls.Find("ChartSales", True)(0)
        Assert.Equal(2, chart.Series(0).Points.Count)
    End Sub

    <Fact>
    Public Sub DaySummaryOutstandingDrillsDownAndMarksBadDebt()
        DaySummary()
        Dim g = FrmDaySummary.MsfReport
        ' Setting Row selects the Outstanding line before the double-click is raised on the grid,
        ' which fills and shows the MsfPayments drill-down grid.
        g.Row = RowOf(g, 1, "Outstanding")
        Raise(g, "OnDoubleClick")
        Dim p = FrmDaySummary.MsfPayments
        Assert.True(p.Visible)
        ' Appending "" before Val turns an empty or null cell into 0 instead of throwing. The
        ' drill-down's TOTAL row in column 6 must match the 7700 on the summary, so the summary
        ' and its detail agree.
        Assert.Equal(7700.0, Val(p.Item(RowOf(p, 1, "TOTAL"), 6) & ""))
        p.Row = RowOf(p, 1, "SIVA BUILDERS")
        ' Dialogs.Answers is taken in order by the prompts the form raises; this "Yes" answers the
        ' confirmation that F3 asks before it flags the selected party as a bad debt.
        Dialogs.Answers.Enqueue("Yes")
        Press(p, Keys.F3)
        ' The flag is checked in the Customer table itself, for code 21, the party of the selected
        ' row.
        Assert.Equal("Y", Scalar(MAINDB, "select BadDebts from Customer where CusCode=21"))
        Assert.Contains("UpDate Success", Dialogs.Seen)
        ' Clears the flag again so that later tests on the same data see the seed's value.
        SKCREATE("Update Customer Set baddebts='' where Cuscode=21", MainCon)
    End Sub

    <Fact>
    Public Sub DaySummaryTodayOutstandingAndPayments()
        DaySummary()
        Dim g = FrmDaySummary.MsfReport
        ' Each double-click refills the same MsfPayments grid. For today's outstanding, the TOTAL
        ' label sits in column 1 and the amount in column 5.
        g.Row = RowOf(g, 1, "TODAY Outstanding") : Raise(g, "OnDoubleClick")
        Dim p = FrmDaySummary.MsfPayments
        Assert.Equal(6000.0, Val(p.Item(RowOf(p, 1, "TOTAL"), 5) & ""))
        ' In the payments view, the TOTAL label moves to column 2 and the amount is spread over
        ' columns 3 and 4. The test sums both cells and expects 1000, the summary's PAYMENT
        ' figure.
        g.Row = RowOf(g, 1, "PAYMENT") : Raise(g, "OnDoubleClick")
        Assert.Equal(1000.0, Val(p.Item(RowOf(p, 2, "TOTAL"), 3) & "") + Val(p.Item(RowOf(p, 2, "TOTAL"), 4) & ""))
    End Sub

    <Fact>
    Public Sub DaySummaryCashFollowsTheChosenProjects()
        Login()
        ' With only one active project, the chooser would offer nothing to leave out; activating
        ' project 2 gives a second item that can stay unticked.
        Main("update Project set Active='Y' where ProjectCode=2") ' a second active project to choose
        MainForm.MnuDaySummary_Click(MainForm.MnuDaySummary, EventArgs.Empty)
        FrmDaySummary.DtpFrDate.Value = Fr : FrmDaySummary.DtpToDate.Value = Tod
        ' only VEHICLES ticked (not ALL): the receipt and payment of project CRUSHER drop out of the cash rows
        For Each item As ListViewItem In FrmDaySummary.CboProject.Items
            item.Checked = item.Text.StartsWith("VEHICLES")
        Next
        Click(FrmDaySummary.CmdOk)
        Dim g = FrmDaySummary.MsfReport
        ' RowOf returns -1 when no row matches. These asserts therefore prove that the cash rows
        ' are left out entirely, not shown as zero.
        Assert.Equal(-1, RowOf(g, 1, "RECEIPTS"))
        Assert.Equal(-1, RowOf(g, 1, "PAYMENT"))
        ' With no receipts or payments in the chosen project, the closing balance equals the
        ' opening 1500. It is read from column 2, whereas the unfiltered closing of 500 appeared
        ' in column 3.
        Assert.Equal("1500.00", g.Item(RowOf(g, 1, "Closing Balance"), 2))
    End Sub

    <Fact>
    Public Sub DaySummaryReceiptsDrillDown()
        DaySummary()
        Dim g = FrmDaySummary.MsfReport
        g.Row = RowOf(g, 1, "RECEIPTS") : Raise(g, "OnDoubleClick")
        Dim p = FrmDaySummary.MsfPayments
        Assert.True(p.Visible)
        ' Row 1 is the first data row under the header. It holds the receipt's party name in
        ' column 2 and its reference 101 in column 1.
        Assert.Equal("RAVI TRADERS", p.Item(1, 2))
        Assert.Equal("101", p.Item(1, 1) & "")
        ' The column 4 total of the drill-down must equal the 3000 that the summary shows for
        ' RECEIPTS.
        Assert.Equal(3000.0, Val(p.Item(RowOf(p, 2, "TOTAL"), 4) & ""))
    End Sub

    <Fact>
    Public Sub DaySummaryDeliverySalesOpensTheRegisterAndComesBack()
        DaySummary()
        Dim g = FrmDaySummary.MsfReport
        ' The label includes the formatted quantity, so the lookup needs the exact text "Qty
        ' 5.000".
        g.Row = RowOf(g, 1, "DELIVERY SALES ( Qty 5.000 )") : Raise(g, "OnDoubleClick")
        Dim r = FrmSalesRegisterQ.MsfReport
        ' The double-click opens the sales register already filtered to DELIVERY SALES. Column 15
        ' holds the bill number and column 4 the party, so the absence of bill C1 shows that the
        ' type filter was applied.
        Assert.Equal("DELIVERY SALES", FrmSalesRegisterQ.CboType.Text)
        Assert.Equal("SIVA BUILDERS", r.Item(RowOf(r, 15, "D1"), 4))
        Assert.Equal(-1, RowOf(r, 15, "C1"))
        Assert.Equal(4000.0, Val(r.Item(RowOf(r, 4, "TOTAL"), 9) & ""))
        ' closing the register returns to the cash book
        Click(FrmSalesRegisterQ.CmdExit)
        ' After the register closes, the shared ReturnSet1 is expected to be empty and the day
        ' summary back in Normal window state.
        Assert.Equal("", ReturnSet1)
        Assert.Equal(FormWindowState.Normal, FrmDaySummary.WindowState)
    End Sub

    <Fact>
    Public Sub DaySummaryPrintsTheCashBookToThePdfPrinter()
        DaySummary()
        ' Printout takes the action that sends the print and a header pattern, and returns the
        ' printed text. The pattern is a regular expression: the square brackets are escaped, and
        ' " +" allows for padded spacing.
        Dim printed As String = Printout(Sub() Press(FrmDaySummary.MsfReport, Keys.Control Or Keys.P), "CASH BOOK \[MAIN BRANCH\] FROM +20/Apr/2026 TO 21/Apr/2026")
        Assert.Matches("Outstanding +7700\.00", printed)
        Assert.Contains("Page 1 of 1", printed)
    End Sub

    <Fact>
    Public Sub DaySummaryExportsTheCashBook()
        DaySummary()
        ' Exported returns the grid's export text, where each cell appears as >value</Data>. The
        ' pattern ".*" spans the cells between a label and its value, and numbers are exported
        ' without decimals (7700, not 7700.00).
        Dim text As String = Exported(FrmDaySummary.MsfReport)
        Assert.Contains(">Total Sales ( Qty 18.000 )<", text)
        Assert.Matches(">Outstanding</Data>.*>7700</Data>", text)
    End Sub

    ''' <summary>
    ''' Same arrange steps as DaySummary, for the day report; the OK button of this form is named
    ''' CmdOK.
    ''' </summary>
    Private Shared Sub DayRep()
        Login()
        MainForm.MnuDayReport_Click(MainForm.MnuDayReport, EventArgs.Empty)
        FrmDayRep.DtpFrDate.Value = Fr : FrmDayRep.DtpToDate.Value = Tod
        Click(FrmDayRep.CmdOK)
    End Sub

    <Fact>
    Public Sub DayRepShowsPartySalesAndBlasting()
        DayRep()
        Dim s = FrmDayRep.MsfSales
        Dim ravi As Integer = RowOf(s, 2, "RAVI TRADERS")
        ' In MsfSales the party name is in column 2, with the party's cash in column 3 and its
        ' credit in column 4. The quantity is read from the last column through Cols.Count - 1, so
        ' the check still holds if columns are added before it.
        Assert.Equal("3000", s.Item(ravi, 3))
        Assert.Equal("4400", s.Item(ravi, 4))
        Assert.Equal(13.0, Val(s.Item(ravi, s.Cols.Count - 1) & ""))
        Dim r = FrmDayRep.MsfReport
        Assert.Equal(40.0, Val(r.Item(RowOf(r, 1, "Blasting"), 4) & ""))
        ' A fixed row index is used here, so the MD account's line must remain the first data row.
        Assert.Equal(1000.0, Val(r.Item(1, 4) & "")) ' CASH TO MD: the MD account's (MDCODE) rows
    End Sub

    <Fact>
    Public Sub DayRepCountsABillsReceiptOnce()
        DayRep()
        ' a second product on bill C1 (1000 more): its 3000 receipt is cash once, the rest of RAVI TRADERS' bills credit
        Tran("INSERT INTO Sales (RDate, BillNo, RefNo, YearControl, RecIssNo, TCusCode, SubCode, VehicleNo, Pieces, MRP, Total, RecIss, Hold, PONO, UpTime, UpStaff, projectcode, Branch, de) VALUES ('20/Apr/2026', 'C1', 101, '2627', 101, 20, 2, 'TN30A1111', 2, 500, 1000, 'I', '', '', '1900-01-01 09:00:00.000', 1, 26, 1, '')")
        Click(FrmDayRep.CmdOK)
        Dim s = FrmDayRep.MsfSales
        Dim ravi As Integer = RowOf(s, 2, "RAVI TRADERS")
        Assert.Equal("3000", s.Item(ravi, 3))
        Assert.Equal("5400", s.Item(ravi, 4))
    End Sub

    Private Shared Sub MonthlyRegister()
        Login()
        MainForm.MnuMonthlyRegister_Click(MainForm.MnuMonthlyRegister, EventArgs.Empty)
        FrmMonthlyRegister.DtpFrDate.Value = Fr : FrmMonthlyRegister.DtpToDate.Value = Tod
        Click(FrmMonthlyRegister.CmdOk)
    End Sub

    <Fact>
    Public Sub MonthlyRegisterShowsEachDaysCash()
        MonthlyRegister()
        Dim g = FrmMonthlyRegister.MsfReport
        ' 20/Apr: 15 units for 9000, 3000 received; 21/Apr: 3 units for 2400, 1000 paid to the MD, closing 500
        Dim d20 As Integer = RowOf(g, 0, "20/04/2026"), d21 As Integer = RowOf(g, 0, "21/04/2026"), tot As Integer = RowOf(g, 0, "TOTAL")
        Assert.Equal("9000.00", g.Item(d20, 3))
        Assert.Equal("3000.00", g.Item(d20, 4))
        Assert.Equal("1000.00", g.Item(d21, 5))
        Assert.Equal(500.0, Val(g.Item(d21, 7) & ""))
        ' MD has no receipts in the window, so receipts less issues gives 0 - 1000 = -1000.
        Assert.Equal(-1000.0, Val(g.Item(d21, 6) & "")) ' MD: the MD account's (87.00001) receipts less its issues
        Assert.Equal("11400.00", g.Item(tot, 3))
    End Sub

    <Fact>
    Public Sub MonthlyRegisterFollowsTheChosenProjects()
        Login()
        Main("update Project set Active='Y' where ProjectCode=2") ' a second active project to choose
        MainForm.MnuMonthlyRegister_Click(MainForm.MnuMonthlyRegister, EventArgs.Empty)
        FrmMonthlyRegister.DtpFrDate.Value = Fr : FrmMonthlyRegister.DtpToDate.Value = Tod
        ' only VEHICLES ticked (not ALL): the sales and cash of project CRUSHER drop out
        For Each item As ListViewItem In FrmMonthlyRegister.CboProject.Items
            item.Checked = item.Text.StartsWith("VEHICLES")
        Next
        Click(FrmMonthlyRegister.CmdOk)
        Dim g = FrmMonthlyRegister.MsfReport
        ' Under the project filter, the second day has no row at all. The total's column 3 must
        ' read 0 through Val, which accepts either an empty cell or a zero.
        Assert.Equal(-1, RowOf(g, 0, "21/04/2026"))
        Assert.Equal(0.0, Val(g.Item(RowOf(g, 0, "TOTAL"), 3) & ""))
    End Sub

    Private Shared Sub MonthlyReport()
        Login()
        MainForm.MnuMonthlyReport_Click(MainForm.MnuMonthlyReport, EventArgs.Empty)
        FrmMonthlyReport.DtpFrDate.Value = Fr : FrmMonthlyReport.DtpToDate.Value = Tod
        Click(FrmMonthlyReport.CmdOk)
    End Sub

    <Fact>
    Public Sub MonthlyReportShowsEachDaysSales()
        MonthlyReport()
        Dim g = FrmMonthlyReport.MsfReport
        ' 20/Apr: the crusher bill (day, 10) and the delivery bill (night, 5), 9000 in all; 21/Apr: the crusher bill of 2400
        Dim d20 As Integer = RowOf(g, 1, "20/Apr/2026")
        Assert.Equal(10.0, Val(g.Item(d20, 6) & ""))
        Assert.Equal(5.0, Val(g.Item(d20, 10) & ""))
        Assert.Equal(15.0, Val(g.Item(d20, 14) & ""))
        Assert.Equal(9000.0, Val(g.Item(d20, 23) & ""))
        Assert.Equal(2400.0, Val(g.Item(RowOf(g, 1, "21/Apr/2026"), 23) & ""))
        Assert.Equal(1000.0, Val(g.Item(RowOf(g, 1, "21/Apr/2026"), 32) & "")) ' MD: the cash the MD account (87.00001) drew
    End Sub

    Private Shared Sub SalesCompare()
        Login()
        MainForm.MnuSalesCompareReport_Click(MainForm.MnuSalesCompareReport, EventArgs.Empty)
        FrmSalesCompareReport.DtpFrDate.Value = Fr : FrmSalesCompareReport.DtpToDate.Value = Tod
        ' The party is chosen by setting the combo's text to ALL before View is clicked.
        FrmSalesCompareReport.CmbParty.Text = "ALL"
        Click(FrmSalesCompareReport.CmdView)
    End Sub

    <Fact>
    Public Sub SalesCompareGridAndVendorReport()
        SalesCompare()
        Dim g = FrmSalesCompareReport.Msf
        ' The TOTAL label is in column 3 and the amount in column 8, which matches the day
        ' summary's total sales of 11400.
        Assert.Equal(11400.0, Val(g.Item(RowOf(g, 3, "TOTAL"), 8) & ""))
        ' C opens the vendor compare report: one row a party (maker is its code) with its sales
        Press(g, Keys.C)
        ' The vendor report's grid is bound to a DataTable, and it is read through
        ' DataTable.Select filter expressions. The maker value of 20 is the same party code 20
        ' that the seed's Sales rows use as TCusCode.
        Dim t As DataTable = RepStockReport.Grid.DataSource
        Assert.Equal(7400.0, CDbl(t.Select("VendorName='RAVI TRADERS'")(0)("SalAmount")))
        Assert.Equal(20.0, CDbl(t.Select("VendorName='RAVI TRADERS'")(0)("maker")))
    End Sub

    <Fact>
    Public Sub SalesCompareChartByPartyAndByMaterial()
        Login()
        MainForm.MnuSalesCompareReport_Click(MainForm.MnuSalesCompareReport, EventArgs.Empty)
        FrmSalesCompareReport.DtpFrDate.Value = Fr : FrmSalesCompareReport.DtpToDate.Value = Tod
        FrmSalesCompareReport.CmbParty.Text = "ALL"
        ' The chart is built straight from CmdChart, without View being clicked first.
        Click(FrmSalesCompareReport.CmdChart)
        Dim chart As Object = FrmSalesCompareReport.Chart1
        Assert.True(chart.Visible)
        ' the amount series is named by the top party's amount, the quantity series by the total quantity
        Assert.Equal("Amount ( 7400 )", chart.Series(0).Name)
        Assert.Equal("Qty ( 18 )", chart.Series(1).Name)
        Assert.Equal("RAVI TRADERS", chart.Series(0).Points(0).AxisLabel)
        ' Point 1 of the amount series is the second party, with 4000.
        Assert.Equal(4000.0, chart.Series(0).Points(1).YValues(0))
        ' chkMeterial switches the chart to group by material. The second click rebuilds the same
        ' Chart1 object, so the chart reference taken earlier still reads the new points.
        FrmSalesCompareReport.chkMeterial.Checked = True
        Click(FrmSalesCompareReport.CmdChart)
        Assert.Equal("12MM JELLY", chart.Series(1).Points(0).AxisLabel)
        Assert.Equal(8.0, chart.Series(1).Points(0).YValues(0))
    End Sub

    <Fact>
    Public Sub SalesRegisterListsBills()
        SalesRegister(Fr)
        Dim g = FrmSalesRegisterQ.MsfReport
        ' The sales register keeps the bill number in column 15 and the party in column 4.
        Assert.Equal("RAVI TRADERS", g.Item(RowOf(g, 15, "C1"), 4))
        Assert.Equal("SIVA BUILDERS", g.Item(RowOf(g, 15, "D1"), 4))
    End Sub

    <Fact>
    Public Sub OTPAdjustmentQueuesTheMDOtpAndVerifiesIt()
        Login()
        MainForm.MnuSalesOTPAdjt_Click(MainForm.MnuSalesOTPAdjt, EventArgs.Empty)
        Click(FrmSalesOTPAdjt.CmdView)
        Dim g = FrmSalesOTPAdjt.MsfReport
        g.Row = RowOf(g, 0, "RAVI TRADERS")
        ' A result above 0 shows that RowOf found the party's row before any button is used.
        Assert.True(g.Row > 0)
        ' cmdMD queues a row in SMSTable with the MD's mobile, the bill number in PortNo, and the
        ' OTP in the message. The count of 1 shows that exactly one such row was queued.
        Click(FrmSalesOTPAdjt.cmdMD)
        Assert.Contains("OTP Successfully Send to MD", Dialogs.Seen)
        Assert.Equal(1, Scalar(MAINDB, "select count(*) from SMSTable where Mobile='9000000002' and PortNo='C2' and Message='RATE ADJUSTMENT BILL C2  [OTP] 4711'"))
        ' the SMS gateway sends the queued row and marks it sent
        Scalar(MAINDB, "update SMSTable set Send='Y' where PortNo='C2'")
        ' a wrong code is refused and asked again; an empty one ends the try
        Dialogs.Answers.Enqueue("1111") : Dialogs.Answers.Enqueue("OK") : Dialogs.Answers.Enqueue("")
        Click(FrmSalesOTPAdjt.cmdOTP)
        Assert.Contains("Invalid Code", Dialogs.Seen)
        Assert.Contains("Invalid OTP", Dialogs.Seen)
        ' After the failed tries, the Adjt flag in the BACKDB check table is still empty.
        Assert.Equal("", Scalar(BACKDB, "select isnull(Adjt,'') from SMSTableChk where BillNo='C2'"))
        Dialogs.Answers.Enqueue("4711")
        Click(FrmSalesOTPAdjt.cmdOTP)
        ' The correct code sets Adjt to Y and records operator 1 in DESTAFF.
        Assert.Equal("Y", Scalar(BACKDB, "select Adjt from SMSTableChk where BillNo='C2'"))
        Assert.Equal(1.0, CDbl(Scalar(BACKDB, "select DESTAFF from SMSTableChk where BillNo='C2'")))
        ' The grid is refreshed, and the verified bill's party no longer appears in it.
        Assert.Equal(-1, RowOf(g, 0, "RAVI TRADERS"))
    End Sub

    <Fact>
    Public Sub OTPAdjustmentResendsTheCodeToTheCustomer()
        Login()
        MainForm.MnuSalesOTPAdjt_Click(MainForm.MnuSalesOTPAdjt, EventArgs.Empty)
        Click(FrmSalesOTPAdjt.CmdView)
        Dim g = FrmSalesOTPAdjt.MsfReport
        g.Row = RowOf(g, 0, "RAVI TRADERS")
        Click(FrmSalesOTPAdjt.cmdReSend)
        Assert.Contains("ReSend Success", Dialogs.Seen)
        ' The resend queues the same message text to the customer's own mobile, with CusCode 20
        ' and Send 'N'.
        Assert.Equal(1, Scalar(MAINDB, "select count(*) from SMSTable where Mobile='9000000020' and PortNo='C2' and CusCode=20 and isnull(Send,'')='N' and Message='RATE ADJUSTMENT BILL C2  [OTP] 4711'"))
        ' while that code waits to be sent, another resend is refused
        Click(FrmSalesOTPAdjt.cmdReSend)
        ' The refusal must be the last dialog shown. A count of 1 on the whole SMSTable shows that
        ' the refused resend queued no second row.
        Assert.Equal("Wait Code Send to Mobile Shortly...", Dialogs.Seen.Last)
        Assert.Equal(1, Scalar(MAINDB, "select count(*) from SMSTable"))
    End Sub

    ''' <summary>
    ''' Uses the same day as both the from and the to date, with party and type set to ALL, so that
    ''' every bill of that day is listed.
    ''' </summary>
    Private Shared Sub SalesRegister(ByVal day As Date)
        Login()
        MainForm.MnuSalesRegister_Click(MainForm.MnuSalesRegister, EventArgs.Empty)
        FrmSalesRegisterQ.DtpFrDate.Value = day : FrmSalesRegisterQ.DtpToDate.Value = day
        FrmSalesRegisterQ.CmbParty.Text = "ALL" : FrmSalesRegisterQ.CboType.Text = "ALL"
        Click(FrmSalesRegisterQ.CmdView)
    End Sub

    <Fact>
    Public Sub SalesRegisterShowsTheEntryTime()
        SalesRegister(New Date(2027, 1, 5))
        Dim g = FrmSalesRegisterQ.MsfReport
        ' Column 1 holds the entry date and time, formatted as dd/MM/yyyy h:mm:ss tt.
        Assert.Equal("05/01/2027 10:00:00 AM", g.Item(RowOf(g, 15, "SA1"), 1))
    End Sub

    <Fact>
    Public Sub SalesRegisterOpensTheBill()
        SalesRegister(Fr)
        Dim g = FrmSalesRegisterQ.MsfReport
        ' Enter on a row, or a double-click off the party's column, opens that bill in the sales screen
        g.Row = RowOf(g, 15, "C1") : g.Col = 2
        Press(g, Keys.Enter)
        Dim v = FrmCrusherSales.MsfView
        ' Rows.Count counts the header too, so 2 means the bill opened with exactly one line,
        ' whose column 7 holds 5000.
        Assert.Equal(2, v.Rows.Count)
        Assert.Equal("C1", v.Item(1, 0) & "")
        Assert.Equal(5000.0, Val(v.Item(1, 7) & ""))
        ' Col is still 2 here, so the double-click reopens the same sales screen, this time with
        ' bill D1 in place of C1.
        g.Row = RowOf(g, 15, "D1") : Raise(g, "OnDoubleClick")
        Assert.Equal("D1", v.Item(1, 0) & "")
        Assert.Equal("SIVA BUILDERS", v.Item(1, 4) & "")
    End Sub

    <Fact>
    Public Sub SalesRegisterOpensThePartysStatement()
        SalesRegister(Fr)
        ' The range is widened to the to date and the view is re-run, so that the statement covers
        ' both days.
        FrmSalesRegisterQ.DtpToDate.Value = Tod : Click(FrmSalesRegisterQ.CmdView)
        Dim g = FrmSalesRegisterQ.MsfReport
        g.Row = RowOf(g, 15, "C1") : g.Col = 4
        Raise(g, "OnDoubleClick")
        ' A double-click on column 4, the party column, opens the statement instead of the bill.
        ' The party combo then holds the name and code 20, separated by a backtick.
        Assert.Equal("RAVI TRADERS`20", FrmStatement.CmbParty.Text)
        Dim s = FrmStatement.MsfReport
        ' both of RAVI TRADERS' bills of the dates, and its balance: 5000 billed less 3000 received
        Assert.True(RowOf(s, 12, "C1") > 0 And RowOf(s, 12, "C2") > 0)
        Assert.Equal(-1, RowOf(s, 12, "D1"))
        ' The balance label is in column 5 and its amount in column 9.
        Assert.Equal("2000.00", s.Item(RowOf(s, 5, "BALANCE"), 9))
    End Sub

    <Fact>
    Public Sub SalesRegisterDeletesABillWithItsRows()
        ' The list is loaded for the day holding bill C3. The operator code set next is the value
        ' that ends up in DESTAFF.
        SalesRegister(New Date(2026, 4, 22))
        frmSKSUNMAIN.lblusercode.Text = "1" ' the login's operator
        Dim g = FrmSalesRegisterQ.MsfReport
        g.Row = RowOf(g, 15, "C3")
        ' "Yes" confirms the delete. "WRONG PARTY" is then given as the reason; it passes the
        ' five-character minimum that the next test checks.
        Dialogs.Answers.Enqueue("Yes") : Dialogs.Answers.Enqueue("WRONG PARTY")
        Press(g, Keys.Delete)
        Assert.Contains("Delete Success", Dialogs.Seen)
        ' The delete is soft: the Sales row stays and gets de = 'Y', the reason and the operator.
        ' The three values are joined in SQL so that one query checks them all.
        Assert.Equal("Y|WRONG PARTY|1", Scalar(TRANDB, "select de + '|' + DelReason + '|' + convert(varchar, DESTAFF) from Sales where BillNo='C3'"))
        ' Both Collection rows of the bill are marked deleted along with it.
        Assert.Equal(2, Scalar(TRANDB, "select count(*) from Collection where BillNo='C3' and de='Y'"))
        Assert.Equal(-1, RowOf(g, 15, "C3"))
    End Sub

    <Fact>
    Public Sub SalesRegisterDeleteNeedsUserPermissionAndReason()
        SalesRegister(Tod)
        Dim g = FrmSalesRegisterQ.MsfReport
        g.Row = RowOf(g, 15, "C2")
        ' Three Delete presses, each with its own refusal. No operator code gives Invalid User,
        ' and operator 2 is not authorised. Operator 1 with the three-letter reason ABC is refused
        ' for a reason that is too short.
        frmSKSUNMAIN.lblusercode.Text = ""
        Press(g, Keys.Delete)
        frmSKSUNMAIN.lblusercode.Text = "2"
        Press(g, Keys.Delete)
        frmSKSUNMAIN.lblusercode.Text = "1"
        Dialogs.Answers.Enqueue("Yes") : Dialogs.Answers.Enqueue("ABC")
        Press(g, Keys.Delete)
        ' The dialog indexes assume that no dialog appeared earlier in this test. Seen(0) and
        ' Seen(1) are the first two refusals.
        Assert.Equal("Invalid User", Dialogs.Seen(0))
        Assert.Equal("You are not Authorised", Dialogs.Seen(1))
        Assert.Equal("Reason Minimum 5 Characters", Dialogs.Seen.Last)
        ' After all three refusals, the bill's de flag is still empty.
        Assert.Equal("", Scalar(TRANDB, "select isnull(de,'') from Sales where BillNo='C2'"))
    End Sub

    ' Print (Ctrl+P) and export (F4): each report's grid has its own handler for them
    <Fact>
    Public Sub DayRepPrintsThePartySales()
        DayRep()
        Dim printed As String = Printout(Sub() Press(FrmDayRep.MsfSales, Keys.Control Or Keys.P), "DAY REPORT FROM +20/Apr/2026 TO 21/Apr/2026")
        ' In the printed day report, the party's cash and credit appear on one line: 3000 and
        ' 4400.
        Assert.Matches("RAVI TRADERS +3000 +4400", printed)
    End Sub

    <Fact>
    Public Sub DayRepExportsTheAccounts()
        DayRep()
        Assert.Matches(">Blasting</Data>.*>40</Data>", Exported(FrmDayRep.MsfReport))
    End Sub

    <Fact>
    Public Sub MonthlyReportPrints()
        MonthlyReport()
        Dim printed As String = Printout(Sub() Press(FrmMonthlyReport.MsfReport, Keys.Control Or Keys.P), "MONTHLY REGISTER \[MAIN BRANCH\] FROM +20/Apr/2026 TO 21/Apr/2026")
        ' the totals of the sales amount columns (crusher, delivery, total) for 20/Apr
        Assert.Matches("5000 +4000 +9000", printed)
    End Sub

    <Fact>
    Public Sub MonthlyReportExports()
        MonthlyReport()
        Assert.Matches(">20/Apr/2026</Data>.*>9000</Data>", Exported(FrmMonthlyReport.MsfReport))
    End Sub

    <Fact>
    Public Sub MonthlyRegisterPrints()
        MonthlyRegister()
        Dim printed As String = Printout(Sub() Press(FrmMonthlyRegister.MsfReport, Keys.Control Or Keys.P), "MONTHLY REGISTER \[MAIN BRANCH\] FROM +20/Apr/2026 TO 21/Apr/2026")
        ' The printed TOTAL line must carry the 11400.00 sum of both days.
        Assert.Matches("TOTAL .*11400\.00", printed)
    End Sub

    <Fact>
    Public Sub MonthlyRegisterExports()
        MonthlyRegister()
        Assert.Matches(">TOTAL</Data>.*>11400</Data>", Exported(FrmMonthlyRegister.MsfReport))
    End Sub

    <Fact>
    Public Sub SalesComparePrints()
        SalesCompare()
        Dim printed As String = Printout(Sub() Press(FrmSalesCompareReport.Msf, Keys.Control Or Keys.P), "VENDOR PURCHASE SALES REPORT \[MAIN BRANCH\] FROM 20/Apr/2026 TO 21/Apr/2026")
        ' In the printed vendor report, the TOTAL line carries the same 11400 shown in the grid.
        Assert.Matches("TOTAL .*11400", printed)
    End Sub

    <Fact>
    Public Sub SalesCompareExports()
        SalesCompare()
        Assert.Matches(">TOTAL</Data>.*>11400</Data>", Exported(FrmSalesCompareReport.Msf))
    End Sub

    <Fact>
    Public Sub SalesRegisterPrints()
        SalesRegister(Fr)
        Dim printed As String = Printout(Sub() Press(FrmSalesRegisterQ.MsfReport, Keys.Control Or Keys.P), "SALESREPORT REPORT +FROM 20/Apr/2026 TO 20/Apr/2026")
        ' The printed register has the party's 5000.00 bill and a TOTAL of 9000.00 for the single
        ' day.
        Assert.Matches("RAVI TRADERS .*5000\.00", printed)
        Assert.Matches("TOTAL .*9000\.00", printed)
    End Sub

    <Fact>
    Public Sub SalesRegisterExports()
        SalesRegister(Fr)
        Assert.Matches(">SIVA BUILDERS</Data>.*>D1</Data>", Exported(FrmSalesRegisterQ.MsfReport))
    End Sub

    Private Shared Sub DeliverySalesFile()
        Login()
        MainForm.MnuDeliverySalesFile_Click(MainForm.MnuDeliverySalesFile, EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub DeliveryMemosPendingAuditAreListed()
        DeliverySalesFile()
        Click(FrmDeliverySalesFile.cmdPending)
        Dim g = FrmDeliverySalesFile.MsfReport
        ' The count includes the header row. Two rows means one pending memo; once D1 has an
        ' AuditDate, only the header remains.
        Assert.Equal(2, g.Rows.Count)
        Assert.Equal("SIVA BUILDERS", g.Item(1, 0) & "")
        Assert.Equal("D1", g.Item(1, 8) & "")
        ' an audited memo leaves the list
        Scalar(TRANDB, "update MemoTrans set AuditDate='21/Apr/2026' where BillNo='D1'")
        Click(FrmDeliverySalesFile.cmdPending)
        Assert.Equal(1, g.Rows.Count)
    End Sub

    <Fact>
    Public Sub DeliveryMemoPhotoIsSaved()
        DeliverySalesFile()
        frmSKSUNMAIN.lblusercode.Text = "1"
        ' A small 8x8 JPEG is written into the test folder for use as the memo photo.
        Dim photo As String = Path.Combine(Folder, "memo-d1.jpg")
        Using b As New Bitmap(8, 8) : b.Save(photo, Imaging.ImageFormat.Jpeg) : End Using
        FrmDeliverySalesFile.TxtRefNo.Text = "D1SK1"
        ' Enter on the reference box loads the memo and fills the party combo.
        Press(FrmDeliverySalesFile.TxtRefNo, Keys.Enter)
        Assert.Equal("SIVA BUILDERS", FrmDeliverySalesFile.CmbParty.Text)
        ' the photo is picked in the file dialog (Mono's is a modal form): its name typed into the file name box, then Open
        Answering(FileNamed(photo), Sub() Click(FrmDeliverySalesFile.cmdFile))
        ' The picture share as on a fresh program folder: no DS folder yet (the save makes it)
        Dim saved As String = Path.Combine(SKPARAMCONTROL("PICTUREPATH", "ParamText"), "DS", "D1.jpg")
        ' Removing the DS folder makes the save below also prove that it creates the folder.
        If IO.Directory.Exists(Path.GetDirectoryName(saved)) Then IO.Directory.Delete(Path.GetDirectoryName(saved), True)
        FrmDeliverySalesFile.TxtRefNo.Text = "D1SK1"
        Click(FrmDeliverySalesFile.CmdSave)
        Assert.True(File.Exists(saved), saved)
        ' The stored image is exactly as long as the file on disk, so the bytes are saved
        ' unchanged.
        Assert.Equal(New FileInfo(photo).Length, CLng(Scalar("SRR80P2627", "select datalength(PictImage) from MemoTrans where BillNo='D1'")))
        Assert.Equal(1.0, CDbl(Scalar(TRANDB, "select AuditStaff from MemoTrans where BillNo='D1'")))
        ' After a successful save, the reference box is cleared for the next memo.
        Assert.Equal("", FrmDeliverySalesFile.TxtRefNo.Text)
    End Sub

    <Fact>
    Public Sub DeliveryMemoWithoutPhotoIsNotAudited()
        DeliverySalesFile()
        FrmDeliverySalesFile.TxtRefNo.Text = "D1SK1"
        Press(FrmDeliverySalesFile.TxtRefNo, Keys.Enter)
        Click(FrmDeliverySalesFile.CmdSave) ' the placeholder still shown
        Assert.Contains("InValid Image", Dialogs.Seen)
        ' With no photo saved, the memo keeps an empty AuditDate.
        Assert.Equal("", Scalar(TRANDB, "select isnull(AuditDate,'') from MemoTrans where BillNo='D1'") & "")
    End Sub

    <Fact>
    Public Sub DeliveryMemoPhotoIsTakenWithTheWebcam()
        DeliverySalesFile()
        ' CAMARA opens the capture window over the picture, SNAP writes the frame (the webcam's stand-in: a blank 320x240
        ' picture) to the node's photo, shows it and closes the camera
        Click(FrmDeliverySalesFile.cmdCamara)
        Assert.True(FrmDeliverySalesFile.PhotoPicture1.Visible)
        Click(FrmDeliverySalesFile.cmdSnap)
        Assert.Equal(320, FrmDeliverySalesFile.PhotoPicture.Image.Width)
        ' The snapped frame is saved in the test folder, under the node id with a .jpg extension.
        Assert.True(File.Exists(Path.Combine(Folder, Node_Id & ".jpg")))
    End Sub

    <Fact>
    Public Sub CellActivationReportAndLcsDate()
        Login()
        MainForm.MnuCellActivationReport_Click(MainForm.MnuCellActivationReport, EventArgs.Empty)
        FrmCellActivationReport.DtpFrDate.Value = Fr : FrmCellActivationReport.DtpToDate.Value = Tod
        Click(FrmCellActivationReport.CmdOk)
        Dim g = FrmCellActivationReport.C1FlexGrid1
        ' Row 1 is the first data row. Its retailer is in column 3, its salesman in column 4 and
        ' its status in column 10.
        Assert.Equal("SHOP ONE", g.Item(1, 3) & "")
        Assert.Equal("DSE ONE", g.Item(1, 4) & "")
        Assert.Equal("Pending", g.Item(1, 10) & "")
        g.Row = 1
        ' E on the selected row lets the LCS date be edited. Enter on the date picker writes the
        ' date to CellActivation row 1, and D clears it back to NULL.
        Press(g, Keys.E)
        FrmCellActivationReport.DtpLcsDate.Value = Tod
        Press(FrmCellActivationReport.DtpLcsDate, Keys.Enter)
        Assert.Equal(Tod, CDate(Scalar(TRANDB, "select LcsDate from CellActivation where Rno=1")))
        Press(g, Keys.D)
        Assert.True(IsDBNull(Scalar(TRANDB, "select LcsDate from CellActivation where Rno=1")))
    End Sub

    <Fact>
    Public Sub CellActivationReportOfOneRetailer()
        Login()
        MainForm.MnuCellActivationReport_Click(MainForm.MnuCellActivationReport, EventArgs.Empty)
        FrmCellActivationReport.DtpFrDate.Value = Fr : FrmCellActivationReport.DtpToDate.Value = Tod
        ' F1 opens the party picker, and Pick chooses the entry whose text matches the argument.
        Press(FrmCellActivationReport.CmbParty, Keys.F1) : Pick(FrmCellActivationReport.CmbParty, "6702")
        Click(FrmCellActivationReport.CmdOk)
        Dim g = FrmCellActivationReport.C1FlexGrid1
        ' Rows.Count includes the header, so 2 means the retailer has exactly one activation in
        ' the window.
        Assert.Equal(2, g.Rows.Count)
        Assert.Equal("SHOP TWO", g.Item(1, 3) & "")
    End Sub
End Class
