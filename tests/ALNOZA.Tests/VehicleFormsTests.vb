Imports System.Reflection
Imports System.Text.RegularExpressions
Imports ALNOZA.My.MyProject

''' <summary>Vehicle rates, sub-division rates and the vehicle reports, opened from MainForm's menu, on the seed of db/63-vehicles.sql.</summary>
Public Class VehicleFormsTests

    ''' <summary>Ticks the list item whose code (after the backtick) is code.</summary>
    Private Shared Sub Tick(ByVal lv As ListView, ByVal code As String)
        ' Compares the trimmed text after the first backtick, so "TN63 T 1001`6331" matches
        ' "6331". With no backtick, InStr returns 0 and Mid starts at 1, so the whole trimmed text
        ' is compared. Only the first matching item is ticked, and then the sub returns.
        For Each item As ListViewItem In lv.Items
            If Trim(Mid(item.Text, InStr(item.Text, "`") + 1)) = code Then item.Checked = True : Return
        Next
        ' Reached only when no item matched. The message joins every item's trimmed text with "|",
        ' so a failing test shows which codes the list actually held.
        Throw New Exception(lv.Name & " has no item " & code & ": " & String.Join("|", lv.Items.Cast(Of ListViewItem).Select(Function(i) Trim(i.Text))))
    End Sub

    ''' <summary>
    ''' Logs in, then calls the main menu's click handler directly, with the menu item as sender. It
    ''' returns the form instance that the handler opened, so every rate-master test reaches the
    ''' form the same way the menu does.
    ''' </summary>
    Private Shared Function RateMaster() As FrmVehicleRateMaster
        Login()
        Forms.MainForm.MnuVehicleRateMaster_Click(Forms.MainForm.MnuVehicleRateMaster, EventArgs.Empty)
        Return Forms.FrmVehicleRateMaster
    End Function

    ''' <summary>A new package rate for the INDICA CAR, typed field by field as the Enter keys lead.</summary>
    Private Shared Sub TypePackageRate(ByVal f As FrmVehicleRateMaster, ByVal km As String)
        ' Scheme and product are each picked and confirmed with Enter, in that order, to follow
        ' the form's Enter chain. The other boxes are set directly with no key press, so nothing
        ' is saved until a caller presses Enter in the last box.
        Click(f.CmdAdd)
        Pick(f.CboScheme, "1") : Press(f.CboScheme, Keys.Enter)
        Pick(f.CboProduct, "631") : Press(f.CboProduct, Keys.Enter)
        ' Callers vary only km (250, 400, 600, 700). Each test can then find its own rate by KM,
        ' both in the grid and in VehicleRateMaster, without meeting the rows of another test.
        f.TxtFreeHours.Text = "10" : f.TxtToKM.Text = km : f.TxtAmountNonAc.Text = "3000" : f.TxtAmountAc.Text = "3500"
        f.TxtOilKM.Text = "5000" : f.TxtDriverBata.Text = "300" : f.TxtExcessAmtKMNonAc.Text = "12" : f.TxtExcessAmtKMAc.Text = "14"
        f.TxtExcessAmtHrsNonAc.Text = "150" : f.TxtExcessAmtHrsAc.Text = "200"
    End Sub

    ''' <summary>A package rate typed in and saved: Enter in the last box, with the answers that the save asks for.</summary>
    Private Shared Sub SavePackageRate(ByVal f As FrmVehicleRateMaster, ByVal km As String)
        TypePackageRate(f, km)
        ' The answers are queued before the Enter press because the save and all its prompts run
        ' inside that press. Their order (Yes, OK, No, Yes) has to match the order in which the
        ' prompts come up.
        Dialogs.Answers.Enqueue("Yes") : Dialogs.Answers.Enqueue("OK") : Dialogs.Answers.Enqueue("No") : Dialogs.Answers.Enqueue("Yes")
        Press(f.TxtExcessAmtHrsAc, Keys.Enter)
    End Sub

    ' FrmVehicleRateMaster
    <Fact>
    Public Sub VehicleRateMasterAddsARateAndListsIt()
        Dim f = RateMaster()
        TypePackageRate(f, "250")
        ' Passengers was never typed; it shows 4 as soon as the vehicle is picked, so the form
        ' fills it from the chosen product.
        Assert.Equal("4", f.TxtPassengers.Text)
        Dialogs.Answers.Enqueue("Yes") : Dialogs.Answers.Enqueue("OK") : Dialogs.Answers.Enqueue("No") : Dialogs.Answers.Enqueue("Yes")
        Press(f.TxtExcessAmtHrsAc, Keys.Enter)
        Assert.Contains("VEHICLE RATE MASTER SAVED ", Dialogs.Seen)
        ' Rows marked de='Y' are retired, and isnull(de,'')<>'Y' counts only live rows. Exactly
        ' one live row for this vehicle, scheme and KM shows the save wrote once and did not
        ' duplicate.
        Assert.Equal(1, CInt(Scalar(MAINDB, "select count(*) from VehicleRateMaster where ProCode=631 and SchemeCode=1 and KM=250 and isnull(de,'')<>'Y'")))
        Assert.Equal(3500.0, CDbl(Scalar(MAINDB, "select AmountAC from VehicleRateMaster where ProCode=631 and KM=250 and isnull(de,'')<>'Y'")))
        Assert.Equal(10.0, CDbl(Scalar(MAINDB, "select FreeHours from VehicleRateMaster where ProCode=631 and KM=250 and isnull(de,'')<>'Y'")))
        ' ProjectCode was not typed, yet the row carries 9. The delete test further down uses that
        ' value to tell this form's row apart from a row of another project.
        Assert.Equal(9.0, CDbl(Scalar(MAINDB, "select ProjectCode from VehicleRateMaster where ProCode=631 and KM=250 and isnull(de,'')<>'Y'")))
        ' Appending "" turns a null cell into an empty string, and Val of that is 0. Rows without
        ' a KM therefore never match, and the lookup cannot throw on a null.
        Dim r As DataGridViewRow = f.DataProduct.Rows.Cast(Of DataGridViewRow).First(Function(x) Val(x.Cells("KM").Value & "") = 250)
        Assert.Equal("INDICA CAR", r.Cells("VehicleName").Value & "")
        Assert.Equal(200.0, CDbl(r.Cells("ExAmtAcPerHrs").Value))
    End Sub

    <Fact>
    Public Sub VehicleRateMasterEditsARateFromTheList()
        Dim f = RateMaster()
        SavePackageRate(f, "400")
        ' The RateCode is read before the edit so the later asserts can follow the same rate
        ' through it.
        Dim code As Double = Scalar(MAINDB, "select RateCode from VehicleRateMaster where ProCode=631 and KM=400 and isnull(de,'')<>'Y'")
        ' Setting CurrentCell selects the row, and Enter on the grid then loads it into the boxes.
        ' The amount comes back formatted as "3500.00", not as typed.
        f.DataProduct.CurrentCell = f.DataProduct.Rows.Cast(Of DataGridViewRow).First(Function(x) Val(x.Cells("KM").Value & "") = 400).Cells(0)
        Press(f.DataProduct, Keys.Enter)
        Assert.Equal("3500.00", f.TxtAmountAc.Text)
        f.TxtAmountAc.Text = "3900"
        Dialogs.Answers.Enqueue("Yes") : Dialogs.Answers.Enqueue("OK") : Dialogs.Answers.Enqueue("No") : Dialogs.Answers.Enqueue("Yes")
        Press(f.TxtExcessAmtHrsAc, Keys.Enter)
        Assert.Equal(3900.0, CDbl(Scalar(MAINDB, "select AmountAC from VehicleRateMaster where RateCode=" & code & " and isnull(de,'')<>'Y'")))
        ' Taken together with the line above, one retired row and one live row now share the
        ' RateCode. An edit therefore retires the old row and writes a new one under the same
        ' code, instead of updating in place.
        Assert.Equal(1, CInt(Scalar(MAINDB, "select count(*) from VehicleRateMaster where RateCode=" & code & " and de='Y'")))
    End Sub

    <Fact>
    Public Sub VehicleRateMasterDeletesARate()
        Dim f = RateMaster()
        SavePackageRate(f, "600")
        f.DataProduct.CurrentCell = f.DataProduct.Rows.Cast(Of DataGridViewRow).First(Function(x) Val(x.Cells("KM").Value & "") = 600).Cells(0)
        ' A delete raises its own prompts in the order OK, No, Yes. There is no leading
        ' confirmation, unlike the save's four answers.
        Dialogs.Answers.Enqueue("OK") : Dialogs.Answers.Enqueue("No") : Dialogs.Answers.Enqueue("Yes")
        Press(f.DataProduct, Keys.Delete)
        Assert.Contains("Delete Success", Dialogs.Seen)
        Assert.Equal(0, CInt(Scalar(MAINDB, "select count(*) from VehicleRateMaster where ProCode=631 and KM=600 and isnull(de,'')<>'Y'")))
        ' The grid is read again after the delete, so the retired rate no longer appears in it.
        Assert.DoesNotContain(f.DataProduct.Rows.Cast(Of DataGridViewRow), Function(x) Val(x.Cells("KM").Value & "") = 600)
    End Sub

    <Fact>
    Public Sub VehicleRateMasterDeletesOnlyTheSelectedRate()
        Dim f = RateMaster()
        SavePackageRate(f, "700")
        ' the same vehicle, scheme and KM rated in another project
        Scalar(MAINDB, "insert into VehicleRateMaster (RateCode, ProCode, SchemeCode, KM, ProjectCode, De) values (900, 631, 1, 700, 5, 'N')")
        ' The rate saved through the form belongs to project 9, while the inserted row belongs to
        ' project 5. The two share vehicle 631, scheme 1 and KM 700.
        f.DataProduct.CurrentCell = f.DataProduct.Rows.Cast(Of DataGridViewRow).First(Function(x) Val(x.Cells("KM").Value & "") = 700).Cells(0)
        Dialogs.Answers.Enqueue("OK") : Dialogs.Answers.Enqueue("No") : Dialogs.Answers.Enqueue("Yes")
        Press(f.DataProduct, Keys.Delete)
        ' Only project 9's rate at KM 700 is retired.
        Assert.Equal(0, CInt(Scalar(MAINDB, "select count(*) from VehicleRateMaster where ProjectCode=9 and KM=700 and isnull(de,'')<>'Y'")))
        ' The other project's row keeps De 'N', so the delete picks its row by more than vehicle,
        ' scheme and KM.
        Assert.Equal("N", Scalar(MAINDB, "select De from VehicleRateMaster where RateCode=900"))
    End Sub

    <Fact>
    Public Sub VehicleRateMasterFillsATourPackageFromItsPlaces()
        Dim f = RateMaster()
        Click(f.CmdAdd)
        ' Scheme 3 enables the place box, which scheme 1 above never uses. F1 is pressed in the
        ' box before Pick, as with the trip boxes further down.
        Pick(f.CboScheme, "3") : Press(f.CboScheme, Keys.Enter)
        Assert.True(f.CboPlace.Enabled)
        Press(f.CboPlace, Keys.F1)
        Pick(f.CboPlace, "31")
        ' Picking place 31 alone fills KM, free hours and driver bata (all with two decimals). It
        ' also fills LstAdd with the tour's places in order.
        Assert.Equal("300.00", f.TxtToKM.Text)
        Assert.Equal("12.00", f.TxtFreeHours.Text)
        Assert.Equal("400.00", f.TxtDriverBata.Text)
        Assert.Equal(New String() {"OOTY", "COONOOR"}, f.LstAdd.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray)
    End Sub

    <Fact>
    Public Sub VehicleRateMasterRefusesARateWithoutScheme()
        Dim f = RateMaster()
        Click(f.CmdAdd)
        ' An empty scheme confirmed with Enter is refused at once, before the later boxes are
        ' reached.
        f.CboScheme.Text = ""
        Press(f.CboScheme, Keys.Enter)
        Assert.Contains("Invalid Scheme", Dialogs.Seen)
        ' With a scheme in place but no vehicle, the check runs again at the last box's Enter,
        ' where the save starts. It reports the vehicle this time.
        Pick(f.CboScheme, "1") : f.CboProduct.Text = ""
        Press(f.TxtExcessAmtHrsAc, Keys.Enter)
        Assert.Contains("Invalid Vehicle Name", Dialogs.Seen)
    End Sub

    ' FrmSubDivisionRateMaster
    Private Shared Function SubDivision() As FrmSubDivisionRateMaster
        Login()
        ' Shows MainForm before the menu handler runs, because the handler opens the rate form as
        ' its MDI child.
        Forms.MainForm.Show() ' the MDI parent is on screen when its menu is used, so the child form loads
        Forms.MainForm.MnuSubDivisionRateMaster_Click(Forms.MainForm.MnuSubDivisionRateMaster, EventArgs.Empty)
        Dim f = Forms.FrmSubDivisionRateMaster
        ' Ticks division 631 first. Enter on CheckWOFix then reads the products of the ticked
        ' divisions; with nothing ticked, that Enter reports an invalid division selection
        ' instead.
        Tick(f.CboDivision, "631")
        Press(f.CheckWOFix, Keys.Enter)
        Return f
    End Function

    <Fact>
    Public Sub SubDivisionRatePicksProductsAndShowsTheirRates()
        Dim f = SubDivision()
        ' Each product item reads as its name, then a backtick, then its code, which is the layout
        ' Tick parses. `And` evaluates both string checks, which is harmless here.
        Assert.Contains(f.CboProduct.Items.Cast(Of ListViewItem), Function(i) i.Text.StartsWith("GRANITE SLAB ") And i.Text.EndsWith("`632"))
        Tick(f.CboProduct, "632")
        ' The type chosen before Enter decides which columns show. AMOUNT shows SAL AMT and hides
        ' SAL %, and the row carries the sale rate 1100.
        f.CboType.Text = "AMOUNT"
        Press(f.CboType, Keys.Enter)
        Dim row = f.DataGridView1.Rows(0)
        Assert.Equal("GRANITE SLAB 2FT", row.Cells("ItemName").Value & "")
        Assert.Equal(1100.0, CDbl(row.Cells("SalRate").Value))
        Assert.True(f.DataGridView1.Columns("SAL AMT").Visible)
        Assert.False(f.DataGridView1.Columns("SAL %").Visible)
    End Sub

    <Fact>
    Public Sub SubDivisionRateSavesRates()
        Dim f = SubDivision()
        Tick(f.CboProduct, "632")
        f.CboType.Text = "PERCENTAGE"
        ' In PERCENTAGE mode, MRP is left blank while the sale rate and the five wholesale rates
        ' are filled. Enter in the fifth wholesale box then saves.
        f.TxtMRP.Text = "" : f.TxtSalRate.Text = "10" : f.TxtWholeSaleRate1.Text = "8" : f.TxtWholeSaleRate2.Text = "9"
        f.TxtWholeSaleRate3.Text = "7" : f.TxtWholeSaleRate4.Text = "5" : f.TxtWholeSaleRate5.Text = "3"
        Dialogs.Answers.Enqueue("Yes")
        Press(f.TxtWholeSaleRate5, Keys.Enter)
        Assert.Contains("Saved", Dialogs.Seen)
        ' PerAmt holds "P" for a percentage rate. The typed 9 lands in WholeSale2Per while
        ' WholeSale2Amt stays 0, so a percentage save fills only the Per columns.
        Assert.Equal("P", Scalar(MAINDB, "select PerAmt from SubRateMaster where ProCode=632 and isnull(de,'')<>'Y'"))
        Assert.Equal(9.0, CDbl(Scalar(MAINDB, "select WholeSale2Per from SubRateMaster where ProCode=632 and isnull(de,'')<>'Y'")))
        Assert.Equal(0.0, CDbl(Scalar(MAINDB, "select WholeSale2Amt from SubRateMaster where ProCode=632 and isnull(de,'')<>'Y'")))
    End Sub

    <Fact>
    Public Sub SubDivisionRateEditsAndDeletesARateRow()
        Dim f = SubDivision()
        ' the list of rate rows; F1 on a row writes it back as amounts
        Click(f.CmdView)
        Assert.True(f.DataView.Visible)
        ' The row is found by ProCode rather than by position, because the test does not fix the
        ' view's row order.
        Dim r As Integer = f.DataView.Rows.Cast(Of DataGridViewRow).First(Function(x) Val(x.Cells("ProCode").Value & "") = 633).Index
        ' Before the edit, product 633 holds a percentage rate (10 in SAL %).
        Assert.Equal(10.0, CDbl(f.DataView.Item("SAL %", r).Value))
        ' CurrentCell is set to row r so that F1 and Delete act on that row.
        f.DataView.CurrentCell = f.DataView.Item("ItemName", r)
        f.DataView.Item("SAL AMT", r).Value = 1150 : f.DataView.Item("CASH AMT", r).Value = 1000 : f.DataView.Item("CREDIT AMT", r).Value = 1050
        f.DataView.Item("FUNC AMT", r).Value = 1020 : f.DataView.Item("Staff AMT", r).Value = 990 : f.DataView.Item("Commission AMT", r).Value = 980
        ' With the type switched to AMOUNT, F1 writes the row's amount cells. The saved row then
        ' reads PerAmt "A" with SalRateAmt 1150, from the SAL AMT cell.
        f.CboType.Text = "AMOUNT"
        Dialogs.Answers.Enqueue("Yes")
        Press(f.DataView, Keys.F1)
        Assert.Contains("Success", Dialogs.Seen)
        Assert.Equal("A", Scalar(MAINDB, "select PerAmt from SubRateMaster where ProCode=633 and isnull(de,'')<>'Y'"))
        Assert.Equal(1150.0, CDbl(Scalar(MAINDB, "select SalRateAmt from SubRateMaster where ProCode=633 and isnull(de,'')<>'Y'")))
        ' Delete retires the row and the list is read again without it
        Dialogs.Answers.Enqueue("Yes")
        ' Delete acts on the same current row. It retires the row in SubRateMaster and reads the
        ' view again, so product 633 disappears from both.
        Press(f.DataView, Keys.Delete)
        Assert.Equal(0, CInt(Scalar(MAINDB, "select count(*) from SubRateMaster where ProCode=633 and isnull(de,'')<>'Y'")))
        Assert.DoesNotContain(f.DataView.Rows.Cast(Of DataGridViewRow), Function(x) Val(x.Cells("ProCode").Value & "") = 633)
    End Sub

    <Fact>
    Public Sub SubDivisionRateRefusesAnEmptyTypeOrDivision()
        Dim f = SubDivision()
        ' The checks run in a fixed order: an empty type is reported first, then an empty sale
        ' rate, each on Enter in the last box.
        f.CboType.Text = "" : f.TxtSalRate.Text = "10"
        Press(f.TxtWholeSaleRate5, Keys.Enter)
        Assert.Contains("Invalid Type", Dialogs.Seen)
        f.CboType.Text = "AMOUNT" : f.TxtSalRate.Text = ""
        Press(f.TxtWholeSaleRate5, Keys.Enter)
        Assert.Contains("Invalid SalRate", Dialogs.Seen)
        ' Unticking every division and confirming with Enter on CheckWOFix gives the division
        ' error, so at least one division has to stay ticked.
        For Each i As ListViewItem In f.CboDivision.Items : i.Checked = False : Next
        Press(f.CheckWOFix, Keys.Enter)
        Assert.Contains("Invalid Division Selection", Dialogs.Seen)
    End Sub

    ' FrmVehiclePaymentReport
    <Fact>
    Public Sub VehiclePaymentReportSumsOilLessWaiting()
        Login()
        Forms.MainForm.MnuVehiclePaymentReport_Click(Forms.MainForm.MnuVehiclePaymentReport, EventArgs.Empty)
        Dim f = Forms.FrmVehiclePaymentReport
        ' The vehicle is chosen by its plate text in CboSubProduct before View fills MsfReport for
        ' the date range.
        f.DtpFrDate.Value = New Date(2026, 5, 1) : f.DtpToDate.Value = New Date(2026, 5, 31)
        f.CboSubProduct.Text = "TN63 T 1001"
        Click(f.CmdView)
        Dim g = f.MsfReport
        ' RowOf finds the row whose column 3 holds the given text. Column 2 carries the division
        ' and column 4 the summed amount.
        Dim r As Integer = RowOf(g, 3, "TN63 T 1001")
        Assert.Equal("TIPPER FLEET", g(r, 2) & "")
        Assert.Equal(1750.0, CDbl(g(r, 4)))
        Assert.Equal("TOTAL", g(g.Rows.Count - 1, 2) & "")
        ' With one vehicle chosen, the last row is the TOTAL row, and it repeats that vehicle's
        ' 1750.
        Assert.Equal(1750.0, CDbl(g(g.Rows.Count - 1, 4)))
    End Sub

    ' FrmVehiclePL
    <Fact>
    Public Sub VehiclePLGivesEachTipperItsProfit()
        Login()
        Forms.MainForm.MnuVehiclePL_Click(Forms.MainForm.MnuVehiclePL, EventArgs.Empty)
        Dim f = Forms.FrmVehiclePL
        f.DtpFrDate.Value = New Date(2026, 5, 1) : f.DtpToDate.Value = New Date(2026, 5, 31)
        f.CboDivision.Text = "TIPPER FLEET"
        ' Enter on the division fills CboSubProduct with that division's vehicles, two for this
        ' division, before View builds Msf.
        Press(f.CboDivision, Keys.Enter)
        Assert.Equal(2, f.CboSubProduct.Items.Count)
        Click(f.CmdView)
        Dim g = f.Msf
        Dim r As Integer = RowOf(g, 2, "TN63 T 1001")
        ' Columns 3 to 6 are the expense heads, and column 7 is their sum: 3150 + 400 + 250 + 1200
        ' = 5000. Column 8 is income (12000), and column 9 is income less expenses: 12000 - 5000 =
        ' 7000.
        Assert.Equal(3150.0, CDbl(g(r, 3)))
        Assert.Equal(400.0, CDbl(g(r, 4)))
        Assert.Equal(250.0, CDbl(g(r, 5)))
        Assert.Equal(1200.0, CDbl(g(r, 6)))
        Assert.Equal(5000.0, CDbl(g(r, 7)))
        Assert.Equal(12000.0, CDbl(g(r, 8)))
        Assert.Equal(7000.0, CDbl(g(r, 9)))
        r = RowOf(g, 2, "TN63 T 1002")
        Assert.Equal(360.0, CDbl(g(r, 3)))
        Assert.Equal(2540.0, CDbl(g(r, 9)))
    End Sub

    <Fact>
    Public Sub VehiclePLCountsTheExpensesOfATipperWithoutTrips()
        Login()
        ' Adds a July expense of 300 for vehicle 6332 (TN63 T 1002), which has no trips that
        ' month. The Finally removes it by its remarks, so no other test sees it.
        Tran("insert into VehicleExpenses (RDate, SubCode, CusCode, MeterialCode, RecIss, Amount, Remarks, Ltr, CurrFix, FullTank, de) values ('20/Jul/2026', 6332, 6302, 38, 'I', 300, 'NO TRIPS', 0, 0, 'N', 'N')")
        Try
            Forms.MainForm.MnuVehiclePL_Click(Forms.MainForm.MnuVehiclePL, EventArgs.Empty)
            Dim f = Forms.FrmVehiclePL
            f.DtpFrDate.Value = New Date(2026, 7, 1) : f.DtpToDate.Value = New Date(2026, 7, 31)
            f.CboDivision.Text = "TIPPER FLEET"
            Press(f.CboDivision, Keys.Enter)
            Click(f.CmdView)
            Dim g = f.Msf
            Dim r As Integer = RowOf(g, 2, "TN63 T 1002")
            ' The vehicle still gets a row: 300 in its expense column and in the total, and 0 -
            ' 300 = -300 as its profit.
            Assert.Equal(300.0, CDbl(g(r, 5)))
            Assert.Equal(300.0, CDbl(g(r, 7)))
            Assert.Equal(-300.0, CDbl(g(r, 9)))
            ' the trip grid's total row (the last vehicle's, no trips): no rate per km
            Dim t = f.MsfReport
            ' Column 9 of the trip grid's last row is compared as text, so an empty cell passes
            ' but a zero would not.
            Assert.Equal("", t(t.Rows.Count - 1, 9) & "")
        Finally
            Tran("delete from VehicleExpenses where Remarks='NO TRIPS'")
        End Try
    End Sub
    ' FrmVehicleProfitLoss
    Private Shared Function ProfitLoss(ByVal kind As RadioButton, Optional ByVal month As Integer = 5) As C1.Win.C1FlexGrid.C1FlexGrid
        ' Sets the range from the first to the last day of the month (Date.DaysInMonth gives 30
        ' for month 6). It clears category and product so only the sub-product filters, checks the
        ' chosen report radio and clicks View. The caller has to open the form through the menu
        ' first.
        Dim f = Forms.FrmVehicleProfitLoss
        f.DtpFrDate.Value = New Date(2026, month, 1) : f.DtpToDate.Value = New Date(2026, month, Date.DaysInMonth(2026, month))
        f.CboCategory.Text = "" : f.CboProduct.Text = "" : f.CboSubProduct.Text = "TN63 T 1001`6331"
        kind.Checked = True
        Click(f.CmdView)
        Return f.Msf
    End Function

    <Fact>
    Public Sub VehicleProfitLossGivesTheVehiclesProfit()
        Login()
        Forms.MainForm.MnuVehicleProfitLoss_Click(Forms.MainForm.MnuVehicleProfitLoss, EventArgs.Empty)
        Dim g = ProfitLoss(Forms.FrmVehicleProfitLoss.RadioPL)
        Dim r As Integer = RowOf(g, 3, "CURRENT PERIOD")
        ' For the current period, column 4 holds the 12000 income and column 5 the 2200 cost.
        Assert.Equal(12000.0, CDbl(g(r, 4)))
        Assert.Equal(2200.0, CDbl(g(r, 5)))
        r = RowOf(g, 3, "CLOSING")
        ' The CLOSING row nets the two, 12000 - 2200 = 9800, and leaves 0 in the second column.
        Assert.Equal(9800.0, CDbl(g(r, 4)))
        Assert.Equal(0.0, CDbl(g(r, 5)))
    End Sub

    <Fact>
    Public Sub VehicleProfitLossGivesIncomePerHour()
        Login()
        Forms.MainForm.MnuVehicleProfitLoss_Click(Forms.MainForm.MnuVehicleProfitLoss, EventArgs.Empty)
        Dim g = ProfitLoss(Forms.FrmVehicleProfitLoss.RadioHrs)
        Dim r As Integer = RowOf(g, 3, "CURRENT PERIOD")
        ' In hours mode, 11900 is divided by 12 hours, and 11900 / 12 = 991.666… is shown rounded
        ' to 991.67.
        Assert.Equal(11900.0, CDbl(g(r, 4)))
        Assert.Equal(12.0, CDbl(g(r, 5)))
        Assert.Equal(991.67, CDbl(g(r, 6)))
    End Sub

    <Fact>
    Public Sub VehicleProfitLossWantsTheDriverBataAccount()
        Login()
        Forms.MainForm.MnuVehicleProfitLoss_Click(Forms.MainForm.MnuVehicleProfitLoss, EventArgs.Empty)
        ' Sets the driver bata account code to 0 before the report runs. The Finally puts 6391
        ' back even if the report throws, so later tests read the usual setting; the assert on the
        ' message follows the restore.
        Scalar(MAINDB, "update ParamControl set ParamLong=0 where ParamCode='DRIVERBATACODE'")
        Try
            ProfitLoss(Forms.FrmVehicleProfitLoss.RadioPL)
        Finally
            Scalar(MAINDB, "update ParamControl set ParamLong=6391 where ParamCode='DRIVERBATACODE'")
        End Try
        Assert.Contains("Please Fill ParamControl Set DRIVERBATACODE Account Code", Dialogs.Seen)
    End Sub
    <Fact>
    Public Sub VehicleProfitLossGivesKmPerLitreOfDiesel()
        Login()
        Forms.MainForm.MnuVehicleProfitLoss_Click(Forms.MainForm.MnuVehicleProfitLoss, EventArgs.Empty)
        ' Month 6 gives a range of 30 days, and column 7 of the header row reads DIESEL in this
        ' mode.
        Dim g = ProfitLoss(Forms.FrmVehicleProfitLoss.RadioDiesel, 6)
        Assert.Equal("DIESEL", g(0, 7) & "")
        Dim r As Integer = RowOf(g, 0, "15/Jun/2026") ' full tank again: 400 km on the 20 + 20 litres since the last
        ' At the full tank, this leg shows 200 km. Column 9 gives 10 km per litre, which is 400 km
        ' over the 40 litres since the previous full tank.
        Assert.Equal("200.00", g(r, 5) & "")
        Assert.Equal("10400.00", g(r, 8) & "")
        Assert.Equal("10.00", g(r, 9) & "")
        r = RowOf(g, 1, "Total")
        ' The total row divides all kilometres by all litres: 400 / 90 = 4.44. Its column 9 still
        ' shows the 10.00 of the full-tank figure.
        Assert.Equal("400.00", g(r, 5) & "")
        Assert.Equal("90.00", g(r, 7) & "")
        Assert.Equal("4.44", g(r, 8) & "")
        Assert.Equal("10.00", g(r, 9) & "")
    End Sub

    <Fact>
    Public Sub VehicleProfitLossShowsTheVehiclesPhoto()
        Login()
        ' The photo file is named after the plate with its spaces removed, inside a folder under
        ' the run's working folder.
        Dim photos As String = Path.Combine(Folder, "VehiclePhotos")
        IO.Directory.CreateDirectory(photos)
        Using b As New Bitmap(40, 30)
            b.Save(Path.Combine(photos, "TN63T1001.jpg"), Imaging.ImageFormat.Jpeg)
        End Using
        ' VEHICLEPICTPATH points the form at that folder, so Enter on a vehicle loads the picture
        ' from there.
        Scalar(MAINDB, "update ParamControl set ParamText='" & photos & "' where ParamCode='VEHICLEPICTPATH'")
        Forms.MainForm.MnuVehicleProfitLoss_Click(Forms.MainForm.MnuVehicleProfitLoss, EventArgs.Empty)
        Dim f = Forms.FrmVehicleProfitLoss
        f.CboProduct.Text = "TIPPER`633" : f.CboSubProduct.Text = "TN63 T 1001`6331"
        Press(f.CboSubProduct, Keys.Enter)
        ' A width of 40 matches the bitmap saved above, which proves the form loaded that file
        ' rather than another image.
        Assert.Equal(40, f.PhotoPicture.Image.Width)
        Assert.EndsWith("TN63T1001.jpg", f.PhotoPicture.ImageLocation)
        ' a vehicle without a picture name: the default photo, not the folder
        f.CboSubProduct.Text = "TN63 T 1002`6332"
        Press(f.CboSubProduct, Keys.Enter)
        ' The second vehicle has no picture name, so ImageLocation ends in the default file name,
        ' not in the folder path.
        Assert.EndsWith("sksun.jpg", f.PhotoPicture.ImageLocation)
    End Sub

    ' Print and export, once for the group's reports: the vehicle P&L grid
    <Fact>
    Public Sub VehicleProfitLossPrintsToThePdfPrinter()
        Login()
        Forms.MainForm.MnuVehicleProfitLoss_Click(Forms.MainForm.MnuVehicleProfitLoss, EventArgs.Empty)
        Dim g = ProfitLoss(Forms.FrmVehicleProfitLoss.RadioPL)
        ' Control+P is pressed on the grid itself. Printout returns what that press sent to print,
        ' and a non-null result means a printout was produced.
        Assert.NotNull(Printout(Sub() Press(g, Keys.Control Or Keys.P)))
    End Sub

    <Fact>
    Public Sub VehicleProfitLossExportsTheGrid()
        Login()
        Forms.MainForm.MnuVehicleProfitLoss_Click(Forms.MainForm.MnuVehicleProfitLoss, EventArgs.Empty)
        Dim g = ProfitLoss(Forms.FrmVehicleProfitLoss.RadioPL)
        ' The exported text carries the row label and the cell value 12000, unformatted, between
        ' markup tags.
        Dim text As String = Exported(g)
        Assert.Contains("CURRENT PERIOD", text)
        Assert.Contains(">12000<", text)
    End Sub
    ' FrmVehicleTrans
    Private Shared Function VehicleTrans() As FrmVehicleTrans
        Login()
        ' MainForm is shown before the menu handler runs, as for the sub-division form, because
        ' the trip form opens as its child.
        Forms.MainForm.Show()
        Forms.MainForm.MnuVehicleTrans_Click(Forms.MainForm.MnuVehicleTrans, EventArgs.Empty)
        Return Forms.FrmVehicleTrans
    End Function

    ''' <summary>A vehicle-trip line typed in and entered (Enter in the remarks box adds it).</summary>
    Private Shared Sub TypeTrip(ByVal f As FrmVehicleTrans, ByVal remarks As String)
        ' Vehicle 6331 and pit 1 are picked after F1 in their boxes. TxtKM holds the vehicle's
        ' hours (6), and the amount 150 is the rate 50 times 3 trips.
        Press(f.CboVehicle, Keys.F1) : Pick(f.CboVehicle, "6331")
        Pick(f.CboDriver, "631") : Pick(f.CboShift, "1")
        Press(f.CboPit, Keys.F1) : Pick(f.CboPit, "1")
        f.TxtStartKM.Text = "100" : f.TxtEndKM.Text = "160" : f.TxtKM.Text = "6" : f.TxtTrips.Text = "3" : f.TxtTon.Text = "30"
        f.TxtVehRate.Text = "50" : f.TxtVehAmt.Text = "150" : f.TxtRemarks.Text = remarks
        Press(f.TxtRemarks, Keys.Enter)
    End Sub

    <Fact>
    Public Sub VehicleTransOpensASheetAddsAndDeletesLines()
        Dim f = VehicleTrans()
        ' Reads the highest sheet number in BControl before Add. Add then takes the next number
        ' and writes it to BControl at once, not when the sheet is posted.
        Dim before As Double = Val(Scalar(TRANDB, "select isnull(max(ProductionEstNo),0) from BControl") & "")
        Click(f.CmdAdd)
        Assert.Equal(CStr(before + 1), f.TxtBillNo.Text)
        Assert.Equal(before + 1, CDbl(Scalar(TRANDB, "select max(ProductionEstNo) from BControl")))
        ' a key other than Enter in the branch box (moving through its list) takes no sheet number
        Press(f.CboBranch, Keys.Down)
        Assert.Equal(CStr(before + 1), f.TxtBillNo.Text)
        Assert.Equal(before + 1, CDbl(Scalar(TRANDB, "select max(ProductionEstNo) from BControl")))
        TypeTrip(f, "FIRST") : TypeTrip(f, "SECOND")
        ' the vehicle's hours are its HRS/KM box (TxtKM): more than 24 adds no line
        f.TxtKM.Text = "30" : f.TxtRemarks.Text = "THIRD"
        ' Hours of 30 exceed the day's 24, so the line is refused and the sheet still holds only
        ' the two earlier lines.
        Press(f.TxtRemarks, Keys.Enter)
        Assert.Contains("Invalid Vehicle Hours", Dialogs.Seen)
        Dim sheet As String = " from EstProductionTran where RecIssNo=" & f.TxtBillNo.Text & " and isnull(de,'')<>'Y'"
        Assert.Equal(2, CInt(Scalar(BACKDB, "select count(*)" & sheet)))
        Assert.Equal(150.0, CDbl(Scalar(BACKDB, "select VehAmount" & sheet & " and Remarks='FIRST'")))
        Dim r As DataGridViewRow = f.DataProduct.Rows.Cast(Of DataGridViewRow).First(Function(x) x.Cells("Remarks").Value & "" = "SECOND")
        Assert.True(Inked(f.DataProduct, r.Index, "Vehicle"))
        f.DataProduct.CurrentCell = r.Cells("Remarks")
        ' Delete on the current line marks it de='Y' rather than removing it. The live count drops
        ' to 1, while the row can still be read with de 'Y'.
        Press(f.DataProduct, Keys.Delete)
        Assert.Equal(1, CInt(Scalar(BACKDB, "select count(*)" & sheet)))
        Assert.Equal("Y", Scalar(BACKDB, "select de from EstProductionTran where RecIssNo=" & f.TxtBillNo.Text & " and Remarks='SECOND'"))
    End Sub

    <Fact>
    Public Sub VehicleTransPostsTheSheet()
        Dim f = VehicleTrans()
        Click(f.CmdAdd)
        TypeTrip(f, "POSTED")
        Dim no As String = f.TxtBillNo.Text
        ' The reference and production counters are read before posting, so the asserts below can
        ' check that each moves up by one.
        Dim ref As Double = Val(Tran("select RefNo from BControl") & ""), prod As Double = Val(Tran("select ProductionNo from BControl") & "")
        Dialogs.Answers.Enqueue("Yes")
        ' Escape in the vehicle box, with Yes to the question, posts the sheet from the estimate
        ' into ProductionTran.
        Press(f.CboVehicle, Keys.Escape)
        Assert.Equal(1, CInt(Scalar(TRANDB, "select count(*) from ProductionTran where Remarks='POSTED' and isnull(de,'')<>'Y'")))
        ' the sheet takes the next reference and production numbers, and the counters keep them
        Assert.Equal(ref + 1, CDbl(Tran("select RefNo from BControl")))
        Assert.Equal(prod + 1, CDbl(Tran("select ProductionNo from BControl")))
        Assert.Equal(ref + 1, CDbl(Tran("select RefNo from ProductionTran where Remarks='POSTED'")))
        Assert.Equal(prod + 1, CDbl(Tran("select RecIssNo from ProductionTran where Remarks='POSTED'")))
        ' the vehicle's total row: save() writes the vehicle into Production.MachineCode under CategoryCode TRANS
        Assert.Equal(150.0, CDbl(Scalar(TRANDB, "select sum(Amount) from Production where MachineCode=6331 and CategoryCode='TRANS' and isnull(de,'')<>'Y'")))
        ' Posting also writes an attendance row for the sheet's driver, 631.
        Assert.Equal(1, CInt(Scalar(MAINDB, "select count(*) from StaffAttnd where Oper_Code=631 and isnull(de,'')<>'Y'")))
        ' After posting, the estimate line carries a positive RefNo.
        Assert.True(Val(Scalar(BACKDB, "select RefNo from EstProductionTran where RecIssNo=" & no & " and Remarks='POSTED'") & "") > 0)
    End Sub

    ' The back database refuses the estimate's RefNo (a rule stands in for its failure): the save asks each time whether
    ' to go on, No leaves nothing posted and the counters as they were, Yes runs the whole save again.
    <Fact>
    Public Sub VehicleTransAsksAgainWhenTheSaveFails()
        Dim f = VehicleTrans()
        Click(f.CmdAdd)
        TypeTrip(f, "RETRIED")
        Dim no As String = f.TxtBillNo.Text
        Dim ref As Double = Val(Tran("select RefNo from BControl") & "")
        ' The bound rule accepts only RefNo values of 0 or less, so writing the estimate's
        ' positive RefNo fails each time the save reaches it.
        Scalar(BACKDB, "CREATE RULE NoEstRef AS @v <= 0")
        Scalar(BACKDB, "sp_bindrule 'NoEstRef', 'EstProductionTran.RefNo'")
        Dim fails As Integer = 0
        Try
            ' Yes confirms the posting and No declines the question that follows the failure.
            ' After that, nothing is posted, BControl.RefNo is unchanged and the sheet keeps its
            ' number.
            Answer("Yes", "No")
            Press(f.CboVehicle, Keys.Escape)
            Assert.Contains("Estimate Not Updated. Are You Continue ?", Dialogs.Seen)
            Assert.Equal(0, CInt(Tran("select count(*) from ProductionTran where Remarks='RETRIED'")))
            Assert.Equal(ref, CDbl(Tran("select RefNo from BControl")))
            Assert.Equal(no, f.TxtBillNo.Text)
            Answer("Yes")
            ' The handler passes over every box except the continue question, returning False for
            ' those. It counts each such question and unbinds the rule at the second one, before
            ' answering Yes, so the third run of the save succeeds. That is why exactly two
            ' failures are expected.
            Answering(Function(box)
                          If Not (TypeOf box Is FrmMsgBox AndAlso MsgMessage.EndsWith("Are You Continue ?")) Then Return False
                          fails += 1
                          If fails = 2 Then Scalar(BACKDB, "sp_unbindrule 'EstProductionTran.RefNo'")
                          CType(box, FrmMsgBox).CmdYes.PerformClick()
                          Return True
                      End Function, Sub() Press(f.CboVehicle, Keys.Escape))
        Finally
            ' Unbinds the rule even when an assert or a step above fails, so later tests can write
            ' RefNo again.
            Scalar(BACKDB, "sp_unbindrule 'EstProductionTran.RefNo'")
        End Try
        Assert.Equal(2, fails)
        Assert.Equal(1, CInt(Tran("select count(*) from ProductionTran where Remarks='RETRIED' and isnull(de,'')<>'Y'")))
        Assert.Equal(ref + 1, CDbl(Tran("select RefNo from BControl")))
        Assert.Equal(ref + 1, CDbl(Scalar(BACKDB, "select RefNo from EstProductionTran where RecIssNo=" & no & " and Remarks='RETRIED'")))
    End Sub

    ''' <summary>The posted sheet's rows in the day's view (DataView), the new row left out.</summary>
    Private Shared Function Posted(ByVal f As FrmVehicleTrans, ByVal sheet As Integer) As List(Of DataGridViewRow)
        ' The grid's row for new entries is excluded before its cells are read.
        Return f.DataView.Rows.Cast(Of DataGridViewRow).Where(Function(x) Not x.IsNewRow AndAlso Val(x.Cells("RecIssNo").Value & "") = sheet).ToList
    End Function

    <Fact>
    Public Sub VehicleTransShowsTheDaysPostedProduction()
        Dim f = VehicleTrans()
        f.DtpTranDate.Value = New Date(2026, 5, 10)
        Click(f.CmdView)
        Assert.True(f.DataView.Visible)
        ' Single requires exactly one posted row for sheet 6301 on the chosen day; the row shows
        ' the machine, 30 tons and 150.
        Dim r = Posted(f, 6301).Single
        Assert.Equal("EXCAVATOR EX1", r.Cells("Details").Value & "")
        Assert.Equal(30.0, CDbl(r.Cells("TotTon").Value))
        Assert.Equal(150.0, CDbl(r.Cells("Amount").Value))
        ' laid out by position: the hours, trips and tons are shown, the codes are not
        Assert.True({"StartHrs", "EndHrs", "Hrs", "Trips", "TotTon"}.All(Function(c) f.DataView.Columns(c).Visible))
        ' The view is laid out by column position: the hour, trip and ton columns show and the
        ' code columns are hidden.
        Assert.False({"MachineCode", "Oper_Code", "VehicleCode"}.Any(Function(c) f.DataView.Columns(c).Visible))
        Assert.Empty(Posted(f, 6302)) ' the next day's sheet
        ' Escape on the view hides it again.
        Press(f.DataView, Keys.Escape)
        Assert.False(f.DataView.Visible)
    End Sub

    <Fact>
    Public Sub VehicleTransDeletesAPostedSheetOnlyWithThePassword()
        Dim f = VehicleTrans()
        f.DtpTranDate.Value = New Date(2026, 5, 11)
        Click(f.CmdView)
        f.DataView.CurrentCell = Posted(f, 6302).Single.Cells("Details")
        ' A wrong password shows the password prompt and marks nothing in Production.
        Dialogs.Answers.Enqueue("123")
        Press(f.DataView, Keys.Delete)
        Assert.Contains("Enter Password", Dialogs.Seen)
        Assert.Equal(0, CInt(Scalar(TRANDB, "select count(*) from Production where RecIssNo=6302 and de='Y'")))
        Dialogs.Answers.Enqueue("***123")
        ' The right password marks both Production and ProductionTran for sheet 6302, leaves sheet
        ' 6301 live and refreshes the view without 6302.
        Press(f.DataView, Keys.Delete)
        Assert.Contains("Delete Over", Dialogs.Seen)
        Assert.Equal("Y", Scalar(TRANDB, "select de from Production where RecIssNo=6302"))
        Assert.Equal("Y", Scalar(TRANDB, "select de from ProductionTran where RecIssNo=6302"))
        Assert.Equal("N", Scalar(TRANDB, "select de from Production where RecIssNo=6301"))
        Assert.Empty(Posted(f, 6302))
    End Sub

    ' The password is the setting DELETEPASSWORD: once it is changed, the old one deletes nothing and the new one deletes.
    <Fact>
    Public Sub VehicleTransDeletePasswordIsTheSetting()
        Dim f = VehicleTrans()
        f.DtpTranDate.Value = New Date(2026, 5, 11)
        Click(f.CmdView)
        f.DataView.CurrentCell = Posted(f, 6302).Single.Cells("Details")
        ' The setting is changed after the view is open, and the old password no longer works, so
        ' the form reads the password at the delete itself.
        Main("update ParamControl set ParamText='NEW456' where ParamCode='DELETEPASSWORD'")
        Dialogs.Answers.Enqueue("***123")
        Press(f.DataView, Keys.Delete)
        Assert.Equal("N", Tran("select de from Production where RecIssNo=6302"))
        ' The new setting, typed in a different letter case, deletes, so the comparison ignores
        ' case.
        Dialogs.Answers.Enqueue("new456")
        Press(f.DataView, Keys.Delete)
        Assert.Equal("Y", Tran("select de from Production where RecIssNo=6302"))
    End Sub

    ' A spreadsheet program the user has open (a process named EXCEL) still runs after the grid's Excel export.
    <Fact>
    Public Sub VehicleTransExcelExportLeavesOtherSpreadsheetsOpen()
        Dim f = VehicleTrans()
        Dim exe As String = Path.Combine(Folder, "EXCEL")
        ' Copies the sleep binary under the name EXCEL and starts it for 60 seconds, so a process
        ' of that name is running during the export.
        File.Copy("/bin/sleep", exe, True)
        Using other As Process = Process.Start(exe, "60")
            Try
                ' The export method is private, so it is found by reflection with Instance and
                ' NonPublic and invoked with the grid and a target file. It has to return True.
                Dim export As MethodInfo = GetType(FrmVehicleTrans).GetMethod("MsfToExcelColor", BindingFlags.Instance Or BindingFlags.NonPublic)
                Assert.True(export.Invoke(f, New Object() {f.Msf, Path.Combine(Folder, "Sheet.xls")}))
                ' WaitForExit(500) returning False means the process was still running half a
                ' second after the export.
                Assert.False(other.WaitForExit(500))
            Finally
                ' Kills the copy if it is still alive, whatever the asserts did.
                If Not other.HasExited Then other.Kill()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub VehicleTransAddsAMachineHoursLine()
        Dim f = VehicleTrans()
        Click(f.CmdAdd)
        ' A machine line: machine 6333 and operator 631 are picked after F1, with shift 2.
        Press(f.CboMachine, Keys.F1) : Pick(f.CboMachine, "6333")
        Press(f.CboOperator, Keys.F1) : Pick(f.CboOperator, "631")
        Pick(f.CboShift, "2")
        ' 330 - 300 = 30 machine hours exceeds a day, so Enter in the second remark box refuses
        ' the line and the sheet stays empty.
        f.TxtStartHrs.Text = "300" : f.TxtEndHrs.Text = "330" : f.TxtHrs.Text = "30" : f.TxtRemark1.Text = "LOADER"
        Press(f.TxtRemark2, Keys.Enter)
        Assert.Contains("Invalid Machine Hours", Dialogs.Seen)
        Dim sheet As String = " from EstProductionTran where RecIssNo=" & f.TxtBillNo.Text & " and isnull(de,'')<>'Y'"
        Assert.Equal(0, CInt(Scalar(BACKDB, "select count(*)" & sheet)))
        ' Hours of 308 - 300 = 8 are accepted. The line is written with Meterials "NONE", the
        ' machine, 8 hours and the operator, while declining the save leaves ProductionTran
        ' untouched.
        f.TxtEndHrs.Text = "308" : f.TxtHrs.Text = "8"
        Dialogs.Answers.Enqueue("No") ' the save that follows the line is declined: the line stays on the sheet
        Press(f.TxtRemark2, Keys.Enter)
        Assert.Contains("No Record Save", Dialogs.Seen)
        Assert.Equal("NONE", Scalar(BACKDB, "select Meterials" & sheet))
        Assert.Equal(6333.0, CDbl(Scalar(BACKDB, "select MachineCode" & sheet)))
        Assert.Equal(8.0, CDbl(Scalar(BACKDB, "select Hrs" & sheet)))
        Assert.Equal(631.0, CDbl(Scalar(BACKDB, "select Oper_Code" & sheet)))
        Assert.Equal(0, CInt(Scalar(TRANDB, "select count(*) from ProductionTran where Remarks='LOADER'")))
    End Sub

    ' The e-mail job ends the program (End), so it runs in a process of its own (tests/ChildRunner), on this
    ' run's SQL Server stand-in, and sends to the mail server stand-in on smtp.gmail.com:587 (scripts/mail-host.sh).
    <Fact>
    Public Sub VehicleTransMailsTheProductionReport()
        Login()
        ' The certificate file has to exist before the mail server can start, so the test stops
        ' early with a message if it is absent.
        Const pfx As String = "/etc/alnoza-smtp/smtp.pfx"
        Assert.True(IO.File.Exists(pfx), "run scripts/mail-host.sh as root first (smtp.gmail.com on this machine, the certificate)")
        Dim bin As String = AppDomain.CurrentDomain.BaseDirectory
        Dim box As String = Path.Combine(Folder, "mail")
        ' Runs MailServer.exe under mono with port 587, the mailbox folder and the certificate.
        ' Its standard output is redirected so the test can wait for it to be ready.
        Dim info As New ProcessStartInfo("mono", """" & Path.Combine(bin, "MailServer.exe") & """ 587 """ & box & """ " & pfx)
        info.UseShellExecute = False : info.RedirectStandardOutput = True
        Dim server As Process = Process.Start(info)
        Dim err As String, code As Integer
        Try
            ' Waits for the READY line before starting the child, so the child never connects
            ' before the server is listening.
            Assert.Equal("READY 587", server.StandardOutput.ReadLine())
            ' ChildRunner gets the test assembly, the type name and the method name, then Port and
            ' Folder. MailReportInChild reads those last two as args(0) and args(1).
            info = New ProcessStartInfo("mono", """" & Path.Combine(bin, "ChildRunner.exe") & """ """ & GetType(VehicleFormsTests).Assembly.Location & """ " & GetType(VehicleFormsTests).FullName & " MailReportInChild " & Port & " """ & Folder & """")
            info.UseShellExecute = False : info.RedirectStandardError = True
            Dim child As Process = Process.Start(info)
            ' Standard error is read to the end before WaitForExit, so a full pipe cannot block
            ' the child.
            err = child.StandardError.ReadToEnd()
            child.WaitForExit() : code = child.ExitCode
        Finally
            ' The server is killed in the Finally, even when the child fails or the ready line
            ' never matches.
            server.Kill()
        End Try
        ' Exit code 0 is required, and the child's standard error, which lists the boxes it saw,
        ' goes into the failure message.
        Assert.True(code = 0, "the job did not end (" & code & "): " & err)
        ' Single requires exactly one saved message in the mailbox.
        Dim text As String = File.ReadAllText(Directory.GetFiles(box, "*.eml").Single)
        Assert.Contains("Subject: PRODUCTION REPORT ON 10/May/2026", text)
        Assert.Contains("To: production.reports@mail.example", text)
        Assert.Contains("X-Authenticated-User: alnoza.reports@mail.example", text)
        ' the day's loader and tipper: 4 vehicle hours at 500 and 6 machine hours at 1200 for 30 tons
        Assert.Contains(">9200<", Attached(text, "Email.Xls"))
        Assert.Contains(">306.67<", Attached(text, "Email.Xls"))
        Assert.Contains(">1450<", Attached(text, "EmailPL.Xls")) ' the tipper's May expenses
        Assert.Contains(">TOLL GATE ", Attached(text, "EmailPL.Xls")) ' their account names (Meterial.PartsName)
        ' The send is also recorded in EmailTable with the day's message text, SEND 'Y' and
        ' project 10.
        Assert.Equal(1, CInt(Scalar(MAINDB, "select count(*) from EmailTable where Message like '% 10/May/2026 Day 3 Trips 30.000 Cub.M   By ADMIN' and PORTNO='0' and ProjectCode=10 and SEND='Y' and EmailID='production.reports@mail.example'")))
    End Sub

    ''' <summary>The child's part: the form as MainForm opens it, the day set, the (hidden) mail button's click.</summary>
    Public Shared Sub MailReportInChild(ByVal args() As String)
        ' Port and Folder are set from the arguments before VehicleTrans logs in, so the child
        ' works on the parent's port and folder.
        Port = CInt(args(0)) : Folder = args(1)
        Dim f = VehicleTrans()
        f.DtpTranDate.Value = New Date(2026, 5, 10)
        ' The mail button is clicked directly because it is hidden on the form.
        Click(f.CmdSMS)
        ' Writes the boxes the child saw to standard error, which the parent puts in its failure
        ' message.
        Console.Error.WriteLine("boxes: " & String.Join(" | ", Dialogs.Seen))
    End Sub

    ''' <summary>The mailed profit and loss (VehPL, run on its own): each vehicle's netted CLOSING line.</summary>
    <Fact>
    Public Sub VehicleTransProfitLossShowsTheClosing()
        Dim f = VehicleTrans()
        f.DtpTranDate.Value = New Date(2026, 5, 10)
        ' VehPL is private and takes no arguments, so it is invoked by reflection on the form for
        ' the chosen day, and it fills Msf1.
        GetType(FrmVehicleTrans).GetMethod("VehPL", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, Nothing)
        Dim r As Integer = RowOf(f.Msf1, 3, "CLOSING")
        Assert.NotEqual(-1, r)
        ' 250 + 1200 = 1450, read through Val so that an empty cell gives 0 instead of throwing.
        Assert.Equal(1450.0, Val(f.Msf1.Item(r, 5) & "")) ' the tipper's May expenses, 250 and 1200
    End Sub

    ''' <summary>The text of a message's base64 attachment.</summary>
    Private Shared Function Attached(ByVal message As String, ByVal name As String) As String
        ' Matches the filename, quoted or not, then a blank line, then lazily captures base64
        ' characters and line breaks up to the next blank line.
        Dim m As Match = Regex.Match(message, "filename=""?" & Regex.Escape(name) & """?\r\n\r\n(?<b>[A-Za-z0-9+/=\r\n]+?)\r\n\r\n")
        Assert.True(m.Success, name & " is not attached")
        ' Line breaks are removed before decoding, because Convert.FromBase64String needs unbroken
        ' base64; the bytes are then read as UTF-8.
        Return Text.Encoding.UTF8.GetString(Convert.FromBase64String(m.Groups("b").Value.Replace(vbCrLf, "")))
    End Function
End Class
