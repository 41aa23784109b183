Imports System.Reflection

''' <summary>Loans, vouchers, statements and parties, opened from MainForm's menu, on the seed of db/61-finance.sql.</summary>
Public Class FinanceFormsTests
    ''' <summary>
    ''' Reporting window shared by the statement and tax tests, and by the voucher list that
    ''' IssueAndList runs.
    ''' </summary>
    Private Shared ReadOnly Fr As New Date(2027, 1, 1), Tod As New Date(2027, 1, 31)

    ''' <summary>The session a login leaves, with MainForm on screen as the login shows it.</summary>
    Private Shared Sub SignIn()
        ' Clears ReturnSet so that StatementOpensTheSalesBill only sees the PARTYSTATEMENT value
        ' its own double-click sets, not one left by an earlier test.
        ReturnSet = ""
        For Each child As Form In MainForm.MdiChildren
            child.Close() ' each test opens its forms afresh (Login reopens the connections their Load opened)
        Next
        ' Login runs only after every child has closed, so each test's forms load again on the
        ' connections this login opens.
        Login()
        ' Shows MainForm only when it is hidden, so a second sign-in in the same run does not call
        ' Show again.
        If Not MainForm.Visible Then MainForm.Show()
    End Sub

    ''' <summary>A small JPEG of width 8, as a scanner or camera leaves one.</summary>
    Private Shared Function Jpeg() As Byte()
        ' The stream is read with ToArray after the bitmap is disposed, which works because Save
        ' has already written the whole encoding.
        Dim photo As New IO.MemoryStream
        ' The 8 by 6 size matters: photo tests check Image.Width = 8 to show that this picture,
        ' not another one, reached the PictureBox.
        Using b As New Bitmap(8, 6)
            b.Save(photo, Imaging.ImageFormat.Jpeg)
        End Using
        Return photo.ToArray()
    End Function

    ' FrmMareting
    <Fact>
    Public Sub MaretingShowsItsHeadings()
        SignIn()
        MainForm.MnuMareting_Click(MainForm.MnuMareting, EventArgs.Empty)
        Click(FrmMareting.CmdView)
        ' Row 0 of Msf is the heading row, so these cells hold column titles rather than party
        ' data.
        Assert.Equal("PARTY NAME", FrmMareting.Msf(0, 1))
        Assert.Equal("LAST COLLECTION", FrmMareting.Msf(0, 6))
        ' Expects exactly nine columns, so adding or dropping a column in the form breaks this
        ' test.
        Assert.Equal(9, FrmMareting.Msf.Cols.Count)
    End Sub

    ' FrmPartyDetails
    <Fact>
    Public Sub PartyDetailsListsRoutePartiesAndOpensOne()
        SignIn()
        MainForm.MnuPartyDetails_Click(MainForm.MnuPartyDetails, EventArgs.Empty)
        Click(FrmPartyDetails.CmdView)
        Dim g = FrmPartyDetails.Msf
        ' RowOf searches column 2 for the party name; a result above 0 means a data row was found
        ' below the heading row.
        Dim r As Integer = RowOf(g, 2, "RAVI BUILDERS")
        Assert.True(r > 0)
        ' Appending "" turns a null or DBNull cell into an empty string before the compare.
        Assert.Equal("NORTH ROUTE", g(r, 4) & "")
        Assert.Equal("KUMAR AGENT", g(r, 10) & "")
        ' Row and Col must be set before the double-click, because the handler opens whichever
        ' cell is current.
        g.Row = r : g.Col = 2
        Raise(g, "OnDoubleClick")
        ' The double-click opens the party master filled with the chosen party's name and cell
        ' number.
        Assert.Equal("RAVI BUILDERS", FrmPartyMarketting.TxtName.Text)
        Assert.Equal("9800000501", FrmPartyMarketting.TxtCellNo.Text)
    End Sub

    ' FrmPartyMarketting
    <Fact>
    Public Sub PartyMasterAddsAPartyInEveryCompanyDatabase()
        SignIn()
        MainForm.MnuPartyMaster_Click(MainForm.MnuPartyMaster, EventArgs.Empty)
        Dim f = FrmPartyMarketting
        Click(f.CmdAdd)
        f.TxtName.Text = "SELVAM TRADERS" : f.TxtCellNo.Text = "9800000601" : f.CboArea.Text = "ANNA NAGAR" : f.CboCity.Text = "MADURAI"
        ' Agent, area and route are filled because the save needs them;
        ' PartyMasterRefusesAPartyWithoutCell shows what happens when a field such as the cell
        ' number is left empty.
        Pick(f.cboAgent, "505") : Pick(f.CboAreaMaster, "R1") : f.TxtRouteNo.Text = "R1"
        ' Queued answers are taken in order by the next dialogs, so this Yes confirms the save
        ' started by CmdSave.
        Dialogs.Answers.Enqueue("Yes")
        Click(f.CmdSave)
        ' Reads the code the save gave the party, so the saved message can be checked against the
        ' real number instead of a fixed one.
        Dim code As Double = Scalar(MAINDB, "select CusCode from Customer where CusName='SELVAM TRADERS'")
        Assert.Contains("Saved Party Code " & code, Dialogs.Seen)
        Assert.Equal(1001.0, code)
        Assert.Equal("R1", Scalar(MAINDB, "select AreaCode from Customer where CusCode=1001"))
        Assert.Equal(1001.0, CDbl(Scalar(MAINDB, "select CusCode from Code")))
        Assert.Equal("SUNDRY DEBTORS", Scalar(TRANDB, "select AcSubGroup from AcHeadMaster where CusCode=1001"))
        ' The same party code must also exist in these two named databases, one Customer row and
        ' one AcHeadMaster row, so one save writes to each company's tables.
        Assert.Equal(1, CInt(Scalar("LANVALIO82MAIN", "select count(*) from Customer where CusCode=1001")))
        Assert.Equal(1, CInt(Scalar("LANVALIO81ATRA", "select count(*) from AcHeadMaster where CusCode=1001")))
    End Sub

    <Fact>
    Public Sub PartyMasterFindsEditsAndDeletesAParty()
        SignIn()
        MainForm.MnuPartyMaster_Click(MainForm.MnuPartyMaster, EventArgs.Empty)
        Dim f = FrmPartyMarketting
        Click(f.CmdView)
        ' All-party mode with the partial name KU fills the cusflx list; Enter on the selected
        ' item loads that party into the fields.
        f.ChkAllParty.Checked = True
        f.TxtName.Text = "KU"
        Assert.True(f.cusflx.Items.Count > 0)
        f.cusflx.Items(0).Selected = True
        Press(f.cusflx, Keys.Enter)
        Assert.Equal("KUMAR AGENT", f.TxtName.Text)
        f.TxtRemarks.Text = "MEETS ON MONDAYS"
        Pick(f.cboAgent, "505") : Pick(f.CboAreaMaster, "R1") : f.TxtRouteNo.Text = "R1"
        Dialogs.Answers.Enqueue("Yes")
        Click(f.CmdSave)
        Assert.Equal("MEETS ON MONDAYS", Scalar(MAINDB, "select OtherRemarks from Customer where CusCode=505"))
        ' After an edit save the edi column holds Y.
        Assert.Equal("Y", Scalar(MAINDB, "select edi from Customer where CusCode=505"))
        Dialogs.Answers.Enqueue("Yes")
        Click(f.CmdDelete)
        ' Delete only sets the De flag to Y in both Customer and AcHeadMaster; the rows stay in
        ' place.
        Assert.Equal("Y", Scalar(MAINDB, "select De from Customer where CusCode=505"))
        Assert.Equal("Y", Scalar(TRANDB, "select De from AcHeadMaster where CusCode=505") & "")
        ' Sets the Customer row's De back to N, because other tests in this class still pick 505
        ' as the agent. The AcHeadMaster flag is left at Y.
        SKCREATE("update Customer set De='N' where CusCode=505", MainCon)
    End Sub

    <Fact>
    Public Sub PartyMasterEditKeepsTheDebtorHeadsSubGroup()
        SignIn()
        MainForm.MnuPartyMaster_Click(MainForm.MnuPartyMaster, EventArgs.Empty)
        Dim f = FrmPartyMarketting
        For Each party As String In {"RAVI BUILDERS", "KUMAR AGENT"} ' a party with its debtor head, and one without a head
            Click(f.CmdView)
            f.ChkAllParty.Checked = True
            f.TxtName.Text = party
            f.cusflx.Items(0).Selected = True
            Press(f.cusflx, Keys.Enter)
            Assert.Equal(party, f.TxtName.Text)
            Pick(f.cboAgent, "505") : Pick(f.CboAreaMaster, "R1") : f.TxtRouteNo.Text = "R1"
            Dialogs.Answers.Enqueue("Yes")
            Click(f.CmdSave)
        Next
        ' After both saves, party 501 keeps its SUNDRY DEBTORS head and party 505, which had no
        ' head, has one with the same subgroup.
        Assert.Equal("SUNDRY DEBTORS", Scalar(TRANDB, "select AcSubGroup from AcHeadMaster where CusCode=501"))
        Assert.Equal("SUNDRY DEBTORS", Scalar(TRANDB, "select AcSubGroup from AcHeadMaster where CusCode=505"))
    End Sub

    <Fact>
    Public Sub PartyMasterImportsTheOtherCompanysParties()
        SignIn()
        MainForm.MnuPartyMaster_Click(MainForm.MnuPartyMaster, EventArgs.Empty)
        ' Import copies parties into other databases; the checks use party 801, which must then
        ' exist in both the main and the transaction database named here.
        Click(FrmPartyMarketting.CmdImport)
        Assert.Contains("Import Over", Dialogs.Seen)
        Assert.Equal("IMPORTED PARTY", Scalar("SRRAPMAIN", "select CusName from Customer where CusCode=801"))
        Assert.Equal(1, CInt(Scalar("SRRAPATRA", "select count(*) from AcHeadMaster where CusCode=801")))
    End Sub

    <Fact>
    Public Sub PartyMasterRefusesAPartyWithoutCell()
        SignIn()
        MainForm.MnuPartyMaster_Click(MainForm.MnuPartyMaster, EventArgs.Empty)
        Click(FrmPartyMarketting.CmdAdd)
        FrmPartyMarketting.TxtName.Text = "NO CELL PARTY"
        Click(FrmPartyMarketting.CmdSave)
        ' The save stops with a message, and the count of 0 shows no Customer row was written.
        Assert.Contains("Invalid CellNo", Dialogs.Seen)
        Assert.Equal(0, CInt(Scalar(MAINDB, "select count(*) from Customer where CusName='NO CELL PARTY'")))
    End Sub

    ' FrmLoanReport
    ''' <summary>The loan report of party 502 without interest.</summary>
    Private Function LoanReport() As C1.Win.C1FlexGrid.C1FlexGrid
        MainForm.MnuLoanReport_Click(MainForm.MnuLoanReport, EventArgs.Empty)
        Dim f = FrmLoanReport
        Pick(f.CmbParty, "502")
        ' Interest is set to 0 so the grid shows only principal, which makes the totals below
        ' plain sums.
        f.TxtInterestPer.Text = "0"
        Click(f.CmdView)
        Return f.Msf
    End Function

    <Fact>
    Public Sub LoanReportSetsTheScheduleAgainstPayments()
        SignIn()
        Dim g = LoanReport()
        Dim t As Integer = RowOf(g, 0, "TOTAL")
        ' In the TOTAL row, 30000 scheduled less 10000 paid gives 20000 outstanding, in columns 1,
        ' 3 and 5.
        Assert.Equal(30000.0, Val(g(t, 1) & ""))
        Assert.Equal(10000.0, Val(g(t, 3) & ""))
        Assert.Equal(20000.0, Val(g(t, 5) & ""))
        ' RowOf looks in column 0 for the instalment number, so "1" finds the first instalment's
        ' row.
        Dim first As Integer = RowOf(g, 0, "1")
        Assert.Equal("01/May/2026", g(first, 2))
        Assert.Equal("11/May/2026", g(first, 4))
        ' The first instalment was paid ten days after its due date, and column 7 shows that gap
        ' as -10.
        Assert.Equal(-10.0, Val(g(first, 7) & ""))
    End Sub

    <Fact>
    Public Sub LoanReportRunsTheBalanceThroughPartPayments()
        SignIn()
        ' instalment 2 paid in two parts
        Tran("insert into FinanceOutStanding (CusCode, RDate, AgreementNo, Inst_No, BillNo, Amount, RefNo, RecIssNo, YearControl, SubCode, RecIss, De) values (502, '05/Jun/2026', 'AG100', 2, 'FP2', 4000, 3, 3, '2627', 612, 'I', 'N')")
        Tran("insert into FinanceOutStanding (CusCode, RDate, AgreementNo, Inst_No, BillNo, Amount, RefNo, RecIssNo, YearControl, SubCode, RecIss, De) values (502, '10/Jun/2026', 'AG100', 2, 'FP3', 6000, 4, 4, '2627', 612, 'I', 'N')")
        Dim g = LoanReport()
        ' The instalment 2 row that RowOf finds shows 16000: 30000 less the earlier 10000 and the
        ' first part payment of 4000.
        Assert.Equal(16000.0, Val(g(RowOf(g, 0, "2"), 5) & ""))
        Assert.Equal(10000.0, Val(g(RowOf(g, 0, "3"), 5) & "")) ' 30000 less 10000, 4000 and 6000
    End Sub

    ' FrmStatement
    Private Shared Sub Statement()
        SignIn()
        MainForm.MnuPartyStatement_Click(MainForm.MnuPartyStatement, EventArgs.Empty)
        Pick(FrmStatement.CmbParty, "501")
        ' Both pickers are set before View so the statement covers only the shared window.
        FrmStatement.DtpFrDate.Value = Fr : FrmStatement.DtpToDate.Value = Tod
        Click(FrmStatement.CmdView)
    End Sub

    <Fact>
    Public Sub StatementShowsBillsReceiptsAndBalance()
        Statement()
        Dim g = FrmStatement.MsfReport
        ' The opening balance sits in column 9; RowOf finds it by the label in column 5.
        Assert.Equal("1000.00", g(RowOf(g, 5, "Opening Balance"), 9))
        Dim t As Integer = RowOf(g, 5, "TOTAL")
        Assert.Equal(5.0, Val(g(t, 6) & ""))
        Assert.Equal("1000.00", g(t, 9))
        Assert.Equal("2500.00", g(t, 10))
        ' BALANCE is the credit total 2500 less the debit total 1000, giving 1500.
        Assert.Equal("1500.00", g(RowOf(g, 5, "BALANCE"), 10))
        ' Column 19 carries the kind of each entry, so both sales and collection lines must
        ' appear.
        Assert.True(RowOf(g, 19, "SALES") > 0)
        Assert.True(RowOf(g, 19, "COLLECTION") > 0)
        Assert.Equal("10:00 AM", g(RowOf(g, 12, "SA1"), 2)) ' the entry time
    End Sub

    <Fact>
    Public Sub StatementOpensTheSalesBill()
        Statement()
        Dim g = FrmStatement.MsfReport
        ' Selecting the bill's cell and double-clicking it opens the sales form on that bill.
        g.Row = RowOf(g, 12, "SA2") : g.Col = 3
        Raise(g, "OnDoubleClick")
        ' ReturnSet records that the sales form was opened from the statement.
        Assert.Equal("PARTYSTATEMENT", ReturnSet)
        Assert.True(FrmCrusherSales.Visible)
        Assert.Equal("SA2", FrmCrusherSales.MsfView(1, 0) & "")
        Assert.Contains("Bill No 2", FrmCrusherSales.Text)
        Assert.Contains("RAVI BUILDERS", FrmCrusherSales.Text)
        ' The form caption carries bill number, party and total, so the check reads Text rather
        ' than the grid.
        Assert.Contains("Total 3540.00", FrmCrusherSales.Text)
    End Sub

    <Fact>
    Public Sub StatementShowsTheBillsSlipAndPrintsIt()
        Statement()
        ' The slip goes into MemoTrans of another database, reached by swapping the main database
        ' name inside the main connection string.
        Using con As New SqlConnection(MainStr.Replace(MAINDB, "SRRF0P2627")), cmd As New SqlCommand("insert into MemoTrans (BillNo, PictImage, De) values ('SA2', @img, 'N')", con)
            cmd.Parameters.AddWithValue("@img", Jpeg())
            con.Open() : cmd.ExecuteNonQuery()
        End Using
        Dim g = FrmStatement.MsfReport
        ' Setting Row alone loads the slip; no click is raised.
        g.Row = RowOf(g, 12, "SA2")
        Assert.Equal(8, FrmStatement.PhotoPicture.Image.Width)
        ' The form writes the shown image to a file named after Node_Id and points ImageLocation
        ' at it.
        Assert.Equal(Node_Id & "OpDr.jpg", Path.GetFileName(FrmStatement.PhotoPicture.ImageLocation))
        ' Button1 prints the slip; Printout returns the captured output, and a non-null result
        ' means something was printed.
        Assert.NotNull(Printout(Sub() Click(FrmStatement.Button1)))
    End Sub

    <Fact>
    Public Sub StatementShowsTheBillsSlipFromThePictureShare()
        Statement()
        ' no slip stored in the database: the photo as the delivery memo's audit saves it, <bill>.jpg in the share's DS folder
        Dim photo As String = Path.Combine(SKPARAMCONTROL("PICTUREPATH", "ParamText"), "DS", "SA2.jpg")
        IO.Directory.CreateDirectory(Path.GetDirectoryName(photo))
        File.WriteAllBytes(photo, Jpeg())
        Dim g = FrmStatement.MsfReport
        g.Row = RowOf(g, 12, "SA2")
        ' With no database slip, ImageLocation points at the share's own file rather than the
        ' node-named copy.
        Assert.Equal("SA2.jpg", Path.GetFileName(FrmStatement.PhotoPicture.ImageLocation))
        Assert.Equal(8, FrmStatement.PhotoPicture.Image.Width)
    End Sub

    <Fact>
    Public Sub StatementIsPrintedAndExported()
        Statement()
        ' Ctrl+P on the grid prints the statement, and the party name must appear in the output.
        Assert.Contains("RAVI BUILDERS", Printout(Sub() Press(FrmStatement.MsfReport, Keys.Control Or Keys.P), "RAVI BUILDERS"))
        Dim text As String = Exported(FrmStatement.MsfReport)
        Assert.Contains(">SA2<", text)
        Assert.Contains(">BALANCE<", text)
        ' Exported cells hold 1500 without decimals, unlike the grid's 1500.00.
        Assert.Contains(">1500<", text)
    End Sub

    <Fact>
    Public Sub StatementAsksForAParty()
        SignIn()
        MainForm.MnuPartyStatement_Click(MainForm.MnuPartyStatement, EventArgs.Empty)
        ' An empty party name makes View show a prompt instead of filling the report.
        FrmStatement.CmbParty.Text = ""
        Click(FrmStatement.CmdView)
        Assert.Contains("Select Party Name", Dialogs.Seen)
    End Sub

    ' FrmDriversAccount
    Private Shared Function DriversAccount() As FrmDriversAccount
        SignIn()
        MainForm.MnuDriversAccount_Click(MainForm.MnuDriversAccount, EventArgs.Empty)
        Dim f = FrmDriversAccount
        Pick(f.CmbParty, "504")
        ' The driver account uses April, a different window from Fr and Tod.
        f.DtpFrDate.Value = New Date(2026, 4, 1) : f.DtpToDate.Value = New Date(2026, 4, 30)
        Click(f.CmdView)
        Return f
    End Function

    <Fact>
    Public Sub DriversAccountTotalsTheTrips()
        Dim g = DriversAccount().MsfReport
        Dim t As Integer = RowOf(g, 3, "TOTAL")
        ' The TOTAL row is found through column 3 and sums columns 4, 6, 8 and 10.
        Assert.Equal(180.0, Val(g(t, 4) & ""))
        Assert.Equal(45.0, Val(g(t, 6) & ""))
        Assert.Equal("4050.00", g(t, 8))
        Assert.Equal("4050.00", g(t, 10)) ' the cash paid to the driver: 2250 + 1800
        ' The two rows just above TOTAL, which are the trip rows, show 250 and 200 in column 11.
        Assert.Equal(250.0, Val(g(t - 2, 11) & ""))
        Assert.Equal(200.0, Val(g(t - 1, 11) & ""))
    End Sub

    <Fact>
    Public Sub DriversAccountIsPrintedAndExported()
        Dim f = DriversAccount()
        Dim pdf As String = Printout(Sub() Press(f.MsfReport, Keys.Control Or Keys.P), "VEHICLE REPORT")
        ' The printed title includes the chosen from and to dates.
        Assert.Contains("VEHICLE REPORT FROM 01/Apr/2026 TO 30/Apr/2026", pdf)
        Assert.Contains("600.00", pdf)
        Dim text As String = Exported(f.MsfReport)
        Assert.Contains(">TOTAL<", text)
        ' The export writes the column 4 total as 180, with no decimals.
        Assert.Contains(">180<", text)
    End Sub

    ' FrmTaxShow
    Private Shared Function TaxShow() As FrmTaxShow
        SignIn()
        MainForm.MnuTaxShow_Click(MainForm.MnuTaxShow, EventArgs.Empty)
        Dim f = FrmTaxShow
        ' Only the first project is ticked, so the sums cover that project alone.
        f.CboProject.Items(0).Checked = True
        f.DtpFrDate.Value = Fr : f.DtpToDate.Value = Tod
        Click(f.CmdOk)
        Return f
    End Function

    <Fact>
    Public Sub TaxShowSumsSalesAndPurchasesByRate()
        Dim g = TaxShow().MsfReport
        Assert.Contains("Process Finished", Dialogs.Seen)
        ' Trim and dropping ".00" let the rate cell match 5% whether or not it carries decimals.
        Assert.Equal("5%", Trim(g(1, 1) & "").Replace(".00", ""))
        Assert.Equal(2500.0, Val(g(1, 5) & ""))
        Assert.Equal(125.0, Val(g(1, 6) & ""))
        Assert.Equal(3000.0, Val(g(3, 5) & ""))
        Assert.Equal(540.0, Val(g(3, 6) & ""))
        ' Column 7 of row 5 is the grand total: 2500 + 125 + 3000 + 540 = 6165, taxable value plus
        ' tax across both rates.
        Assert.Equal(6165.0, Val(g(5, 7) & ""))
    End Sub

    <Fact>
    Public Sub TaxShowIsPrintedAndExported()
        Dim f = TaxShow()
        Assert.Contains("TAX VIEW", Printout(Sub() Press(f.MsfReport, Keys.Control Or Keys.P), "TAX VIEW"))
        Assert.Contains(">6165", Exported(f.MsfReport))
    End Sub

    ' FrmVoucher
    Private Shared Sub VoucherEntry(ByVal party As Boolean)
        SignIn()
        MainForm.MnuVoucher_Click(MainForm.MnuVoucher, EventArgs.Empty)
        Dim f = FrmVoucher
        Click(f.CmdAdd)
        ' DtpFrdate here is the validity date, set apart from the issue date.
        f.DtpTranDate.Value = New Date(2027, 1, 20) : f.DtpFrdate.Value = New Date(2027, 3, 31)
        Pick(f.cboVoucher, "903") : Pick(f.CboBranch, "1") : Pick(f.cboProject, "26")
        f.TxtAmount.Text = "500" : f.TxtQty.Text = "2" : f.TxtRemarks.Text = "DIWALI"
        ' When party is False the party box is cleared, which VoucherAsksForAParty uses to reach
        ' the refusal.
        If party Then Press(f.CmbParty, Keys.F1) : Pick(f.CmbParty, "501") Else f.CmbParty.Text = ""
    End Sub

    ''' <summary>Vouchers of 500 (two unless told) issued to RAVI BUILDERS, then listed for January.</summary>
    Private Shared Function IssueAndList(Optional ByVal qty As String = "2") As FrmVoucher
        VoucherEntry(True)
        FrmVoucher.TxtQty.Text = qty
        Dialogs.Answers.Enqueue("Yes")
        ' Enter on the remarks box saves the entry, and the queued Yes confirms it.
        Press(FrmVoucher.TxtRemarks, Keys.Enter)
        ' The list pickers are separate from the entry pickers and are set to the January window
        ' before cmdRun lists.
        FrmVoucher.DtpFrDateV.Value = Fr : FrmVoucher.DtpToDateV.Value = Tod
        Click(FrmVoucher.cmdRun)
        Return FrmVoucher
    End Function

    <Fact>
    Public Sub VoucherIssuesAndLists()
        Dim f = IssueAndList()
        Assert.Contains("Saved", Dialogs.Seen)
        ' A quantity of 2 writes two VoucherTrans rows of 500 each for party 501.
        Assert.Equal(2, CInt(Scalar(TRANDB, "select count(*) from VoucherTrans where TCusCode=501 and Amount=500")))
        ' Code.VoucherCode 100 (30-seed): CmdAdd starts at 101; Code keeps the next candidate after the last voucher
        Assert.Equal("VO1101-26271", Scalar(TRANDB, "select BillNo from VoucherTrans where VoucherNo=101"))
        ' Each issue posts its total, 2 × 500 = 1000, as a receipt on account 903 and as an issue
        ' on account 902.
        Assert.Equal(1000.0, CDbl(Scalar(TRANDB, "select sum(Amount) from Collection where BType='VPAY' and RecIss='R' and CusCode=903")))
        Assert.Equal(1000.0, CDbl(Scalar(TRANDB, "select sum(Amount) from Collection where BType='VPAY' and RecIss='I' and CusCode=902")))
        ' After vouchers 101 and 102, the Code table holds 103 as the next candidate.
        Assert.Equal(103.0, CDbl(Scalar(MAINDB, "select VoucherCode from Code")))
        ' The list holds the heading row plus the two vouchers.
        Assert.Equal(3, f.Msf.Rows.Count)
        Assert.Equal("RAVI BUILDERS", f.Msf(1, "CusName"))
        Assert.Equal("GIFT VOUCHER", f.Msf(1, "VoucherName"))
        ' BControl.RefNo 10 (seed): the first issue takes 11 and the second, to the same party, the next
        Dialogs.Answers.Enqueue("Yes")
        Press(f.TxtRemarks, Keys.Enter)
        Assert.Equal(11.0, CDbl(Scalar(TRANDB, "select RefNo from VoucherTrans where VoucherNo=101")))
        ' The second issue's vouchers start at 104, and its RefNo is 12, one more than the first
        ' issue's 11.
        Assert.Equal(12.0, CDbl(Scalar(TRANDB, "select RefNo from VoucherTrans where VoucherNo=104")))
        ' Two issues give two distinct RefNo values, so every voucher of one issue shares its
        ' issue's RefNo.
        Assert.Equal(2, CInt(Scalar(TRANDB, "select count(distinct RefNo) from Collection where BType='VPAY'")))
        Assert.Equal(12.0, CDbl(Scalar(TRANDB, "select RefNo from BControl")))
    End Sub

    <Fact>
    Public Sub VoucherListIsPrinted()
        Dim f = IssueAndList()
        Assert.NotNull(Printout(Sub() Press(f.Msf, Keys.Control Or Keys.P)))
    End Sub

    <Fact>
    Public Sub VoucherBulkPrintWritesTheAmountInWords()
        Dim f = IssueAndList("3")
        ' B bulk-prints the list; waiting for "Voucher No : 103" makes sure the third voucher of
        ' quantity 3 is in the output.
        Dim text As String = Printout(Sub() Press(f.Msf, Keys.B), "Voucher No : 103")
        ' The printed amount of 500 is written out in words.
        Assert.Contains("Rupees Five Hundred", text)
        Assert.Equal(3, System.Text.RegularExpressions.Regex.Matches(text, "Valid Till").Count) ' the third voucher of the page too
    End Sub

    <Fact>
    Public Sub VoucherListIsExported()
        Dim text As String = Exported(IssueAndList().Msf)
        Assert.Contains(">RAVI BUILDERS<", text)
        Assert.Contains(">101<", text)
    End Sub

    <Fact>
    Public Sub VoucherIsDeletedFromTheList()
        Dim f = IssueAndList()
        ' The row's Rno is read before the delete so the soft-deleted record can still be looked
        ' up afterwards.
        Dim rno As Integer = Val(f.Msf(1, "Rno") & "")
        f.Msf.Row = 1
        Dialogs.Answers.Enqueue("Yes")
        Press(f.Msf, Keys.Delete)
        Assert.Contains("Confirm Delete", Dialogs.Seen)
        ' Delete sets De to Y instead of removing the row.
        Assert.Equal("Y", Scalar(TRANDB, "select De from VoucherTrans where Rno=" & rno))
        Assert.Equal(1, CInt(Scalar(TRANDB, "select count(*) from VoucherTrans where isnull(De,'')<>'Y'")))
        ' The list refreshes to the heading row plus the one voucher left.
        Assert.Equal(2, f.Msf.Rows.Count)
    End Sub

    <Fact>
    Public Sub VoucherAsksForAParty()
        VoucherEntry(False)
        Press(FrmVoucher.TxtRemarks, Keys.Enter)
        ' Saving with no party shows a message instead of issuing.
        Assert.Contains("Invalid Party Name", Dialogs.Seen)
    End Sub

    ' FrmFinanceLoanMaster
    Private Shared Sub LoanEntry()
        SignIn()
        MainForm.MnuFinanceLoanMaster_Click(MainForm.MnuFinanceLoanMaster, EventArgs.Empty)
        Dim f = FrmFinanceLoanMaster
        Click(f.CmdAdd)
        f.TxtVehicleNo.Text = "TN59AB1234"
        ' Enter on the vehicle number moves the entry on, the same way a user confirms it.
        Press(f.TxtVehicleNo, Keys.Enter)
        Pick(f.CmbFinancier, "506")
        f.TxtRegisterNo.Text = "AG200"
        ' Four dues of 6000 make up the total finance of 24000.
        f.TxtTotalFinance.Text = "24000" : f.TxtDue.Text = "4" : f.TxtDueAmount.Text = "6000"
        f.DtpEMIDate.Value = New Date(2026, 5, 5)
        ' Checking all five reminder pickers gives the five VehicleMaintain rows expected after
        ' the save.
        For Each d As DateTimePicker In {f.DtpInsRemainder, f.DtpRoadTaxRemainder, f.DtpFCRemainder, f.DtpPermitRemainder, f.DtpAgreementDate}
            d.Checked = True
        Next
    End Sub

    <Fact>
    Public Sub LoanAccountIsSavedWithItsEmiSchedule()
        LoanEntry()
        Dialogs.Answers.Enqueue("Yes")
        ' Typing 1234 and then Enter into the password box triggers the save, and the queued Yes
        ' confirms it.
        Press(FrmFinanceLoanMaster.TxtUser_Pass, Keys.D1, Keys.D2, Keys.D3, Keys.D4, Keys.Enter)
        Assert.Equal(1, CInt(Scalar(MAINDB, "select count(*) from FinanceLoanMaster where SubCode=611 and FinancierCode=506")))
        Assert.Equal(5, CInt(Scalar(MAINDB, "select count(*) from VehicleMaintain where SubCode=611")))
        ' The schedule writes one RecIss 'R' row per due, each for the due amount: 4 × 6000.
        Assert.Equal(4, CInt(Scalar(TRANDB, "select count(*) from FinanceOutStanding where SubCode=611 and RecIss='R' and Amount=6000")))
        ' Instalment 4 falls three months after the first EMI date, one month per instalment.
        Assert.Equal("05/Aug/2026", CDate(Scalar(TRANDB, "select RDate from FinanceOutStanding where SubCode=611 and Inst_No=4")).ToString("dd/MMM/yyyy"))
        ' The counter's FinanceTranNo ends at 4, the same number the receipt message shows.
        Assert.Equal(4.0, CDbl(Scalar(MAINDB, "select FinanceTranNo from CashCounter where CashCounterCode='1'")))
        Assert.Contains("Loan Receipt No : 4", Dialogs.Seen)
    End Sub

    <Fact>
    Public Sub LoanAccountRefusesAWrongPassword()
        LoanEntry()
        ' The count taken before the attempt lets the test show that nothing was added.
        Dim before As Integer = Scalar(MAINDB, "select count(*) from FinanceLoanMaster")
        Press(FrmFinanceLoanMaster.TxtUser_Pass, Keys.D9, Keys.D9, Keys.Enter)
        Assert.Contains("Sorry Invalid Password/User ", Dialogs.Seen)
        Assert.Equal(before, CInt(Scalar(MAINDB, "select count(*) from FinanceLoanMaster")))
        ' After a refused password the save button stays disabled.
        Assert.False(FrmFinanceLoanMaster.CmdSave.Enabled)
    End Sub

    <Fact>
    Public Sub LoanVehiclesAreFoundMarkedAndListed()
        SignIn()
        MainForm.MnuFinanceLoanMaster_Click(MainForm.MnuFinanceLoanMaster, EventArgs.Empty)
        Dim f = FrmFinanceLoanMaster
        Click(f.CmdView)
        f.TxtVehNoV.Text = "TN59CD"
        ' DataProduct is filled from the partial number; the loop keeps the last row whose
        ' VehicleNo matches exactly, and stays at -1 if none does.
        Dim d = f.DataProduct
        Dim r As Integer = -1
        For i As Integer = 0 To d.Rows.Count - 1
            If d.Item("VehicleNo", i).Value & "" = "TN59CD5678" Then r = i
        Next
        Assert.True(r >= 0)
        Assert.True(Inked(d, r, "VehicleNo"))
        ' S, R and P act on the current cell, so the matching row must be made current first.
        d.CurrentCell = d.Item("VehicleNo", r)
        ' S: mark the vehicle sold (remarks and date through the dialogs)
        Dialogs.Answers.Enqueue("Yes")
        Press(d, Keys.S)
        f.CboFind.Text = "SALES"
        ' The choice SALES is confirmed with Enter in CboFind, which writes the mark into
        ' SalSurScrab.
        Press(f.CboFind, Keys.Enter)
        Assert.Contains("Update Success", Dialogs.Seen)
        Assert.Equal("SALES", Scalar(MAINDB, "select SalSurScrab from FinanceLoanMaster where SubCode=612"))
        ' R: release it again
        Dialogs.Answers.Enqueue("Yes")
        Press(d, Keys.R)
        ' R clears the mark; appending "" turns a null column into "" for the compare.
        Assert.Equal("", Scalar(MAINDB, "select SalSurScrab from FinanceLoanMaster where SubCode=612") & "")
        ' P, Yes: the vehicle list as the RepPurchase report
        Dialogs.Answers.Enqueue("Yes")
        ' P followed by Yes opens the RepPurchase report titled VEHICLE MASTER; a No prints the
        ' list instead, as in LoanVehicleListIsPrinted.
        Press(d, Keys.P)
        Assert.Equal("VEHICLE MASTER", RepPurchase.LblReportName.Text)
        Assert.True(RepPurchase.Report.Rows.Count >= 2)
    End Sub

    <Fact>
    Public Sub LoanVehicleListIsPrinted()
        SignIn()
        MainForm.MnuFinanceLoanMaster_Click(MainForm.MnuFinanceLoanMaster, EventArgs.Empty)
        Dim f = FrmFinanceLoanMaster
        Click(f.CmdView)
        f.TxtVehNoV.Text = "TN59"
        ' The No is queued inside the action passed to Printout, so it is in place when the P key
        ' asks its question.
        Dim text As String = Printout(Sub()
                                          Dialogs.Answers.Enqueue("No") ' No: the printed list, not the report
                                          Press(f.DataProduct, Keys.P)
                                      End Sub, "VEHICLE DETAILS REPORT")
        Assert.Contains("VEHICLE DETAILS REPORT", text)
        Assert.Contains("TN59AB1234", text)
        Assert.Contains("TIPPER LORRY", text)
    End Sub

    <Fact>
    Public Sub LoanPhotoIsTakenFromAFile()
        SignIn()
        MainForm.MnuFinanceLoanMaster_Click(MainForm.MnuFinanceLoanMaster, EventArgs.Empty)
        Dim f = FrmFinanceLoanMaster
        Click(f.CmdAdd)
        Dim file As String = Path.Combine(Folder, "photo-" & Guid.NewGuid.ToString("N") & ".jpg")
        IO.File.WriteAllBytes(file, Jpeg())
        ' Answering gives the file dialog the path of the photo just written, so cmdFile loads it
        ' without a real dialog.
        Answering(FileNamed(file), Sub() Click(f.cmdFile))
        Assert.Equal(8, f.PhotoPicture.Image.Width)
        ' The chosen photo is copied byte for byte into Folder, under a file named after Node_Id.
        Assert.Equal(IO.File.ReadAllBytes(file), IO.File.ReadAllBytes(Path.Combine(Folder, Node_Id & ".jpg")))
    End Sub

    <Fact>
    Public Sub LoanPhotoIsTakenWithTheWebcam()
        SignIn()
        MainForm.MnuFinanceLoanMaster_Click(MainForm.MnuFinanceLoanMaster, EventArgs.Empty)
        Dim f = FrmFinanceLoanMaster
        Click(f.CmdAdd)
        ' the webcam's stand-in writes a blank 320x240 frame where SNAP asks
        Click(f.cmdCamara)
        Click(f.cmdSnap)
        ' The snapped frame is 320 wide, so this test cannot pass on the 8-wide photo from Jpeg.
        Assert.Equal(320, f.PhotoPicture.Image.Width)
        Assert.True(f.PhotoPicture.Visible)
    End Sub

    <Fact>
    Public Sub LoanVehicleReportShowsTheVehicles()
        SignIn()
        MainForm.MnuFinanceLoanMaster_Click(MainForm.MnuFinanceLoanMaster, EventArgs.Empty)
        Dim f = FrmFinanceLoanMaster
        ' Clicking LblReport fills and shows the vehicle report grid Msf.
        Raise(f.LblReport, "OnClick")
        Dim g = f.Msf
        Assert.True(g.Visible)
        Assert.Equal("VehicleNo", g(0, 3))
        ' Column 3 holds the vehicle number and column 4 the party it is on loan to.
        Assert.Equal("RAVI BUILDERS", g(RowOf(g, 3, "TN59CD5678"), 4))
        ' The vehicle type also appears in column 3, so it works as a group label among the
        ' numbers.
        Assert.True(RowOf(g, 3, "TRANSPORT VEHICLE") > 0)
    End Sub

    <Fact>
    Public Sub LoanAccountIsEdited()
        SignIn()
        ' the vehicle's photo, as the loan row holds it (the form itself never writes one)
        Using con As New SqlConnection(MainStr), cmd As New SqlCommand("update FinanceLoanMaster set VehicleImage=@img where SubCode=612", con)
            cmd.Parameters.AddWithValue("@img", Jpeg())
            con.Open() : cmd.ExecuteNonQuery()
        End Using
        MainForm.MnuFinanceLoanMaster_Click(MainForm.MnuFinanceLoanMaster, EventArgs.Empty)
        Dim f = FrmFinanceLoanMaster
        Click(f.CmdView)
        f.TxtVehNoV.Text = "TN59CD"
        Press(f.TxtVehNoV, Keys.Enter) ' the search with every loan column
        Dim d = f.DataProduct
        ' First throws if the search left no row for this vehicle, which fails the test at once.
        d.CurrentCell = d.Rows.Cast(Of DataGridViewRow).First(Function(x) x.Cells("VehicleNo").Value & "" = "TN59CD5678").Cells("VehicleNo")
        ' Enter loads the loan into the form; the stored photo is written to the node-named file
        ' in Folder and shown in the PictureBox.
        Press(d, Keys.Enter)
        Assert.Equal("ENG612", f.TxtEngineNo.Text)
        Assert.Equal(8, f.PhotoPicture.Image.Width)
        Assert.True(IO.File.Exists(Path.Combine(Folder, Node_Id & ".jpg")))
        f.TxtEngineNo.Text = "ENG612B"
        Dialogs.Answers.Enqueue("Yes")
        ' The same password and Enter that save a new loan save the edit here, again confirmed by
        ' the queued Yes.
        Press(f.TxtUser_Pass, Keys.D1, Keys.D2, Keys.D3, Keys.D4, Keys.Enter)
        Assert.Contains("Edit Sucessfully", Dialogs.Seen)
        Assert.Equal("ENG612B", Scalar(MAINDB, "select EngineNo from FinanceLoanMaster where SubCode=612"))
        ' The edit updates the existing row, so there is still exactly one row for SubCode 612.
        Assert.Equal(1, CInt(Scalar(MAINDB, "select count(*) from FinanceLoanMaster where SubCode=612")))
        ' First due date and project code stay as seeded, so the edit leaves untouched fields as
        ' they were.
        Assert.Equal("01/May/2026", CDate(Scalar(MAINDB, "select FirstDueDate from FinanceLoanMaster where SubCode=612")).ToString("dd/MMM/yyyy"))
        Assert.Equal(26.0, CDbl(Scalar(MAINDB, "select ProjectCode from FinanceLoanMaster where SubCode=612")))
    End Sub

    <Fact>
    Public Sub LoanVehicleReportIsPrinted()
        SignIn()
        MainForm.MnuFinanceLoanMaster_Click(MainForm.MnuFinanceLoanMaster, EventArgs.Empty)
        Raise(FrmFinanceLoanMaster.LblReport, "OnClick")
        ' P on Msf sends the report to the printer, and Printout captures what it produced.
        Assert.NotNull(Printout(Sub() Press(FrmFinanceLoanMaster.Msf, Keys.P)))
    End Sub

    <Fact>
    Public Sub LoanVehicleReportIsExported()
        SignIn()
        MainForm.MnuFinanceLoanMaster_Click(MainForm.MnuFinanceLoanMaster, EventArgs.Empty)
        Raise(FrmFinanceLoanMaster.LblReport, "OnClick")
        Dim text As String = Exported(FrmFinanceLoanMaster.Msf)
        ' The header cell is exported along with the data rows.
        Assert.Contains(">VehicleNo<", text)
        Assert.Contains(">TN59CD5678<", text)
    End Sub
End Class
