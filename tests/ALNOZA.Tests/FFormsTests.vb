Imports System.Reflection

''' <summary>Group F (issue 11): the sales reports and registers, opened from MainForm's menu, on the seed of db/66-F.sql.</summary>
Public Class FFormsTests
    Private Shared ReadOnly Fr As New Date(2026, 4, 10), Tod As New Date(2026, 4, 11)

    Private Shared Sub Raise(ByVal ctl As Control, ByVal name As String)
        GetType(Control).GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(ctl, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>The row whose column c reads text (-1 when none).</summary>
    Private Shared Function RowOf(ByVal g As C1.Win.C1FlexGrid.C1FlexGrid, ByVal c As Integer, ByVal text As String) As Integer
        For r As Integer = 0 To g.Rows.Count - 1
            If UCase(Trim(g.Item(r, c) & "")) = UCase(text) Then Return r
        Next
        Return -1
    End Function

    Private Shared Sub DaySummary()
        Login()
        MainForm.MnuDaySummary_Click(MainForm.MnuDaySummary, EventArgs.Empty)
        FrmDaySummary.DtpFrDate.Value = Fr : FrmDaySummary.DtpToDate.Value = Tod
        Click(FrmDaySummary.CmdOk)
    End Sub

    <Fact>
    Public Sub DaySummaryShowsSalesCashAndOutstanding()
        DaySummary()
        Dim g = FrmDaySummary.MsfReport
        Assert.Equal("11400.00", g.Item(RowOf(g, 1, "Total Sales ( Qty 18 )"), 3))
        Assert.Equal("1500.00", g.Item(RowOf(g, 1, "Opening Balance"), 2))
        Assert.Equal("3000.00", g.Item(RowOf(g, 1, "RECEIPTS"), 3))
        Assert.Equal("1000.00", g.Item(RowOf(g, 1, "PAYMENT"), 2))
        Assert.Equal("500.00", g.Item(RowOf(g, 1, "Closing Balance"), 3))
        ' Outstanding comes from Collection/DPurchase/OpeningBal: RAVI 5000 issued less 3000 received, SIVA 700 opening + 4000 issued
        Assert.Equal("6700.00", g.Item(RowOf(g, 1, "Outstanding"), 3))
        Assert.Equal("6000.00", g.Item(RowOf(g, 1, "TODAY Outstanding"), 3))
        Dim chart As Object = FrmDaySummary.Controls.Find("ChartSales", True)(0)
        Assert.Equal(2, chart.Series(0).Points.Count)
    End Sub

    <Fact>
    Public Sub DaySummaryOutstandingDrillsDownAndMarksBadDebt()
        DaySummary()
        Dim g = FrmDaySummary.MsfReport
        g.Row = RowOf(g, 1, "Outstanding")
        Raise(g, "OnDoubleClick")
        Dim p = FrmDaySummary.MsfPayments
        Assert.True(p.Visible)
        Assert.Equal(6700.0, Val(p.Item(RowOf(p, 1, "TOTAL"), 6) & ""))
        p.Row = RowOf(p, 1, "SIVA BUILDERS")
        Dialogs.Answers.Enqueue("Yes")
        Press(p, Keys.F3)
        Assert.Equal("Y", Scalar(MAINDB, "select BadDebts from Customer where CusCode=21"))
        Assert.Contains("UpDate Success", Dialogs.Seen)
        SKCREATE("Update Customer Set baddebts='' where Cuscode=21", MainCon)
    End Sub

    <Fact>
    Public Sub DaySummaryTodayOutstandingAndPayments()
        DaySummary()
        Dim g = FrmDaySummary.MsfReport
        g.Row = RowOf(g, 1, "TODAY Outstanding") : Raise(g, "OnDoubleClick")
        Dim p = FrmDaySummary.MsfPayments
        Assert.Equal(6000.0, Val(p.Item(RowOf(p, 1, "TOTAL"), 5) & ""))
        g.Row = RowOf(g, 1, "PAYMENT") : Raise(g, "OnDoubleClick")
        Assert.Equal(1000.0, Val(p.Item(RowOf(p, 2, "TOTAL"), 3) & "") + Val(p.Item(RowOf(p, 2, "TOTAL"), 4) & ""))
    End Sub

    <Fact>
    Public Sub DayRepShowsPartySalesAndBlasting()
        Login()
        MainForm.MnuDayReport_Click(MainForm.MnuDayReport, EventArgs.Empty)
        FrmDayRep.DtpFrDate.Value = Fr : FrmDayRep.DtpToDate.Value = Tod
        Click(FrmDayRep.CmdOK)
        Dim s = FrmDayRep.MsfSales
        Dim ravi As Integer = RowOf(s, 2, "RAVI TRADERS")
        Assert.Equal("3000", s.Item(ravi, 3))
        Assert.Equal("4400", s.Item(ravi, 4))
        Assert.Equal(13.0, Val(s.Item(ravi, s.Cols.Count - 1) & ""))
        Dim r = FrmDayRep.MsfReport
        Assert.Equal(40.0, Val(r.Item(RowOf(r, 1, "Blasting"), 4) & ""))
    End Sub

    <Fact>
    Public Sub MonthlyRegisterAndReportFillTheirGrids()
        Login()
        MainForm.MnuMonthlyRegister_Click(MainForm.MnuMonthlyRegister, EventArgs.Empty)
        FrmMonthlyRegister.DtpFrDate.Value = Fr : FrmMonthlyRegister.DtpToDate.Value = Tod
        Click(FrmMonthlyRegister.CmdOk)
        Assert.True(FrmMonthlyRegister.MsfReport.Rows.Count > 2)
        MainForm.MnuMonthlyReport_Click(MainForm.MnuMonthlyReport, EventArgs.Empty)
        FrmMonthlyReport.DtpFrDate.Value = Fr : FrmMonthlyReport.DtpToDate.Value = Tod
        Click(FrmMonthlyReport.CmdOk)
        Assert.True(FrmMonthlyReport.MsfReport.Rows.Count > 2)
    End Sub

    <Fact>
    Public Sub SalesCompareGridAndVendorReport()
        Login()
        MainForm.MnuSalesCompareReport_Click(MainForm.MnuSalesCompareReport, EventArgs.Empty)
        FrmSalesCompareReport.DtpFrDate.Value = Fr : FrmSalesCompareReport.DtpToDate.Value = Tod
        FrmSalesCompareReport.CmbParty.Text = "ALL"
        Click(FrmSalesCompareReport.CmdView)
        Dim g = FrmSalesCompareReport.Msf
        Assert.Equal(11400.0, Val(g.Item(RowOf(g, 3, "TOTAL"), 8) & ""))
        ' The compare table reads a column (maker) that the work table does not have: the code's own message
        Press(g, Keys.C)
        Assert.Contains("Geberate Problem Kindly Retry", Dialogs.Seen)
    End Sub

    <Fact>
    Public Sub SalesRegisterListsBills()
        Login()
        MainForm.MnuSalesRegister_Click(MainForm.MnuSalesRegister, EventArgs.Empty)
        FrmSalesRegisterQ.DtpFrDate.Value = Fr : FrmSalesRegisterQ.DtpToDate.Value = Tod
        FrmSalesRegisterQ.CmbParty.Text = "ALL" : FrmSalesRegisterQ.CboType.Text = "ALL"
        Click(FrmSalesRegisterQ.CmdView)
        Dim g = FrmSalesRegisterQ.MsfReport
        Dim text As String = String.Join("|", Enumerable.Range(1, g.Rows.Count - 1).SelectMany(Function(r) Enumerable.Range(0, g.Cols.Count).Select(Function(c) Trim(g.Item(r, c) & ""))))
        Assert.Contains("|RAVI TRADERS|", text)
        Assert.Contains("|SIVA BUILDERS|", text)
    End Sub

    <Fact>
    Public Sub OTPAdjustmentListsAndQueuesTheMDOtp()
        Login()
        MainForm.MnuSalesOTPAdjt_Click(MainForm.MnuSalesOTPAdjt, EventArgs.Empty)
        Click(FrmSalesOTPAdjt.CmdView)
        Dim g = FrmSalesOTPAdjt.MsfReport
        g.Row = RowOf(g, 0, "RAVI TRADERS")
        Assert.True(g.Row > 0)
        Dim before As Integer = Scalar(MAINDB, "select count(*) from SMSTable")
        Click(FrmSalesOTPAdjt.cmdMD)
        Assert.Equal(before + 1, Scalar(MAINDB, "select count(*) from SMSTable"))
    End Sub

    <Fact>
    Public Sub CellActivationReportAndLcsDate()
        Login()
        MainForm.MnuCellActivationReport_Click(MainForm.MnuCellActivationReport, EventArgs.Empty)
        FrmCellActivationReport.DtpFrDate.Value = Fr : FrmCellActivationReport.DtpToDate.Value = Tod
        Click(FrmCellActivationReport.CmdOk)
        Dim g = FrmCellActivationReport.C1FlexGrid1
        Assert.True(g.Rows.Count > 1)
        g.Row = 1
        Press(g, Keys.E)
        FrmCellActivationReport.DtpLcsDate.Value = Tod
        Press(FrmCellActivationReport.DtpLcsDate, Keys.Enter)
        Assert.Equal(Tod, CDate(Scalar(TRANDB, "select LcsDate from CellActivation where Rno=1")))
        Press(g, Keys.D)
        Assert.True(IsDBNull(Scalar(TRANDB, "select LcsDate from CellActivation where Rno=1")))
    End Sub
End Class
