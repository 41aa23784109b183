Imports ALNOZA.My.MyProject

''' <summary>Group C (issue 9): vehicle rates, sub-division rates and the vehicle reports, opened from MainForm's menu, on the seed of db/63-C.sql.</summary>
Public Class CFormsTests

    ''' <summary>The combo item whose code (after the backtick) is code, as a user picks it.</summary>
    Private Shared Sub Pick(ByVal cbo As ComboBox, ByVal code As String)
        For Each item As Object In cbo.Items
            If Trim(Mid(item & "", InStr(item & "", "`") + 1)) = code Then cbo.Text = item : Return
        Next
        Throw New Exception(cbo.Name & " has no item " & code)
    End Sub

    ''' <summary>Ticks the list item whose code (after the backtick) is code.</summary>
    Private Shared Sub Tick(ByVal lv As ListView, ByVal code As String)
        For Each item As ListViewItem In lv.Items
            If Trim(Mid(item.Text, InStr(item.Text, "`") + 1)) = code Then item.Checked = True : Return
        Next
        Throw New Exception(lv.Name & " has no item " & code & ": " & String.Join("|", lv.Items.Cast(Of ListViewItem).Select(Function(i) Trim(i.Text))))
    End Sub

    ''' <summary>The grid row whose column c reads text (-1 when none).</summary>
    Private Shared Function RowOf(ByVal g As C1.Win.C1FlexGrid.C1FlexGrid, ByVal c As Integer, ByVal text As String) As Integer
        For r As Integer = 0 To g.Rows.Count - 1
            If UCase(Trim(g.Item(r, c) & "")) = UCase(text) Then Return r
        Next
        Return -1
    End Function

    Private Shared Function RateMaster() As FrmVehicleRateMaster
        Login()
        Forms.MainForm.MnuVehicleRateMaster_Click(Forms.MainForm.MnuVehicleRateMaster, EventArgs.Empty)
        Return Forms.FrmVehicleRateMaster
    End Function

    ''' <summary>A new package rate for the INDICA CAR, typed field by field as the Enter keys lead.</summary>
    Private Shared Sub TypePackageRate(ByVal f As FrmVehicleRateMaster, ByVal km As String)
        Click(f.CmdAdd)
        Pick(f.CboScheme, "1") : Press(f.CboScheme, Keys.Enter)
        Pick(f.CboProduct, "631") : Press(f.CboProduct, Keys.Enter)
        f.TxtFreeHours.Text = "10" : f.TxtToKM.Text = km : f.TxtAmountNonAc.Text = "3000" : f.TxtAmountAc.Text = "3500"
        f.TxtOilKM.Text = "5000" : f.TxtDriverBata.Text = "300" : f.TxtExcessAmtKMNonAc.Text = "12" : f.TxtExcessAmtKMAc.Text = "14"
        f.TxtExcessAmtHrsNonAc.Text = "150" : f.TxtExcessAmtHrsAc.Text = "200"
    End Sub

    ' FrmVehicleRateMaster
    <Fact>
    Public Sub VehicleRateMasterAddsARateAndListsIt()
        Dim f = RateMaster()
        TypePackageRate(f, "250")
        Assert.Equal("4", f.TxtPassengers.Text)
        Dialogs.Answers.Enqueue("Yes") : Dialogs.Answers.Enqueue("OK") : Dialogs.Answers.Enqueue("No") : Dialogs.Answers.Enqueue("Yes")
        Press(f.TxtExcessAmtHrsAc, Keys.Enter)
        Assert.Contains("VEHICLE RATE MASTER SAVED ", Dialogs.Seen)
        Assert.Equal(1, CInt(Scalar(MAINDB, "select count(*) from VehicleRateMaster where ProCode=631 and SchemeCode=1 and KM=250 and isnull(de,'')<>'Y'")))
        Assert.Equal(3500.0, CDbl(Scalar(MAINDB, "select AmountAC from VehicleRateMaster where ProCode=631 and KM=250 and isnull(de,'')<>'Y'")))
        Assert.Equal(10.0, CDbl(Scalar(MAINDB, "select FreeHours from VehicleRateMaster where ProCode=631 and KM=250 and isnull(de,'')<>'Y'")))
        Assert.Equal(9.0, CDbl(Scalar(MAINDB, "select ProjectCode from VehicleRateMaster where ProCode=631 and KM=250 and isnull(de,'')<>'Y'")))
        Dim r As DataGridViewRow = f.DataProduct.Rows.Cast(Of DataGridViewRow).First(Function(x) Val(x.Cells("KM").Value & "") = 250)
        Assert.Equal("INDICA CAR", r.Cells("VehicleName").Value & "")
        Assert.Equal(200.0, CDbl(r.Cells("ExAmtAcPerHrs").Value))
    End Sub

    <Fact>
    Public Sub VehicleRateMasterEditsARateFromTheList()
        Dim f = RateMaster()
        TypePackageRate(f, "400")
        Dialogs.Answers.Enqueue("Yes") : Dialogs.Answers.Enqueue("OK") : Dialogs.Answers.Enqueue("No") : Dialogs.Answers.Enqueue("Yes")
        Press(f.TxtExcessAmtHrsAc, Keys.Enter)
        Dim code As Double = Scalar(MAINDB, "select RateCode from VehicleRateMaster where ProCode=631 and KM=400 and isnull(de,'')<>'Y'")
        f.DataProduct.CurrentCell = f.DataProduct.Rows.Cast(Of DataGridViewRow).First(Function(x) Val(x.Cells("KM").Value & "") = 400).Cells(0)
        Press(f.DataProduct, Keys.Enter)
        Assert.Equal("3500.00", f.TxtAmountAc.Text)
        f.TxtAmountAc.Text = "3900"
        Dialogs.Answers.Enqueue("Yes") : Dialogs.Answers.Enqueue("OK") : Dialogs.Answers.Enqueue("No") : Dialogs.Answers.Enqueue("Yes")
        Press(f.TxtExcessAmtHrsAc, Keys.Enter)
        Assert.Equal(3900.0, CDbl(Scalar(MAINDB, "select AmountAC from VehicleRateMaster where RateCode=" & code & " and isnull(de,'')<>'Y'")))
        Assert.Equal(1, CInt(Scalar(MAINDB, "select count(*) from VehicleRateMaster where RateCode=" & code & " and de='Y'")))
    End Sub

    <Fact>
    Public Sub VehicleRateMasterDeletesARate()
        Dim f = RateMaster()
        TypePackageRate(f, "600")
        Dialogs.Answers.Enqueue("Yes") : Dialogs.Answers.Enqueue("OK") : Dialogs.Answers.Enqueue("No") : Dialogs.Answers.Enqueue("Yes")
        Press(f.TxtExcessAmtHrsAc, Keys.Enter)
        f.DataProduct.CurrentCell = f.DataProduct.Rows.Cast(Of DataGridViewRow).First(Function(x) Val(x.Cells("KM").Value & "") = 600).Cells(0)
        Dialogs.Answers.Enqueue("OK") : Dialogs.Answers.Enqueue("No") : Dialogs.Answers.Enqueue("Yes")
        Press(f.DataProduct, Keys.Delete)
        Assert.Contains("Delete Success", Dialogs.Seen)
        Assert.Equal(0, CInt(Scalar(MAINDB, "select count(*) from VehicleRateMaster where ProCode=631 and KM=600 and isnull(de,'')<>'Y'")))
        Assert.DoesNotContain(f.DataProduct.Rows.Cast(Of DataGridViewRow), Function(x) Val(x.Cells("KM").Value & "") = 600)
    End Sub

    <Fact>
    Public Sub VehicleRateMasterFillsATourPackageFromItsPlaces()
        Dim f = RateMaster()
        Click(f.CmdAdd)
        Pick(f.CboScheme, "3") : Press(f.CboScheme, Keys.Enter)
        Assert.True(f.CboPlace.Enabled)
        Press(f.CboPlace, Keys.F1)
        Pick(f.CboPlace, "31")
        Assert.Equal("300.00", f.TxtToKM.Text)
        Assert.Equal("12.00", f.TxtFreeHours.Text)
        Assert.Equal("400.00", f.TxtDriverBata.Text)
        Assert.Equal(New String() {"OOTY", "COONOOR"}, f.LstAdd.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray)
    End Sub

    <Fact>
    Public Sub VehicleRateMasterRefusesARateWithoutScheme()
        Dim f = RateMaster()
        Click(f.CmdAdd)
        f.CboScheme.Text = ""
        Press(f.CboScheme, Keys.Enter)
        Assert.Contains("Invalid Scheme", Dialogs.Seen)
        Pick(f.CboScheme, "1") : f.CboProduct.Text = ""
        Press(f.TxtExcessAmtHrsAc, Keys.Enter)
        Assert.Contains("Invalid Vehicle Name", Dialogs.Seen)
    End Sub

    ' FrmSubDivisionRateMaster
    Private Shared Function SubDivision() As FrmSubDivisionRateMaster
        Login()
        Forms.MainForm.Show() ' the MDI parent is on screen when its menu is used, so the child form loads
        Forms.MainForm.MnuSubDivisionRateMaster_Click(Forms.MainForm.MnuSubDivisionRateMaster, EventArgs.Empty)
        Dim f = Forms.FrmSubDivisionRateMaster
        Tick(f.CboDivision, "631")
        Press(f.CheckWOFix, Keys.Enter)
        Return f
    End Function

    <Fact>
    Public Sub SubDivisionRatePicksProductsAndShowsTheirRates()
        Dim f = SubDivision()
        Assert.Contains(f.CboProduct.Items.Cast(Of ListViewItem), Function(i) i.Text.StartsWith("GRANITE SLAB ") And i.Text.EndsWith("`632"))
        Tick(f.CboProduct, "632")
        f.CboType.Text = "AMOUNT"
        Press(f.CboType, Keys.Enter)
        Dim row = f.DataGridView1.Rows(0)
        Assert.Equal("GRANITE SLAB 2FT", row.Cells("ItemName").Value & "")
        Assert.Equal(1100.0, CDbl(row.Cells("SalRate").Value))
        Assert.True(f.DataGridView1.Columns("SAL AMT").Visible)
        Assert.False(f.DataGridView1.Columns("SAL %").Visible)
    End Sub

    <Fact(Skip:="The SQL Server stand-in attaches at most 9 other databases to a connection and cannot attach one inside a transaction: the save's INSERT INTO ALNOZAMAIN.dbo.SubRateMaster on TranCon fails with ""Database 'ALNOZAMAIN' was created after this connection's transaction began""")>
    Public Sub SubDivisionRateSavesRates()
        Dim f = SubDivision()
        Tick(f.CboProduct, "632")
        f.CboType.Text = "PERCENTAGE"
        f.TxtMRP.Text = "" : f.TxtSalRate.Text = "10" : f.TxtWholeSaleRate1.Text = "8" : f.TxtWholeSaleRate2.Text = "9"
        f.TxtWholeSaleRate3.Text = "7" : f.TxtWholeSaleRate4.Text = "5" : f.TxtWholeSaleRate5.Text = "3"
        Dialogs.Answers.Enqueue("Yes")
        Press(f.TxtWholeSaleRate5, Keys.Enter)
        Assert.Contains("Saved", Dialogs.Seen)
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
        Dim r As Integer = f.DataView.Rows.Cast(Of DataGridViewRow).First(Function(x) Val(x.Cells("ProCode").Value & "") = 633).Index
        Assert.Equal(10.0, CDbl(f.DataView.Item("SAL %", r).Value))
        f.DataView.CurrentCell = f.DataView.Item("ItemName", r)
        f.DataView.Item("SAL AMT", r).Value = 1150 : f.DataView.Item("CASH AMT", r).Value = 1000 : f.DataView.Item("CREDIT AMT", r).Value = 1050
        f.DataView.Item("FUNC AMT", r).Value = 1020 : f.DataView.Item("Staff AMT", r).Value = 990 : f.DataView.Item("Commission AMT", r).Value = 980
        f.CboType.Text = "AMOUNT"
        Dialogs.Answers.Enqueue("Yes")
        Press(f.DataView, Keys.F1)
        Assert.Contains("Success", Dialogs.Seen)
        Assert.Equal("A", Scalar(MAINDB, "select PerAmt from SubRateMaster where ProCode=633 and isnull(de,'')<>'Y'"))
        Assert.Equal(1150.0, CDbl(Scalar(MAINDB, "select SalRateAmt from SubRateMaster where ProCode=633 and isnull(de,'')<>'Y'")))
        ' Delete retires the row and the list is read again without it
        Dialogs.Answers.Enqueue("Yes")
        Press(f.DataView, Keys.Delete)
        Assert.Equal(0, CInt(Scalar(MAINDB, "select count(*) from SubRateMaster where ProCode=633 and isnull(de,'')<>'Y'")))
        Assert.DoesNotContain(f.DataView.Rows.Cast(Of DataGridViewRow), Function(x) Val(x.Cells("ProCode").Value & "") = 633)
    End Sub

    <Fact>
    Public Sub SubDivisionRateRefusesAnEmptyTypeOrDivision()
        Dim f = SubDivision()
        f.CboType.Text = "" : f.TxtSalRate.Text = "10"
        Press(f.TxtWholeSaleRate5, Keys.Enter)
        Assert.Contains("Invalid Type", Dialogs.Seen)
        f.CboType.Text = "AMOUNT" : f.TxtSalRate.Text = ""
        Press(f.TxtWholeSaleRate5, Keys.Enter)
        Assert.Contains("Invalid SalRate", Dialogs.Seen)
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
        f.DtpFrDate.Value = New Date(2026, 5, 1) : f.DtpToDate.Value = New Date(2026, 5, 31)
        f.CboSubProduct.Text = "TN63 T 1001"
        Click(f.CmdView)
        Dim g = f.MsfReport
        Dim r As Integer = RowOf(g, 3, "TN63 T 1001")
        Assert.Equal("TIPPER FLEET", g(r, 2) & "")
        Assert.Equal(1750.0, CDbl(g(r, 4)))
        Assert.Equal("TOTAL", g(g.Rows.Count - 1, 2) & "")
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
        Press(f.CboDivision, Keys.Enter)
        Assert.Equal(2, f.CboSubProduct.Items.Count)
        Click(f.CmdView)
        Dim g = f.Msf
        Dim r As Integer = RowOf(g, 2, "TN63 T 1001")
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
    ' FrmVehicleProfitLoss
    Private Shared Function ProfitLoss(ByVal kind As RadioButton) As C1.Win.C1FlexGrid.C1FlexGrid
        Dim f = Forms.FrmVehicleProfitLoss
        f.DtpFrDate.Value = New Date(2026, 5, 1) : f.DtpToDate.Value = New Date(2026, 5, 31)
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
        Assert.Equal(12000.0, CDbl(g(r, 4)))
        Assert.Equal(2200.0, CDbl(g(r, 5)))
        r = RowOf(g, 3, "CLOSING")
        Assert.Equal(9800.0, CDbl(g(r, 4)))
        Assert.Equal(0.0, CDbl(g(r, 5)))
    End Sub

    <Fact>
    Public Sub VehicleProfitLossGivesIncomePerHour()
        Login()
        Forms.MainForm.MnuVehicleProfitLoss_Click(Forms.MainForm.MnuVehicleProfitLoss, EventArgs.Empty)
        Dim g = ProfitLoss(Forms.FrmVehicleProfitLoss.RadioHrs)
        Dim r As Integer = RowOf(g, 3, "CURRENT PERIOD")
        Assert.Equal(11900.0, CDbl(g(r, 4)))
        Assert.Equal(12.0, CDbl(g(r, 5)))
        Assert.Equal(991.67, CDbl(g(r, 6)))
    End Sub

    <Fact>
    Public Sub VehicleProfitLossWantsTheDriverBataAccount()
        Login()
        Forms.MainForm.MnuVehicleProfitLoss_Click(Forms.MainForm.MnuVehicleProfitLoss, EventArgs.Empty)
        Scalar(MAINDB, "update ParamControl set ParamLong=0 where ParamCode='DRIVERBATACODE'")
        Try
            ProfitLoss(Forms.FrmVehicleProfitLoss.RadioPL)
        Finally
            Scalar(MAINDB, "update ParamControl set ParamLong=6391 where ParamCode='DRIVERBATACODE'")
        End Try
        Assert.Contains("Please Fill ParamControl Set DRIVERBATACODE Account Code", Dialogs.Seen)
    End Sub
    ' FrmVehicleTrans
    Private Shared Function VehicleTrans() As FrmVehicleTrans
        Login()
        Forms.MainForm.Show()
        Forms.MainForm.MnuVehicleTrans_Click(Forms.MainForm.MnuVehicleTrans, EventArgs.Empty)
        Return Forms.FrmVehicleTrans
    End Function

    ''' <summary>A vehicle-trip line typed in and entered (Enter in the remarks box adds it).</summary>
    Private Shared Sub TypeTrip(ByVal f As FrmVehicleTrans, ByVal remarks As String)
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
        Dim before As Double = Val(Scalar(TRANDB, "select isnull(max(ProductionEstNo),0) from BControl") & "")
        Click(f.CmdAdd)
        Assert.Equal(CStr(before + 1), f.TxtBillNo.Text)
        Assert.Equal(before + 1, CDbl(Scalar(TRANDB, "select max(ProductionEstNo) from BControl")))
        TypeTrip(f, "FIRST") : TypeTrip(f, "SECOND")
        Dim sheet As String = " from EstProductionTran where RecIssNo=" & f.TxtBillNo.Text & " and isnull(de,'')<>'Y'"
        Assert.Equal(2, CInt(Scalar(BACKDB, "select count(*)" & sheet)))
        Assert.Equal(150.0, CDbl(Scalar(BACKDB, "select VehAmount" & sheet & " and Remarks='FIRST'")))
        Dim r As DataGridViewRow = f.DataProduct.Rows.Cast(Of DataGridViewRow).First(Function(x) x.Cells("Remarks").Value & "" = "SECOND")
        f.DataProduct.CurrentCell = r.Cells("Remarks")
        Press(f.DataProduct, Keys.Delete)
        Assert.Equal(1, CInt(Scalar(BACKDB, "select count(*)" & sheet)))
        Assert.Equal("Y", Scalar(BACKDB, "select de from EstProductionTran where RecIssNo=" & f.TxtBillNo.Text & " and Remarks='SECOND'"))
    End Sub

    <Fact(Skip:="The SQL Server stand-in begins every transaction with SQLite's BEGIN IMMEDIATE, which reserves every attached database: save()'s two transactions (MAIN and TRAN) then wait on each other until the lock times out")>
    Public Sub VehicleTransPostsTheSheet()
        Dim f = VehicleTrans()
        Click(f.CmdAdd)
        TypeTrip(f, "POSTED")
        Dim no As String = f.TxtBillNo.Text
        Dialogs.Answers.Enqueue("Yes")
        Press(f.CboVehicle, Keys.Escape)
        Assert.Equal(1, CInt(Scalar(TRANDB, "select count(*) from ProductionTran where Remarks='POSTED' and isnull(de,'')<>'Y'")))
        Assert.Equal(150.0, CDbl(Scalar(TRANDB, "select sum(Amount) from Production where VehicleCode=6331 and isnull(de,'')<>'Y'")))
        Assert.Equal(1, CInt(Scalar(MAINDB, "select count(*) from StaffAttnd where Oper_Code=631 and isnull(de,'')<>'Y'")))
        Assert.True(Val(Scalar(BACKDB, "select RefNo from EstProductionTran where RecIssNo=" & no & " and Remarks='POSTED'") & "") > 0)
    End Sub
End Class
