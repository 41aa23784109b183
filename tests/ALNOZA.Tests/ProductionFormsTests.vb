Imports System.Reflection

''' <summary>Purchase, production, purchase rates, stock and master import, opened from MainForm's menu, on the seed of db/64-production.sql.</summary>
Public Class ProductionFormsTests
    ''' <summary>The login, with MainForm on screen as the program leaves it (its MDI children load only then).</summary>
    Private Shared Sub LoginShown()
        ' Login alone may leave MainForm hidden. It is shown here because the MDI children load
        ' only once it is on screen.
        Login()
        If Not MainForm.Visible Then MainForm.Show()
    End Sub

    Private Shared Function Num(ByVal db As String, ByVal sql As String) As Double
        ' Appending "" turns Nothing into "", which Val reads as 0. A missing row therefore gives
        ' 0.0 rather than an exception, and Val also takes the leading number of text such as
        ' "350.00".
        Return Val(Scalar(db, sql) & "")
    End Function

    ' FrmPurchaseRateMaster
    <Fact>
    Public Sub PurchaseRateMasterAddsAndEditsARate()
        LoginShown()
        ' The menu's Click handler is called directly, with the menu item as the sender.
        MainForm.MnuPurchaseRateMaster_Click(MainForm.MnuPurchaseRateMaster, EventArgs.Empty)
        Dim f = FrmPurchaseRateMaster
        Click(f.CmdAdd)
        Pick(f.CmbParty, "702") : Press(f.CmbParty, Keys.Enter)
        Pick(f.CboMeterial, "29") : Press(f.CboMeterial, Keys.Enter)
        f.TxtRate.Text = "350" : Press(f.TxtRate, Keys.Enter)
        ' The Yes is queued before the last Enter, because that Enter on CboActive saves and the
        ' save asks for a confirmation.
        Dialogs.Answers.Enqueue("Yes")
        Press(f.CboActive, Keys.Enter)
        Assert.Contains("Saved", Dialogs.Seen)
        Assert.Equal(350.0, Num(MAINDB, "select Rate from PurRateMaster where CusCode=702 and SubCode=29 and Active='Y'"))
        ' The new rate is expected to take RateCode 2, which the edit below then updates.
        Assert.Equal(2.0, Num(MAINDB, "select RateCode from PurRateMaster where CusCode=702"))
        ' The list: the two vendors' rates under BOULDER, then Enter on the new one to edit it
        Dim g = f.Msf
        Dim r As Integer = -1
        ' Row 0 is the header, so the search starts at row 1. r stays -1 when no row matches, and
        ' the last matching row wins.
        For i As Integer = 1 To g.Rows.Count - 1
            If Trim(g(i, "PartyName") & "") = "RAJ QUARRY" Then r = i
        Next
        Assert.True(r > 0)
        ' StartsWith accepts the rate whether or not the grid shows decimals, for example "750" or
        ' "750.00".
        Assert.StartsWith("750", Trim(g(r, "PurRate") & ""))
        g.Row = r
        ' Enter on the current row loads that rate back into the form for editing.
        Press(g, Keys.Enter)
        f.TxtRate.Text = "375"
        Dialogs.Answers.Enqueue("Yes")
        Press(f.CboActive, Keys.Enter)
        Assert.Contains("Edit Sucessfully", Dialogs.Seen)
        Assert.Equal(375.0, Num(MAINDB, "select Rate from PurRateMaster where RateCode=2"))
        ' Edi is set to 'Y' on the edited rate row.
        Assert.Equal("Y", Scalar(MAINDB, "select Edi from PurRateMaster where RateCode=2"))
    End Sub

    <Fact>
    Public Sub PurchaseRateMasterRefusesADuplicateAndAZeroRate()
        LoginShown()
        MainForm.MnuPurchaseRateMaster_Click(MainForm.MnuPurchaseRateMaster, EventArgs.Empty)
        Dim f = FrmPurchaseRateMaster
        Click(f.CmdAdd)
        ' Party 701 already has a rate for material 29, so Enter on the material is refused.
        Pick(f.CmbParty, "701") : Pick(f.CboMeterial, "29")
        Press(f.CboMeterial, Keys.Enter)
        Assert.Contains("Already Found this Party and Meteril Name in the Rate Master", Dialogs.Seen)
        ' A zero rate is refused when Enter is pressed on CboActive.
        f.TxtRate.Text = "0"
        Press(f.CboActive, Keys.Enter)
        Assert.Contains("Invalid Rate", Dialogs.Seen)
    End Sub

    ' FrmPurchase
    Private Shared Function OpenPurchase() As FrmPurchase
        LoginShown()
        MainForm.MnuPurchase_Click(MainForm.MnuPurchase, EventArgs.Empty)
        Dim f = FrmPurchase
        Click(f.CmdAdd)
        Return f
    End Function

    <Fact>
    Public Sub PurchaseSavesAMaterialPurchaseWithItsTaxRows()
        Dim f = OpenPurchase()
        ' The count is taken before the save because one save adds four rows under this entry
        ' point.
        Dim before As Double = Num(TRANDB, "select count(*) from DPurchase where EntryPoint='METERIAL PURCHASE'")
        f.CboSubProduct.Text = "BOULDER" : Press(f.CboSubProduct, Keys.Enter)
        f.TxtPieces.Text = "10"
        Click(f.CmdSave)
        Assert.Contains("Success", Dialogs.Seen)
        ' The purchase number is read back from the branch's counter. It builds the expected bill
        ' number and the printed RecIssNo.
        Dim no As Double = Num(TRANDB, "select SuperMarketPurNo from BranchBControl where BranchCodes=1")
        Dim bill As String = Scalar(TRANDB, "select BillNo from DPurchase where Flag='P' and RecIssNo=" & no & " and EntryPoint='METERIAL PURCHASE'")
        Assert.Equal("PUM1" & no & "-26271", bill) ' counter 1, branch 1: the one active project fills them at Add
        ' The four rows checked below are one 'D' row (party 701), one 'P' row (party 711) and two
        ' 'T' tax rows, so 1 + 1 + 2 = 4.
        Assert.Equal(before + 4, Num(TRANDB, "select count(*) from DPurchase where EntryPoint='METERIAL PURCHASE'"))
        ' 10 pieces give 4000 on the 'D' row, which is 400 each.
        Assert.Equal(4000.0, Num(TRANDB, "select Amount from DPurchase where Flag='D' and CusCode=701 and BillNo='" & bill & "'"))
        ' The 'D' row is a receipt ('R') and the 'P' row for 711 is an issue ('I'), so the two sit
        ' on opposite sides of the bill.
        Assert.Equal("R", Scalar(TRANDB, "select RecIss from DPurchase where Flag='D' and BillNo='" & bill & "'"))
        Assert.Equal("I", Scalar(TRANDB, "select RecIss from DPurchase where Flag='P' and CusCode=711 and BillNo='" & bill & "'"))
        Assert.Equal(2.0, Num(TRANDB, "select count(*) from DPurchase where Flag='T' and BillNo='" & bill & "'"))
        Assert.Equal(10.0, Num(TRANDB, "select Pieces from InventoryTrans where BType='PU' and BillNo='" & bill & "'"))
        ' The save also writes Print.txt in SKCurDir, where the number appears with the PA prefix.
        Assert.Contains("RecIssNo    :PA" & no, File.ReadAllText(Path.Combine(SKCurDir, "Print.txt")))
    End Sub

    ''' <summary>
    ''' This December range, 01 to 12, covers the seeded purchase and the stock movements the list,
    ''' stock and ledger tests expect.
    ''' </summary>
    Private Shared ReadOnly Fr As New Date(2026, 12, 1), Tod As New Date(2026, 12, 12)

    ''' <summary>
    ''' Row 0 is skipped as the header. The match trims and ignores case, returns the first matching
    ''' row, and returns -1 when none matches.
    ''' </summary>
    Private Shared Function RowOf(ByVal g As C1.Win.C1FlexGrid.C1FlexGrid, ByVal col As String, ByVal text As String) As Integer
        For r As Integer = 1 To g.Rows.Count - 1
            If UCase(Trim(g(r, col) & "")) = UCase(text) Then Return r
        Next
        Return -1
    End Function

    <Fact>
    Public Sub PurchaseListsThePurchasesOfARange()
        Dim f = OpenPurchase()
        f.DtpFrDate.Value = Fr : f.DtpToDate.Value = Tod
        ' Enter on the to-date runs the listing for the range.
        Press(f.DtpToDate, Keys.Enter)
        Dim g = f.MsfReport
        Dim r As Integer = RowOf(g, "BILLNO", "PUM11-26271")
        Assert.True(r > 0)
        Assert.Equal("BOULDER", g(r, "MeterialName") & "")
        Assert.Equal(50.0, Val(g(r, "Qty") & ""))
        ' 50 at 400 each gives the 20000 total.
        Assert.Equal(20000.0, Val(g(r, "TotalAmount") & ""))
        ' The last grid row is a "Total" line, not a purchase.
        Assert.Equal("Total", g(g.Rows.Count - 1, "MeterialName") & "")
    End Sub

    <Fact>
    Public Sub PurchaseDeleteNeedsTheRightAndAReasonOfFiveLetters()
        Dim g = PurchaseList().MsfReport
        g.Row = RowOf(g, "BILLNO", "PUM11-26271")
        UserCode = 2 ' the clerk: no right SK20
        ' Operator 2 is refused before any confirmation is asked.
        Press(g, Keys.Delete)
        Assert.Contains("You are not Authorised", Dialogs.Seen)
        UserCode = 1
        ' Only the Yes is queued, so the reason prompt gets no answer of five or more letters and
        ' the delete stops.
        Dialogs.Answers.Enqueue("Yes")
        Press(g, Keys.Delete)
        Assert.Contains("Reason Minimum 5 Characters", Dialogs.Seen)
        ' The bill's 'P' row keeps de = 'N', so the refused delete changed nothing.
        Assert.Equal("N", Scalar(TRANDB, "select de from DPurchase where BillNo='PUM11-26271' and Flag='P'"))
    End Sub

    <Fact>
    Public Sub PurchaseDeletesFromTheListWithAReason()
        Dim g = PurchaseList().MsfReport
        g.Row = RowOf(g, "BILLNO", "PUM11-26271")
        ' The Yes answers the confirmation. "WRONG ENTRY" answers the reason prompt and has more
        ' than five letters.
        Dialogs.Answers.Enqueue("Yes") : Dialogs.Answers.Enqueue("WRONG ENTRY")
        Press(g, Keys.Delete)
        Assert.Contains("Delete Success", Dialogs.Seen)
        ' Every row of the bill must be marked deleted. isnull counts a NULL de as not deleted, so
        ' the rows are flagged, not removed.
        Assert.Equal(0.0, Num(TRANDB, "select count(*) from DPurchase where BillNo='PUM11-26271' and isnull(de,'')<>'Y'"))
        Assert.Equal("WRONG ENTRY", Scalar(TRANDB, "select DelReason from DPurchase where BillNo='PUM11-26271' and Flag='P'"))
        ' The bill's inventory row is flagged 'Y' too, and the refreshed list no longer shows the
        ' bill.
        Assert.Equal("Y", Scalar(TRANDB, "select de from InventoryTrans where BillNo='PUM11-26271'"))
        Assert.Equal(-1, RowOf(g, "BILLNO", "PUM11-26271"))
    End Sub

    <Fact>
    Public Sub PurchaseRefusesAnUnknownMaterialAndNoQty()
        Dim f = OpenPurchase()
        f.CboSubProduct.Text = "PEBBLES" ' no seed sells it (db/67-gate.sql's seed sells GRAVEL)
        Press(f.CboSubProduct, Keys.Enter)
        Assert.Contains("Meterial Name Invalid", Dialogs.Seen)
        ' Pieces is emptied, so the save stops at the quantity check.
        f.CboSubProduct.Text = "BOULDER" : f.TxtPieces.Text = ""
        Click(f.CmdSave)
        Assert.Contains("Invalid Qty", Dialogs.Seen)
    End Sub

    ' FrmStockReport
    <Fact>
    Public Sub StockReportShowsBoulderAndOtherItems()
        LoginShown()
        MainForm.MnuStockReport_Click(MainForm.MnuStockReport, EventArgs.Empty)
        Dim f = FrmStockReport
        f.DtpFrDate.Value = Fr : f.DtpToDate.Value = Tod
        Click(f.cmdView)
        Dim b = f.MsfBoulders
        Dim r As Integer = RowOf(b, "Meterial", "BOULDER")
        ' This is the net pieces of material 29, with receipts added and issues subtracted,
        ' skipping rows flagged de = 'Y'. The date condition is appended by the caller.
        Dim inv As String = "select isnull(sum(case when RecIss='R' then Pieces else -Pieces end),0) from InventoryTrans where isnull(de,'')<>'Y' and SubCode=29 and TranDate"
        ' The opening stock is computed from the same table as the report, so the check does not
        ' depend on how many rows the seed holds before December.
        Dim opening As Double = Num(TRANDB, inv & "<'01/Dec/2026'")
        Assert.Equal(opening, Val(b(r, "Opening Stock") & ""))
        Assert.Equal(50.0, Val(b(r, "Quarry To Stock Point") & ""))
        Assert.Equal(30.0, Val(b(r, "Stock Point To Machine") & ""))
        ' The closing stock is opening + 50 in − 30 out, which is opening + 20.
        Assert.Equal(opening + 20, Val(b(r, "Closing Stock") & ""))
        Dim g = f.MsfReport
        r = RowOf(g, "Meterial", "WET MIX")
        ' For WET MIX, 40 produced − 15 sold gives the closing 25 asserted below.
        Assert.Equal(40.0, Val(g(r, "Machine Production") & ""))
        Assert.Equal(15.0, Val(g(r, "Sales") & ""))
        Assert.Equal(25.0, Val(g(r, "Closing Stock") & ""))
        Assert.Equal("TOTAL", g(g.Rows.Count - 1, "Meterial") & "")
    End Sub

    ''' <summary>
    ''' This opens the stock report over the December range and views it, for the print and export
    ''' tests.
    ''' </summary>
    Private Shared Function StockReport() As FrmStockReport
        LoginShown()
        MainForm.MnuStockReport_Click(MainForm.MnuStockReport, EventArgs.Empty)
        FrmStockReport.DtpFrDate.Value = Fr : FrmStockReport.DtpToDate.Value = Tod
        Click(FrmStockReport.cmdView)
        Return FrmStockReport
    End Function

    <Fact>
    Public Sub StockReportPrintsToThePdfPrinter()
        Dim g As Control = StockReport().MsfReport
        ' Ctrl+P on the grid prints. Printout must return the captured output, so Nothing means
        ' nothing was printed.
        Assert.NotNull(Printout(Sub() Press(g, Keys.Control Or Keys.P)))
    End Sub

    <Fact>
    Public Sub StockReportExportsTheBoulderGrid()
        ' Exported returns the grid as marked-up text, so a cell's value appears between '>' and
        ' '<'.
        Dim text As String = Exported(StockReport().MsfBoulders)
        Assert.Contains("Quarry To Stock Point", text)
        Assert.Contains(">BOULDER<", text)
        Assert.Contains(">50<", text)
    End Sub

    ''' <summary>
    ''' This opens the purchase form and views the December list, which holds the seeded bill
    ''' PUM11-26271.
    ''' </summary>
    Private Shared Function PurchaseList() As FrmPurchase
        Dim f = OpenPurchase()
        f.DtpFrDate.Value = Fr : f.DtpToDate.Value = Tod
        Click(f.CmdView)
        Return f
    End Function

    <Fact>
    Public Sub PurchasePrintsTheList()
        Dim g As Control = PurchaseList().MsfReport
        Assert.NotNull(Printout(Sub() Press(g, Keys.Control Or Keys.P)))
    End Sub

    <Fact>
    Public Sub PurchaseExportsTheList()
        Dim text As String = Exported(PurchaseList().MsfReport)
        Assert.Contains(">PUM11-26271<", text)
        Assert.Contains(">20000", text)
    End Sub

    ' FrmDailyProduction
    Private Shared Function OpenDailyProduction() As FrmDailyProduction
        LoginShown()
        MainForm.MnuDailyProduction_Click(MainForm.MnuDailyProduction, EventArgs.Empty)
        Dim f = FrmDailyProduction
        Click(f.CmdAdd)
        Return f
    End Function

    <Fact>
    Public Sub DailyProductionSavesTheShiftWithItsHourMeters()
        Dim f = OpenDailyProduction()
        ' The shift name becomes OrderNo on the inventory rows, which the checks below select with
        ' 'DAY'.
        f.CboShift.Text = "DAY" : Press(f.CboShift, Keys.Enter)
        ' These give a machine quantity of 60, 40 into stock and 20 from stock to the machine.
        f.TxtMachineQty.Text = "60" : Press(f.TxtMachineQty, Keys.Enter)
        f.TxtStockQty.Text = "40" : Press(f.TxtStockQty, Keys.Enter)
        f.TxtStockToMachine.Text = "20"
        Dim e = f.MsfEquipment
        ' In the equipment grid, column 1 holds the name, column 3 the opening hour meter and
        ' column 4 the closing reading to enter. DG SET opens at 100 and closes here at 108.
        Assert.Equal("DG SET", e(1, 1) & "")
        Assert.Equal(100.0, Val(e(1, 3) & ""))
        e(1, 4) = 108
        For i As Integer = 2 To e.Rows.Count - 1
            ' The jaw crusher runs 6 hours from its own opening reading.
            If e(i, 1) & "" = "JAW CRUSHER" Then e(i, 4) = Val(e(i, 3) & "") + 6
        Next
        Dim s = f.MsfStock
        For i As Integer = 2 To s.Rows.Count - 1
            ' Column 4 of the stock grid is a tick, and every row is ticked. WET MIX gets 80 in
            ' column 3.
            s(i, 4) = True
            If s(i, 1) & "" = "WET MIX" Then s(i, 3) = 80
        Next
        Click(f.CmdSave)
        Assert.Contains("Success", Dialogs.Seen)
        Assert.True(Num(TRANDB, "select count(*) from DPurchase where SalesMan=505") > 0) ' the supervisor of ADMIN's staff record
        ' Material 29 receives the 40 into stock and issues the 20 to the machine. Material 27
        ' receives the 80 of WET MIX.
        Assert.Equal(40.0, Num(TRANDB, "select sum(Pieces) from InventoryTrans where OrderNo='DAY' and SubCode=29 and RecIss='R'"))
        Assert.Equal(20.0, Num(TRANDB, "select sum(Pieces) from InventoryTrans where OrderNo='DAY' and SubCode=29 and RecIss='I'"))
        Assert.Equal(80.0, Num(TRANDB, "select sum(Pieces) from InventoryTrans where OrderNo='DAY' and SubCode=27 and RecIss='R'"))
        ' The DG SET row that opened at 100 (SubCode 25) is closed with NextFixHrs 108 and Adjt
        ' 'Y', and a new issue row starts at 108.
        Assert.Equal(108.0, Num(TRANDB, "select NextFixHrs from VehicleExpenses where SubCode=25 and CurrFixHrs=100"))
        Assert.Equal("Y", Scalar(TRANDB, "select Adjt from VehicleExpenses where SubCode=25 and CurrFixHrs=100"))
        Assert.Equal(1.0, Num(TRANDB, "select count(*) from VehicleExpenses where SubCode=25 and CurrFixHrs=108 and RecIss='I'"))
        Assert.Equal(1.0, Num(TRANDB, "select count(*) from VehicleExpenses where SubCode=26 and RunningHrs=CurrFixHrs and CurrFixHrs>0"))
    End Sub

    <Fact>
    Public Sub DailyProductionTakesTheGeneratorUsageFromItsOwnRow()
        LoginShown()
        ' A second equipment whose name sorts before DG SET moves the generator down to row 2 of
        ' the grid.
        Main("INSERT INTO SubProduct (SubCode, SubProName, ProCode, PDepartmentCode, SOrder, Sales, Active) VALUES (28, 'AIR COMPRESSOR', 71, 3, 5, 'N', 'Y')")
        MainForm.MnuDailyProduction_Click(MainForm.MnuDailyProduction, EventArgs.Empty)
        Dim f = FrmDailyProduction
        Click(f.CmdAdd)
        Dim e = f.MsfEquipment
        Assert.Equal("AIR COMPRESSOR", e(1, 1) & "") ' listed by name, before the generator
        Dim dg As Integer = 2
        Assert.Equal("DG SET", e(dg, 1) & "")
        ' The generator runs 8 hours and the compressor 3, so the DG usage can only be 8 if it is
        ' read from the generator's own row.
        e(dg, 4) = Val(e(dg, 3) & "") + 8
        e(1, 4) = Val(e(1, 3) & "") + 3
        e.Row = dg : e.Row = 1 ' the usage column follows the readings as the cursor moves
        f.TxtMachineQty.Text = "60"
        ' Raise calls the protected OnLeave, which recomputes the usage fields from the grid.
        Raise(f.TxtMachineQty, "OnLeave")
        Assert.Equal("8", f.TxtDGHourUsage.Text)
        f.TxtStockToMachine.Text = "20"
        Raise(f.TxtStockToMachine, "OnLeave")
        Assert.Equal("8", f.LblDGHourUsage.Text)
    End Sub

    <Fact>
    Public Sub DailyProductionRefusesOverProductionUntallyStockAndLongHours()
        Dim f = OpenDailyProduction()
        ' 1000 + 600 = 1600, which is over the 1500-ton cap.
        f.TxtMachineQty.Text = "1000" : f.TxtStockQty.Text = "600" : Press(f.TxtStockQty, Keys.Enter)
        Click(f.CmdSave)
        Assert.Contains("Production Exceed 1500 Ton ", Dialogs.Seen)
        ' With 1000 + 0 under the cap, the next refusal is the shift, which has not been chosen
        ' yet.
        f.TxtStockQty.Text = "0" : Press(f.TxtStockQty, Keys.Enter)
        Click(f.CmdSave)
        Assert.Contains("Invalid Shift", Dialogs.Seen)
        f.CboShift.Text = "NIGHT"
        f.TxtMachineQty.Text = "60"
        Dim open As Double = Val(f.MsfEquipment(1, 3) & "")
        ' 13 hours is over the 12-hour limit. The next attempt enters 4 hours instead.
        f.MsfEquipment(1, 4) = open + 13
        Click(f.CmdSave)
        Assert.Contains("This Equiptment DG SET Hrs Increase 12Hrs", Dialogs.Seen)
        f.MsfEquipment(1, 4) = open + 4
        For i As Integer = 2 To f.MsfStock.Rows.Count - 1
            f.MsfStock(i, 4) = True
            If f.MsfStock(i, 1) & "" = "WET MIX" Then f.MsfStock(i, 3) = 50
        Next
        Click(f.CmdSave)
        ' The machine quantity of 60 must equal the WET MIX stock row. That row is 50 here, so the
        ' save is refused.
        Assert.Contains("Machine Qty 60 Not Tally To Stock Qty 50", Dialogs.Seen)
    End Sub

    ' FrmPurchaseProduction
    Private Shared Function OpenPurchaseProduction() As FrmPurchaseProduction
        ' This opens the purchase production form with Add pressed, ready for a new entry.
        LoginShown()
        MainForm.MnuPurchaseProduction_Click(MainForm.MnuPurchaseProduction, EventArgs.Empty)
        Dim f = FrmPurchaseProduction
        Click(f.CmdAdd)
        Return f
    End Function

    <Fact>
    Public Sub PurchaseProductionSavesAfterTheStockAcknowledgement()
        Dim f = OpenPurchaseProduction()
        Pick(f.CboSubProduct, "29") : Press(f.CboSubProduct, Keys.Enter)
        ' Picking material 29 fills a rate of at least 400, which is then overwritten with 400.
        Assert.True(Val(f.TxtRate.Text) >= 400)
        f.TxtQty.Text = "12" : Press(f.TxtQty, Keys.Enter)
        f.TxtRate.Text = "400" : Press(f.TxtRate, Keys.Enter)
        ' 12 × 400 = 4800, shown with two decimals.
        Assert.Equal("4800.00", f.TxtAmount.Text)
        f.CboConSup.Text = "VELU" : f.CboSalesMan.Text = "KUMAR AGENT" : f.CboVehicle.Text = "TN59XY0001"
        f.CboVehicleName.Text = "SRI MURUGAN" : f.CboDriver.Text = "RAMU" : f.CboDriverCellNo.Text = "9800000999"
        Click(f.CmdSave)
        ' The first save only shows FrameMsg with the available stock. The entry is written after
        ' CheckBox1 is ticked and OK is pressed.
        Assert.True(f.FrameMsg.Visible)
        Assert.StartsWith("Available Stock ", f.LblStock.Text)
        f.CheckBox1.Checked = True
        Click(f.CmdOk)
        Assert.Contains("Success", Dialogs.Seen)
        ' The vehicle name, driver, supervisor and driver's cell number are stored in HoldReason,
        ' Remarks, OthRemarks and DealerTagID, as the checks below show.
        Dim where As String = " from DPurchase where Flag='D' and CusCode=701 and VehicleNo='TN59XY0001'"
        Assert.Equal("SRI MURUGAN", Scalar(TRANDB, "select HoldReason" & where))
        Assert.Equal("RAMU", Scalar(TRANDB, "select Remarks" & where))
        Assert.Equal("VELU", Scalar(TRANDB, "select OthRemarks" & where))
        Assert.Equal("9800000999", Scalar(TRANDB, "select DealerTagID" & where))
        ' The salesman column holds 505.
        Assert.Equal(505.0, Num(TRANDB, "select SalesMan" & where))
        Assert.Equal(12.0, Num(TRANDB, "select Pieces" & where))
        Dim bill As String = Scalar(TRANDB, "select BillNo" & where)
        Assert.Equal(12.0, Num(TRANDB, "select Pieces from InventoryTrans where BType='PU' and BillNo='" & bill & "'"))
    End Sub

    <Fact>
    Public Sub PurchaseProductionShowsTheMaterialsStockAtTheBranch()
        Dim f = OpenPurchaseProduction()
        f.DtpDate.Value = Tod
        Pick(f.CboSubProduct, "29")
        f.TxtQty.Text = "12" : f.TxtRate.Text = "400" : f.TxtAmount.Text = "4800"
        f.CboConSup.Text = "VELU" : f.CboSalesMan.Text = "KUMAR AGENT" : f.CboVehicle.Text = "TN59XY0001"
        f.CboVehicleName.Text = "SRI MURUGAN" : f.CboDriver.Text = "RAMU" : f.CboDriverCellNo.Text = "9800000999"
        Click(f.CmdSave)
        Assert.Equal("Available Stock 120.000 Ton.", f.LblStock.Text) ' BOULDER at branch 1: 100 of 20/Nov, 50 in and 30 out in December
    End Sub

    <Fact>
    Public Sub PurchaseProductionRefusesMissingDetailsAndNeedsOneAnswer()
        Dim f = OpenPurchaseProduction()
        Pick(f.CboSubProduct, "29")
        ' The supervisor is left empty, so the save stops at its check and FrameMsg is not
        ' reached.
        f.TxtQty.Text = "5" : f.TxtAmount.Text = "2000"
        Click(f.CmdSave)
        Assert.Contains("Invalid Contract Supervisor", Dialogs.Seen)
        ' FrameMsg is shown directly, so OK is tested with neither option ticked.
        f.FrameMsg.Visible = True
        f.CheckBox1.Checked = False : f.CheckBox2.Checked = False
        Click(f.CmdOk)
        Assert.Contains("Kindly Select Any One Option", Dialogs.Seen)
    End Sub

    <Fact>
    Public Sub PurchaseProductionShowsThePartyLedger()
        Dim g = PartyLedger().MsfView
        Assert.Equal(1, RowOf(g, "Description", "Opening Balance")) ' sorted first (Rno 0)
        Dim r As Integer = RowOf(g, "Description", "BOULDER")
        Assert.Equal(50.0, Val(g(r, "Qty") & ""))
        Assert.Equal(400.0, Val(g(r, "Rate") & ""))
        ' The credit is 50 at 400, which is 20000.
        Assert.Equal(20000.0, Val(g(r, "Credit") & ""))
        Dim t As Integer = g.Rows.Count - 1
        Assert.Equal("TOTAL", g(t, 1) & "")
        ' Column 9 of the total row carries the credit total with two decimals.
        Assert.Equal("20000.00", g(t, 9) & "")
    End Sub

    <Fact>
    Public Sub PurchaseProductionExitMinimisesTheForm()
        Dim f = OpenPurchaseProduction()
        ' Exit minimises the form rather than closing it, and the home picture shows again.
        Click(f.CmdExit)
        Assert.Equal(FormWindowState.Minimized, f.WindowState)
        Assert.True(MainForm.Picture1.Visible)
    End Sub

    Private Shared Function PartyLedger() As FrmPurchaseProduction
        Dim f = OpenPurchaseProduction()
        ' F1 on the party combo asks a question, which is answered No before party 701 is picked.
        Dialogs.Answers.Enqueue("No")
        Press(f.CmbPartyV, Keys.F1)
        Pick(f.CmbPartyV, "701")
        f.DtpFrDate.Value = Fr : f.DtpToDate.Value = Tod
        Click(f.CmdView)
        Return f
    End Function

    <Fact>
    Public Sub PurchaseProductionLedgerOpensWithTheEarlierPurchases()
        Dim f = OpenPurchaseProduction()
        ' This purchase is dated 06/Dec, before the 10/Dec start of the view, so it falls into the
        ' opening balance.
        f.DtpDate.Value = New Date(2026, 12, 6)
        Pick(f.CboSubProduct, "29")
        f.TxtQty.Text = "12" : f.TxtRate.Text = "400" : f.TxtAmount.Text = "4800"
        f.CboConSup.Text = "VELU" : f.CboSalesMan.Text = "KUMAR AGENT" : f.CboVehicle.Text = "TN59XY0001"
        f.CboVehicleName.Text = "SRI MURUGAN" : f.CboDriver.Text = "RAMU" : f.CboDriverCellNo.Text = "9800000999"
        Click(f.CmdSave)
        f.CheckBox1.Checked = True
        Click(f.CmdOk)
        Assert.Contains("Success", Dialogs.Seen)
        Dialogs.Answers.Enqueue("No")
        Press(f.CmbPartyV, Keys.F1)
        Pick(f.CmbPartyV, "701")
        f.DtpFrDate.Value = New Date(2026, 12, 10) : f.DtpToDate.Value = Tod
        Click(f.CmdView)
        Dim g = f.MsfView
        Assert.Equal(24800.0, Val(g(RowOf(g, "Description", "Opening Balance"), "Credit") & "")) ' 20000 of 05/Dec and 4800 of 06/Dec
    End Sub

    <Fact>
    Public Sub PurchaseProductionPrintsTheLedger()
        Dim g As Control = PartyLedger().MsfView
        Assert.NotNull(Printout(Sub() Press(g, Keys.Control Or Keys.P)))
    End Sub

    <Fact>
    Public Sub PurchaseProductionExportsTheLedger()
        Dim text As String = Exported(PartyLedger().MsfView)
        Assert.Contains(">Opening Balance<", text)
        Assert.Contains(">BOULDER<", text)
        Assert.Contains(">TOTAL<", text)
        Assert.Contains(">20000<", text)
    End Sub

    <Fact>
    Public Sub PurchaseProductionDeleteNeedsThePassword()
        Dim g = PartyLedger().MsfView
        g.Row = RowOf(g, "Description", "BOULDER")
        ' "YY" is given as the password asked for by the delete.
        Dialogs.Answers.Enqueue("YY")
        Press(g, Keys.Delete)
        Assert.Contains("Invalid Password", Dialogs.Seen)
        ' No row of the bill is flagged deleted after the wrong password.
        Assert.Equal(0.0, Num(TRANDB, "select count(*) from DPurchase where BillNo='PUM11-26271' and de='Y'"))
    End Sub

    <Fact>
    Public Sub PurchaseProductionCapsTheDaysPurchase()
        Dim f = OpenPurchaseProduction()
        f.DtpDate.Value = New Date(2026, 12, 5) ' the day of one purchase (PUM11-26271)
        Pick(f.CboSubProduct, "29")
        ' 1401 is one over the day's allowed maximum of 1400, and 1401 × 400 = 560400.
        f.TxtQty.Text = "1401" : f.TxtAmount.Text = "560400"
        f.CboConSup.Text = "VELU" : f.CboSalesMan.Text = "KUMAR AGENT" : f.CboVehicle.Text = "TN59XY0001"
        f.CboVehicleName.Text = "SRI MURUGAN" : f.CboDriver.Text = "RAMU" : f.CboDriverCellNo.Text = "9800000999"
        Click(f.CmdSave)
        Assert.Contains("Already PurChase 0 Allowed Maximum Purchase 1400", Dialogs.Seen)
        ' FrameMsg stays hidden, so the refused quantity never reaches the stock acknowledgement.
        Assert.False(f.FrameMsg.Visible)
        ' 1400, exactly the maximum, is accepted and FrameMsg is shown.
        f.TxtQty.Text = "1400"
        Click(f.CmdSave)
        Assert.True(f.FrameMsg.Visible)
    End Sub

    ' FrmMasterImport
    <Fact>
    Public Sub MasterImportIsRefusedAtTheHeadOffice()
        LoginShown()
        MainForm.MnuMasterImport_Click(MainForm.MnuMasterImport, EventArgs.Empty)
        ' With the default settings the program runs as the head office, so import is refused.
        Click(FrmMasterImport.CmdStart)
        Assert.Contains("Import Not Allowed in Head Office", Dialogs.Seen)
    End Sub

    <Fact>
    Public Sub MasterImportExchangesTheMastersWithTheHeadOffice()
        LoginShown()
        ' the settings of branch 2: its own databases, the head office's on HOServer
        HeadOffice = False : DefaultBranch = 2
        ' The globals are switched to branch 2's own databases, with the head office's databases
        ' named as the other side.
        MAINDB = "ALNOZABRMAIN" : TRANDB = "ALNOZABRTRAN2627" : HeadMainDB = "ALNOZAMAIN" : HeadTranDB = "ALNOZATRAN2627"
        ' consett() runs in Finally whether or not an assertion fails, after the globals were
        ' changed above.
        Try
            MainForm.MnuMasterImport_Click(MainForm.MnuMasterImport, EventArgs.Empty)
            Dim f = FrmMasterImport
            Assert.Equal(HOServer, f.TxtToDataBase.Text)
            Click(f.CmdStart)
            Assert.Contains("Finished", Dialogs.Seen)
            ' Party 701 from the head office is copied to the branch and marked BR2 = 'Y' at the
            ' head office.
            Assert.Equal("SELVA QUARRY", Scalar("ALNOZABRMAIN", "select CusName from Customer where CusCode=701"))
            Assert.Equal("Y", Scalar("ALNOZAMAIN", "select BR2 from Customer where CusCode=701"))
            ' The branch's party 2001 goes the other way, and it is marked BR2 = 'Y' in the
            ' branch.
            Assert.Equal("CITY BUILDERS", Scalar("ALNOZAMAIN", "select CusName from Customer where CusCode=2001"))
            Assert.Equal("Y", Scalar("ALNOZABRMAIN", "select BR2 from Customer where CusCode=2001"))
            Assert.Equal("BOULDER", Scalar("ALNOZABRMAIN", "select SubProName from SubProduct where SubCode=29"))
            Assert.Equal(1.0, Num("ALNOZABRMAIN", "select count(*) from Operator where Oper_Code=1"))
            ' Account heads cross in both directions as well: 2001 into the head office's year and
            ' 701 into the branch's.
            Assert.Equal(1.0, Num("ALNOZATRAN2627", "select count(*) from AcHeadMaster where CusCode=2001"))
            Assert.Equal(1.0, Num("ALNOZABRTRAN2627", "select count(*) from AcHeadMaster where CusCode=701"))
        Finally
            consett()
        End Try
    End Sub

    <Fact>
    Public Sub PurchaseMasterOpensThePartyMasterForANewParty()
        Dim f = OpenPurchase()
        Click(f.cmdMaster)
        ' The master button sets ReturnSet to "CASHREC" and opens the party master, with the state
        ' that Add leaves selected.
        Assert.Equal("CASHREC", ReturnSet)
        Assert.True(FrmPartyMarketting.Visible)
        Assert.Equal("TAMIL NADU", FrmPartyMarketting.CboState.Text) ' as Add leaves it
    End Sub
End Class
