Imports System.Reflection
Imports ALNOZA.My.MyProject

''' <summary>
''' The diesel, oil and equipment forms, opened from MainForm's menu and driven by keys and clicks.
''' </summary>
Public Class DieselFormsTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for every test, so each test starts from Login and with
    ''' MainForm's server date picker set to the current moment. Dispose below undoes per test what
    ''' a failed print can leave behind.
    ''' </summary>
    Public Sub New()
        Login()
        Forms.MainForm.DtpServerDate.Value = Now
    End Sub

    ''' <summary>
    ''' A voucher print that fails between DieselOilExpenses' FileOpen(1) and FileClose(1) leaves the program's file number 1
    ''' open for the rest of the test process (the login's year select then gets "File already open"): the program's own
    ''' SKFileClose closes it after each test (VB file numbers belong to the assembly that opened them).
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' xUnit calls Dispose whether the test passed or threw, so the close runs even after a
        ' failed assert or an exception inside a form handler.
        SKFileClose(1)
    End Sub

    ''' <summary>
    ''' The result goes into SQL date literals and is compared with the date text in report grid
    ''' cells. MMM writes the month as its abbreviated name in the current culture.
    ''' </summary>
    Private Shared Function Today() As String
        ' The time part is dropped, so every row inserted with this text falls on the same day as
        ' the DtpFrDate/DtpToDate ranges set to Now.Date.
        Return Now.ToString("dd/MMM/yyyy")
    End Function

    ' ---------- DieselOilExpenses ----------

    Private Function OpenExpenses() As DieselOilExpenses
        ' The menu's Click handler is called directly, with the menu item as sender, as a user's
        ' click would call it. The form is then taken from the My.Forms default instance.
        Forms.MainForm.MnuDieselOilExpenses_Click(Forms.MainForm.MnuDieselOilExpenses, EventArgs.Empty)
        Dim f As DieselOilExpenses = Forms.DieselOilExpenses
        ' CmdAdd puts the form into entry mode. Every expense test types its fields after this
        ' call.
        Click(f.CmdAdd)
        Return f
    End Function

    ''' <summary>An expense entered, listed by CmdView and chosen in the grid: its RecIssNo.</summary>
    Private Function ViewedExpense(ByVal f As DieselOilExpenses, ByVal amount As String) As Integer
        EnterExpense(f, amount)
        f.DtpFrDate.Value = Now.Date : f.DtpToDate.Value = Now.Date
        Click(f.CmdView)
        ' The first grid row whose Amount matches is picked. Appending "" turns a null cell into
        ' text, and Val then reads it as 0. Comparing Val of both sides lets "777" match a cell
        ' such as 777.00. First throws when no row matches, so each caller passes an amount no
        ' other test here enters.
        Dim row As DataGridViewRow = f.DataGrid.Rows.Cast(Of DataGridViewRow).First(Function(r) Val(r.Cells("Amount").Value & "") = Val(amount))
        ' Setting CurrentCell makes this row the one the grid's key handlers act on. The Delete
        ' and D presses in the callers rely on it.
        f.DataGrid.CurrentCell = row.Cells("RecIssNo")
        ' With Option Strict off, the cell's Object value is converted to Integer on return.
        Return row.Cells("RecIssNo").Value
    End Function

    ''' <summary>One diesel line typed in and saved: Enter in the remarks, "No" to another entry, "Yes" to add.</summary>
    Private Sub EnterExpense(ByVal f As DieselOilExpenses, ByVal amount As String)
        ' The combo texts hold a name, a backtick and a code. The codes after the backtick (32,
        ' 24, 201, 101) are the values the database asserts look for later, such as CusCode 101.
        f.CboSubProduct.Text = "TN30AB1234`32"
        ' Enter on the vehicle combo runs before the other fields are typed. Anything its handler
        ' fills in is therefore overwritten by the values set below.
        Press(f.CboSubProduct, Keys.Enter)
        f.CboSubProName.Text = "DIESEL`24"
        f.CmbParty.Text = "VEHICLE EXPENSES`201"
        f.CmbParty1.Text = "DIESEL BUNK`101"
        f.CboDOP.Text = "DIESEL"
        f.TxtKM.Text = "1500"
        f.TxtLtr.Text = "40"
        f.TxtRate.Text = "92.50"
        ' 40 litres at 92.50 make 3700, the amount ExpensesSaveTheBatch passes. Other callers pass
        ' amounts that do not equal litres times rate, and their saves still store the typed
        ' amount (2600 in ExpensesDeleteOnTheEmptyGridKeepsItsHeader).
        f.TxtAmount.Text = amount
        f.TxtRemarks.Text = "trip fuel"
        ' The replies are given in order before the key press that raises the prompts. Setting
        ' them after Press would come too late for the modal boxes.
        Answer("No", "Yes", "No")
        Press(f.TxtRemarks, Keys.Enter)
    End Sub

    <Fact>
    Public Sub ExpensesSaveTheBatch()
        Dim f As DieselOilExpenses = OpenExpenses()
        ' Val of the result plus "" turns a NULL from an empty table into 0, so on an empty
        ' BControl the payment number expected after the save is 1.
        Dim paid As Integer = Val(Tran("select max(PaymentNo) from BControl") & "")
        EnterExpense(f, "3700")
        ' BControl is read without a where clause. The check counts on a single row whose
        ' PaymentNo the save has moved one past the earlier maximum.
        Assert.Equal(paid + 1, CInt(Tran("select PaymentNo from BControl")))
        ' The RefNo from that same row becomes a SQL fragment appended to each query below. This
        ' limits the checks to rows written by this save.
        Dim ref As String = " and RefNo=" & Tran("select RefNo from BControl")
        Assert.Equal(3700D, CDec(Tran("select Amount from VehicleExpenses where RecPay='EXP'" & ref)))
        Assert.Equal("DIESEL", Tran("select DOP from VehicleExpenses where RecPay='EXP'" & ref))
        ' The Collection side of the entry has two rows for this entry point and project 26.
        Assert.Equal(2, CInt(Tran("select count(*) from Collection where EntryPoint='DieselOilExpenses' and ProjectCode=26" & ref)))
        ' Separately, the receipt row for party code 101 (the code after the backtick in
        ' CmbParty1) carries the CR flag.
        Assert.Equal("CR", Tran("select Flag from Collection where RecIss='R' and CusCode=101" & ref))
    End Sub

    <Fact>
    Public Sub ExpensesRateComesFromTheDaysDOPRate()
        ' Two DIESEL rates on the same day, in groups 900 and 901, are inserted through Main.
        Main("insert into DOPRateMaster (IDate, DOP, Rate, RateGroup) values ('" & Today() & "', 'DIESEL', 90.25, 900)")
        Main("insert into DOPRateMaster (IDate, DOP, Rate, RateGroup) values ('" & Today() & "', 'DIESEL', 91.75, 901)")
        Dim f As DieselOilExpenses = OpenExpenses()
        f.CboDOP.Text = "DIESEL"
        Press(f.CboDOP, Keys.Enter)
        ' The form is expected to show 91.75, the rate in the larger group. This pins down which
        ' of several same-day rates the form uses.
        Assert.Equal("91.75", f.TxtRate.Text)
        ' GAS has no rate inserted here, so F1 on the rate box is expected to leave it empty
        ' instead of keeping 91.75.
        f.CboDOP.Text = "GAS"
        Press(f.TxtRate, Keys.F1)
        Assert.Equal("", f.TxtRate.Text)
    End Sub

    <Fact>
    Public Sub ExpensesKMComesFromTheVehiclesRunningKM()
        Dim f As DieselOilExpenses = OpenExpenses()
        ' F1 opens the combo's list, Pick chooses the entry with code 32, and Enter accepts it.
        ' The part combo below follows the same pattern with code 24.
        Press(f.CboSubProduct, Keys.F1) : Pick(f.CboSubProduct, "32") : Press(f.CboSubProduct, Keys.Enter)
        Press(f.CboSubProName, Keys.F1) : Pick(f.CboSubProName, "24") : Press(f.CboSubProName, Keys.Enter)
        ' 15400 is never typed in this test. It comes from stored data for vehicle code 32 and
        ' part code 24, filled in by the Enter handlers.
        Assert.Equal("15400", f.TxtKM.Text)
    End Sub

    <Fact>
    Public Sub ExpensesRefuseAFutureDate()
        Dim f As DieselOilExpenses = OpenExpenses()
        ' The count is taken before the attempt. With Option Strict off, Tran's Object result
        ' converts to Integer on assignment.
        Dim before As Integer = Tran("select count(*) from VehicleExpenses")
        ' Two days ahead, so the transaction date is later than the server date set in the
        ' constructor.
        f.DtpTranDate.Value = Now.AddDays(2)
        f.CboSubProduct.Text = "TN30AB1234`32" : f.CboSubProName.Text = "DIESEL`24"
        f.CmbParty.Text = "VEHICLE EXPENSES`201" : f.CmbParty1.Text = "DIESEL BUNK`101"
        f.TxtKM.Text = "1" : f.TxtAmount.Text = "10"
        ' Only one reply is given, because the refusal is expected to end the save before the
        ' remaining prompts appear.
        Answer("No")
        Press(f.TxtRemarks, Keys.Enter)
        ' Seen is matched whole with Contains, so the expected text must match exactly, including
        ' its trailing space.
        Assert.Contains("Not Accept Future Date ", Seen)
        ' An unchanged row count shows that nothing reached VehicleExpenses.
        Assert.Equal(before, CInt(Tran("select count(*) from VehicleExpenses")))
    End Sub

    <Fact>
    Public Sub ExpensesLineNeedsKMAndAmount()
        Dim f As DieselOilExpenses = OpenExpenses()
        ' An empty KM box with Enter in the remarks must be refused before the amount is checked.
        f.TxtKM.Text = ""
        Press(f.TxtRemarks, Keys.Enter)
        Assert.Contains("Invalid Kilo Meter", Seen)
        ' KM is made valid so that the second refusal comes from the empty amount.
        f.TxtKM.Text = "10" : f.TxtAmount.Text = ""
        Press(f.TxtRemarks, Keys.Enter)
        Assert.Contains("Invalid Amount", Seen)
        ' One row means Msf holds only its header: neither refused line was added to the grid.
        Assert.Equal(1, f.Msf.Rows.Count)
    End Sub

    <Fact>
    Public Sub ExpensesDeleteOnTheEmptyGridKeepsItsHeader()
        Dim f As DieselOilExpenses = OpenExpenses()
        ' Delete on a grid that holds only its header must not remove that header. The save that
        ' follows proves the grid still accepts a line.
        Press(f.Msf, Keys.Delete)
        EnterExpense(f, "2600")
        ' The RefNo is read from BControl inside the same query text, so the amount is checked on
        ' this save's row.
        Assert.Equal(2600D, CDec(Tran("select Amount from VehicleExpenses where RecPay='EXP' and RefNo=" & Tran("select RefNo from BControl"))))
    End Sub

    <Fact>
    Public Sub ExpensesLineWithoutAPartName()
        Dim f As DieselOilExpenses = OpenExpenses()
        ' The part name is blank. One "Yes" is enough for the line to be added.
        f.CboSubProduct.Text = "TN30AB1234`32" : f.CboSubProName.Text = ""
        f.CmbParty.Text = "VEHICLE EXPENSES`201" : f.CmbParty1.Text = "DIESEL BUNK`101"
        f.CboDOP.Text = "DIESEL" : f.TxtKM.Text = "1500" : f.TxtAmount.Text = "500"
        Answer("Yes")
        Press(f.TxtRemarks, Keys.Enter)
        ' Two rows: the header plus the one line just added.
        Assert.Equal(2, f.Msf.Rows.Count)
        ' Row 1 is the first line under the header, and column 8 holds its amount. CDec turns the
        ' stored 500 into a Decimal for the comparison.
        Assert.Equal(500D, CDec(f.Msf(1, 8)))
    End Sub

    <Fact>
    Public Sub ExpensesViewADateRange()
        Dim f As DieselOilExpenses = OpenExpenses()
        EnterExpense(f, "1850")
        f.DtpFrDate.Value = Now.Date : f.DtpToDate.Value = Now.Date
        Click(f.CmdView)
        ' isnull(de,'')<>'Y' treats a NULL de as live. This matches the soft-delete flag the
        ' delete tests look for.
        Dim n As Integer = Tran("select count(*) from VehicleExpenses where isnull(de,'')<>'Y' and RDate='" & Today() & "'")
        ' The grid's new-row placeholder is left out, so only data rows are compared with the
        ' database count.
        Assert.Equal(n, f.DataGrid.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
        Assert.Contains(f.DataGrid.Rows.Cast(Of DataGridViewRow), Function(r) Val(r.Cells("Amount").Value & "") = 1850)
    End Sub

    <Fact>
    Public Sub ExpensesDeleteNeedsAReasonThenSoftDeletes()
        Dim f As DieselOilExpenses = OpenExpenses()
        Dim no As Integer = ViewedExpense(f, "777")
        ' "short" has 5 letters, below the 10 the message asks for, so this first Delete is
        ' refused.
        Answer("Yes", "short")
        Press(f.DataGrid, Keys.Delete)
        Assert.Contains("Reason Minimum 10 Letters", Seen)
        ' "entered twice by mistake" has 24 characters, so the second Delete goes through.
        Answer("Yes", "entered twice by mistake")
        Press(f.DataGrid, Keys.Delete)
        Assert.Contains("Delete Over", Seen)
        ' The row is still there with de='Y': the delete marks the row and keeps it.
        Assert.Equal("Y", Tran("select de from VehicleExpenses where RecIssNo=" & no))
        ' The two Collection rows written for this RecIssNo are also no longer counted as live.
        Assert.Equal(0, CInt(Tran("select count(*) from Collection where isnull(de,'')<>'Y' and EntryPoint='DieselOilExpenses' and RecIssNo=" & no)))
    End Sub

    ' VehicleExpenses refuses the delete (a rule stands in for its failure) after Collection took it: nothing stays deleted.
    <Fact>
    Public Sub ExpensesDeleteThatFailsLeavesTheExpenseWhole()
        Dim f As DieselOilExpenses = OpenExpenses()
        Dim no As Integer = ViewedExpense(f, "778")
        ' The rule allows only an empty value. Once bound to DelReason, any non-empty reason
        ' written to VehicleExpenses is refused, while Collection has no such rule.
        Tran("CREATE RULE NoExpenseDelete AS @v = ''")
        Tran("sp_bindrule 'NoExpenseDelete', 'VehicleExpenses.DelReason'")
        Try
            Answer("Yes", "entered twice by mistake")
            Press(f.DataGrid, Keys.Delete)
        Finally
            ' The rule is unbound in Finally, so later tests can write a reason even if the key
            ' press throws.
            Tran("sp_unbindrule 'VehicleExpenses.DelReason'")
        End Try
        Assert.Contains("Failure", Seen)
        ' No Collection row for this RecIssNo is left flagged.
        Assert.Equal(0, CInt(Tran("select count(*) from Collection where isnull(de,'')='Y' and EntryPoint='DieselOilExpenses' and RecIssNo=" & no)))
        ' The count ignores de, so both Collection rows saved by EnterExpense still exist.
        Assert.Equal(2, CInt(Tran("select count(*) from Collection where EntryPoint='DieselOilExpenses' and RecIssNo=" & no)))
    End Sub

    <Fact>
    Public Sub ExpensesPrintTheVoucherToThePrinterFile()
        Dim f As DieselOilExpenses = OpenExpenses()
        EnterExpense(f, "555")
        f.DtpFrDate.Value = Now.Date : f.DtpToDate.Value = Now.Date
        Click(f.CmdView)
        Dim row As DataGridViewRow = f.DataGrid.Rows.Cast(Of DataGridViewRow).First(Function(r) Val(r.Cells("Amount").Value & "") = 555)
        f.DataGrid.CurrentCell = row.Cells("RecIssNo")
        ' The slip is written to DOP.txt in SKCurDir. The file is deleted first, so its existence
        ' afterwards proves this print wrote it.
        Dim out As String = Path.Combine(SKCurDir, "DOP.txt")
        If IO.File.Exists(out) Then IO.File.Delete(out)
        ' "Yes" agrees to print. "No" declines the laser printer, which sends the slip to the
        ' file; the next test answers "Yes" there instead.
        Answer("Yes", "No")
        ' The D key on the selected grid row starts the voucher print.
        Press(f.DataGrid, Keys.D)
        Assert.True(IO.File.Exists(out))
        Assert.Contains("VEHICLE NO : TN30AB1234", IO.File.ReadAllText(out))
        ' The fixed spacing after DIESEL is part of the file's layout, and the 40 is the litres
        ' typed in EnterExpense.
        Assert.Contains("DIESEL     : 40 Ltr", IO.File.ReadAllText(out))
    End Sub

    <Fact>
    Public Sub ExpensesPrintTheVoucherOnTheLaserPrinter()
        Dim f As DieselOilExpenses = OpenExpenses()
        EnterExpense(f, "444")
        f.DtpFrDate.Value = Now.Date : f.DtpToDate.Value = Now.Date
        Click(f.CmdView)
        f.DataGrid.CurrentCell = f.DataGrid.Rows.Cast(Of DataGridViewRow).First(Function(r) Val(r.Cells("Amount").Value & "") = 444).Cells("RecIssNo")
        ' The default printer is the PDF printer (scripts/pdf-printer.sh): the slip lands as a new PDF file.
        Answer("Yes", "Yes")
        ' Printout runs the key press and uses "TN30AB1234" to recognise the slip among the
        ' printed output.
        Dim text As String = Printout(Sub() Press(f.DataGrid, Keys.D), "TN30AB1234")
        ' A regular expression is used because the printed spacing around the colon can vary.
        Assert.Matches("DIESEL +: +40 Ltr", text)
    End Sub

    ' ---------- FrmDOPRateMaster ----------

    Private Function OpenRates() As FrmDOPRateMaster
        ' The rate form has no Add step. AddRate types into it straight after it opens.
        Forms.MainForm.MnuDOPRateMaster_Click(Forms.MainForm.MnuDOPRateMaster, EventArgs.Empty)
        Return Forms.FrmDOPRateMaster
    End Function

    Private Sub AddRate(ByVal f As FrmDOPRateMaster, ByVal dop As String, ByVal rate As String)
        f.CboMetal.Text = dop
        ' Enter on the product combo moves on to the rate box. The rate's Enter then adds the pair
        ' to the pending list.
        Press(f.CboMetal, Keys.Enter)
        f.TxtGRate.Text = rate
        Press(f.TxtGRate, Keys.Enter)
    End Sub

    <Fact>
    Public Sub RatesSaveAfterThePassword()
        Dim f As FrmDOPRateMaster = OpenRates()
        ' The date is set three days back and confirmed with Enter before any rates are added.
        f.DtpDate.Value = Now.Date.AddDays(-3)
        Press(f.DtpDate, Keys.Enter)
        ' The largest RateGroup is read before the save. The new batch is expected to use the next
        ' number.
        Dim group As Integer = Val(Main("select max(RateGroup) from DOPRateMaster") & "")
        AddRate(f, "DIESEL", "94.5")
        AddRate(f, "PETROL", "102")
        ' "Yes" confirms the save and "OK" closes the "Saved" message.
        Answer("Yes", "OK")
        ' The keys are pressed one by one, as typed, and Enter submits them. The digits 1234 are
        ' the password accepted here.
        Press(f.TxtUser_Pass, Keys.D1, Keys.D2, Keys.D3, Keys.D4, Keys.Enter)
        Assert.Contains("Saved", Seen)
        ' In VB, + binds tighter than &, so group + 1 is added before being joined to the text. A
        ' maximum of 901 gives "RateGroup=902". Both rates added share that one group.
        Assert.Equal(2, CInt(Main("select count(*) from DOPRateMaster where RateGroup=" & group + 1)))
        Assert.Equal(94.5D, CDec(Main("select Rate from DOPRateMaster where DOP='DIESEL' and RateGroup=" & group + 1)))
        ' LstAdd still shows the two pending lines after the save.
        Assert.Equal(2, f.LstAdd.Items.Count)
    End Sub

    <Fact>
    Public Sub RatesRefuseAWrongPasswordAndAnEmptyRate()
        Dim f As FrmDOPRateMaster = OpenRates()
        f.CboMetal.Text = "OIL"
        Press(f.CboMetal, Keys.Enter)
        f.TxtGRate.Text = ""
        ' An empty rate is refused with "Fill Rate", and nothing is added to the list.
        Press(f.TxtGRate, Keys.Enter)
        Assert.Contains("Fill Rate", Seen)
        Dim n As Integer = Main("select count(*) from DOPRateMaster")
        ' "99" is not an accepted password. The unchanged row count below shows the refusal stores
        ' nothing.
        Press(f.TxtUser_Pass, Keys.D9, Keys.D9, Keys.Enter)
        Assert.Contains("Sorry Invalid Password/User ", Seen)
        Assert.Equal(n, CInt(Main("select count(*) from DOPRateMaster")))
    End Sub

    <Fact>
    Public Sub RatesNeedTheSK5Permission()
        ' With SK5's Access set to 'N' before the form opens, the 1234 password that saves in
        ' RatesSaveAfterThePassword is refused here with the access message.
        Main("update SecurityMast set Access='N' where ControlCode='SK5'")
        Dim f As FrmDOPRateMaster = OpenRates()
        AddRate(f, "DIESEL", "94.5")
        Dim n As Integer = Main("select count(*) from DOPRateMaster")
        Press(f.TxtUser_Pass, Keys.D1, Keys.D2, Keys.D3, Keys.D4, Keys.Enter)
        Assert.Contains("Access Not Allow", Seen)
        Assert.Equal(n, CInt(Main("select count(*) from DOPRateMaster")))
    End Sub

    <Fact>
    Public Sub RatesViewDeleteAndChart()
        ' Two rates in group 800 are dated ten days back, so only this test's rows fall in the
        ' view range set below.
        Main("insert into DOPRateMaster (IDate, DOP, Rate, RateGroup) values ('" & Now.AddDays(-10).ToString("dd/MMM/yyyy") & "', 'OIL', 310, 800)")
        Main("insert into DOPRateMaster (IDate, DOP, Rate, RateGroup) values ('" & Now.AddDays(-10).ToString("dd/MMM/yyyy") & "', 'GAS', 70, 800)")
        Dim f As FrmDOPRateMaster = OpenRates()
        f.DtpFrDate.Value = Now.Date.AddDays(-10) : f.DtpToDate.Value = Now.Date.AddDays(-10)
        ' CboMetalV filters the view to OIL, so only one of the two group-800 rows is listed.
        f.CboMetalV.Text = "OIL"
        Click(f.cmdView)
        Assert.Equal(1, f.DataProduct.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
        Assert.Equal(310D, CDec(f.DataProduct.Rows(0).Cells("Rate").Value))
        Click(f.CmdGraph)
        ' ChartSales is found by name, searching nested controls. Typed as Object, its Series and
        ' Points are reached late-bound.
        Dim chart As Object = f.Controls.Find("ChartSales", True)(0)
        Assert.True(chart.Series(0).Points.Count >= 1)
        ' Selecting the RateGroup cell of the only row makes it the row the Delete acts on.
        f.DataProduct.CurrentCell = f.DataProduct.Rows(0).Cells("RateGroup")
        Press(f.DataProduct, Keys.Delete)
        ' Two rows are flagged even though only the OIL row was shown: the delete acts on the
        ' whole RateGroup, GAS included.
        Assert.Equal(2, CInt(Main("select count(*) from DOPRateMaster where de='Y' and RateGroup=800")))
    End Sub

    ' ---------- FrmDieselPurchaseAndDistribution ----------

    Private Function OpenPurchase() As FrmDieselPurchaseAndDistribution
        Forms.MainForm.MnuDieselPurchase_Click(Forms.MainForm.MnuDieselPurchase, EventArgs.Empty)
        Dim f As FrmDieselPurchaseAndDistribution = Forms.FrmDieselPurchaseAndDistribution
        Click(f.CmdAdd)
        Return f
    End Function

    Private Sub AddLine(ByVal product As ComboBox, ByVal qty As TextBox, ByVal hrs As TextBox, ByVal equipment As String, ByVal litres As String, ByVal hours As String)
        ' All three fields are set before a single Enter on the hours box adds the line.
        product.Text = equipment : qty.Text = litres : hrs.Text = hours
        Press(hrs, Keys.Enter)
    End Sub

    <Fact>
    Public Sub PurchaseSavesWithItsDistribution()
        Dim f As FrmDieselPurchaseAndDistribution = OpenPurchase()
        ' The save is expected to take the RefNo one past BControl's current maximum. A NULL
        ' maximum reads as 0 and gives 1.
        Dim ref As Integer = Val(Tran("select max(RefNo) from BControl") & "") + 1
        f.CmbParty.Text = "DIESEL BUNK`101"
        f.TxtBillNo.Text = "B-77" : f.TxtQty.Text = "100" : f.TxtRate.Text = "90"
        ' Enter on the rate box follows quantity and rate. The 9000 checked after the save is 100
        ' litres times 90.
        Press(f.TxtRate, Keys.Enter)
        AddLine(f.CboSubProduct, f.TxtPQty, f.TxtHRS, "EXCAVATOR PC31`31", "60", "1200")
        ' Two confirmations are given for the save.
        Answer("Yes", "Yes")
        Click(f.CmdSave)
        ' The bunk's account, code 101, is credited 100 × 90 = 9000 for the purchase.
        Assert.Equal(9000D, CDec(Tran("select Amount from Collection where RecIss='R' and Flag='CR' and RefNo=" & ref)))
        Assert.Equal(1, CInt(Tran("select count(*) from VehicleExpenses where RecIss='I' and SubCode=31 and RefNo=" & ref)))
        ' Only the 60 litres sent to the excavator appear as issues, not the 100 bought.
        Assert.Equal(60D, CDec(Tran("select sum(Pieces) from VehicleExpenses where RecIss='I' and RefNo=" & ref)))
        Assert.True(CInt(Tran("select count(*) from InventoryTrans where RefNo=" & ref)) > 0)
    End Sub

    <Fact>
    Public Sub PurchaseAsksTheOTPForTheSRRCompanies()
        ' compcode is global. It is saved here and restored in Finally, so later tests run under
        ' the normal company.
        Dim saved As String = compcode
        compcode = "SRR80"
        Try
            Dim f As FrmDieselPurchaseAndDistribution = OpenPurchase()
            Dim ref As Integer = Val(Tran("select max(RefNo) from BControl") & "") + 1
            f.CmbParty.Text = "DIESEL BUNK`101"
            f.TxtBillNo.Text = "B-99" : f.TxtQty.Text = "30" : f.TxtRate.Text = "90"
            Press(f.TxtRate, Keys.Enter)
            AddLine(f.CboSubProduct, f.TxtPQty, f.TxtHRS, "EXCAVATOR PC31`31", "30", "1250")
            Answer("Yes")
            ' The outside sender sends the queued SMS (Send='Y'); the user types the code it carried.
            Answering(Function(box)
                          ' The function handles only a FrmMsgBox shown while MsgShow is "3", the
                          ' code prompt, and returns False for any other box.
                          If Not (TypeOf box Is FrmMsgBox AndAlso MsgShow = "3") Then Return False
                          ' Only a message not yet marked sent is read. Marking it sent right
                          ' after means a later prompt in the same run does not pick it up again.
                          Dim sms As String = Main("select Message from SMSTable where Mobile='9000000011' and isnull(Send,'')<>'Y'")
                          Main("update SMSTable set Send='Y' where Mobile='9000000011'")
                          ' InStr gives the 1-based start of "[OTP] ", and adding 6 skips its six
                          ' characters. If the marker starts at position 20, the text from
                          ' position 26 on is typed.
                          CType(box, FrmMsgBox).TxtInput.Text = Mid(sms, InStr(sms, "[OTP] ") + 6)
                          CType(box, FrmMsgBox).CmdYes.PerformClick()
                          Return True
                      End Function, Sub() Click(f.CmdSave))
            ' The message text runs the party name into the quantity with no space. StartsWith
            ' checks just that opening.
            Assert.StartsWith("Diesel Distribution DIESEL BUNK30 Ltr", CStr(Main("select Message from SMSTable where Mobile='9000000011'")))
            ' The issue line is saved only after the code is accepted, with the 30 litres typed.
            Assert.Equal(30D, CDec(Tran("select Pieces from VehicleExpenses where RecIss='I' and SubCode=31 and RefNo=" & ref)))
        Finally
            compcode = saved
        End Try
    End Sub

    ''' <summary>
    ''' This test needs no password or OTP prompt: a single "Yes" is answered for the save.
    ''' </summary>
    <Fact>
    Public Sub PurchaseLineOpensTheEquipmentReport()
        Dim f As FrmDieselPurchaseAndDistribution = OpenPurchase()
        Dim ref As Integer = Val(Tran("select max(RefNo) from BControl") & "") + 1
        f.CmbParty.Text = "DIESEL BUNK`101"
        f.TxtBillNo.Text = "B-66" : f.TxtQty.Text = "10" : f.TxtRate.Text = "90"
        Press(f.TxtRate, Keys.Enter)
        AddLine(f.CboSubProduct, f.TxtPQty, f.TxtHRS, "EXCAVATOR PC31`31", "10", "1260")
        Answer("Yes")
        Click(f.CmdSave)
        ' CmdView switches to the view, and Button1 then loads the range set in the date pickers.
        Click(f.CmdView)
        f.DtpFrDate.Value = Now.Date : f.DtpToDate.Value = Now.Date
        Click(f.Button1)
        f.MsfView.Row = f.MsfView.Rows.Count - 1
        ' Row 0 is the header, so the search runs from 1. Row numbers are chosen by this save's
        ' RefNo, not by position.
        f.MsfView.Row = Enumerable.Range(1, f.MsfView.Rows.Count - 1).First(Function(i) Val(f.MsfView.Item(i, "RefNo") & "") = ref)
        ' The details grid is searched for the excavator line, SubCode 31.
        f.MsfDetails.Row = Enumerable.Range(1, f.MsfDetails.Rows.Count - 1).First(Function(i) Val(f.MsfDetails.Item(i, "SubCode") & "") = 31)
        ' OnMouseDoubleClick is Protected, so reflection invokes it on the grid as a left double
        ' click at (5,5).
        GetType(Control).GetMethod("OnMouseDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f.MsfDetails, New Object() {New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0)})
        Dim g = Forms.FrmEquipmentsReport.MsfReport
        Assert.Equal("EXCAVATOR PC31", Forms.FrmEquipmentsReport.CboSubProduct.Text)
        ' The report's last row holds "Total" in column 1.
        Assert.Equal("Total", g.Item(g.Rows.Count - 1, 1) & "")
        ' Range(1, Count - 2) covers the rows between the header and the Total row. One of them
        ' must show the 1260 hours typed in the line.
        Assert.Contains(Enumerable.Range(1, g.Rows.Count - 2), Function(i) Val(g.Item(i, 2) & "") = 1260)
    End Sub

    <Fact>
    Public Sub PurchaseRefusesBadInput()
        Dim f As FrmDieselPurchaseAndDistribution = OpenPurchase()
        f.TxtQty.Text = ""
        ' An empty litres box with Enter is refused before any line is added.
        Press(f.TxtQty, Keys.Enter)
        Assert.Contains("Invalid LTR", Seen)
        ' A line with litres but no hours is refused with the HRS message.
        AddLine(f.CboSubProduct, f.TxtPQty, f.TxtHRS, "EXCAVATOR PC31`31", "10", "")
        Assert.Contains("Invalid HRS", Seen)
        f.CmbParty.Text = ""
        ' With no party, quantity or amount, CmdSave is expected to refuse first on the party.
        f.TxtQty.Text = "" : f.TxtAmount.Text = ""
        Click(f.CmdSave)
        Assert.Contains("Invalid Party", Seen)
    End Sub

    <Fact>
    Public Sub PurchaseAndIssueBranchListsCarryTheBranchCode()
        ' No default branch (the seed's ParamLong 0): F1 lists the active branches, each with its own code.
        Dim f As FrmDieselPurchaseAndDistribution = OpenPurchase()
        Press(f.CboBranch, Keys.F1)
        ' EndsWith checks the backtick and branch code 1 on the chosen branch text.
        Assert.EndsWith("`1", f.CboBranch.Text)
        ' The issue form is opened from its own menu item while the purchase form is still open.
        Forms.MainForm.MnuDieselIssue_Click(Forms.MainForm.MnuDieselIssue, EventArgs.Empty)
        Dim g As FrmDieselIssue = Forms.FrmDieselIssue
        Press(g.CboBranch, Keys.F1)
        Assert.EndsWith("`1", g.CboBranch.Text)
    End Sub

    <Fact>
    Public Sub PurchaseViewDetailsAndDelete()
        Dim f As FrmDieselPurchaseAndDistribution = OpenPurchase()
        Dim ref As Integer = Val(Tran("select max(RefNo) from BControl") & "") + 1
        f.CmbParty.Text = "DIESEL BUNK`101"
        f.TxtBillNo.Text = "B-88" : f.TxtQty.Text = "20" : f.TxtRate.Text = "90"
        Press(f.TxtRate, Keys.Enter)
        AddLine(f.CboSubProduct, f.TxtPQty, f.TxtHRS, "EXCAVATOR PC31`31", "20", "1201")
        Answer("Yes")
        Click(f.CmdSave)
        Click(f.CmdView)
        f.DtpFrDate.Value = Now.Date : f.DtpToDate.Value = Now.Date
        Click(f.Button1)
        ' The row is found by this save's RefNo, skipping the header at row 0.
        Dim r As Integer = Enumerable.Range(1, f.MsfView.Rows.Count - 1).First(Function(i) Val(f.MsfView.Item(i, "RefNo") & "") = ref)
        f.MsfView.Row = r
        ' The quantity column shows the 20 litres bought.
        Assert.Equal(20D, CDec(Val(f.MsfView.Item(r, "Qty") & "")))
        ' "XX" is the only reply given for Delete. EquipmentCorrectAndDeleteARow shows "XX" being
        ' accepted where "YY" is refused.
        Answer("XX")
        Press(f.MsfView, Keys.Delete)
        ' The purchase's Collection receipt row is flagged as deleted, and no VehicleExpenses row
        ' for this RefNo stays live.
        Assert.Equal("Y", Tran("select de from Collection where RecIss='R' and RefNo=" & ref))
        Assert.Equal(0, CInt(Tran("select count(*) from VehicleExpenses where isnull(de,'')<>'Y' and RefNo=" & ref)))
    End Sub

    ' ---------- FrmDieselIssue ----------

    <Fact>
    Public Sub IssueSavesAndShowsTheStockRegister()
        Forms.MainForm.MnuDieselIssue_Click(Forms.MainForm.MnuDieselIssue, EventArgs.Empty)
        Dim f As FrmDieselIssue = Forms.FrmDieselIssue
        Click(f.CmdAdd)
        Dim ref As Integer = Val(Tran("select max(RefNo) from BControl") & "") + 1
        f.TxtRate.Text = "90"
        ' Only a rate is typed before the line. Unlike the purchase form, the issue form has no
        ' party or bill number here.
        Press(f.TxtRate, Keys.Enter)
        AddLine(f.CboSubProduct, f.TxtPQty, f.TxtHRS, "EXCAVATOR PC31`31", "15", "1300")
        Answer("Yes", "Yes")
        Click(f.CmdSave)
        ' The issue is stored with RecPay 'LI' and RecIss 'I', and a matching 'I' row with 15
        ' pieces goes to InventoryTrans.
        Assert.Equal(15D, CDec(Tran("select Pieces from VehicleExpenses where RecPay='LI' and RecIss='I' and RefNo=" & ref)))
        Assert.Equal(15D, CDec(Tran("select Pieces from InventoryTrans where RecIss='I' and RefNo=" & ref)))
        Click(f.CmdView)
        f.DtpFrDate.Value = Now.Date : f.DtpToDate.Value = Now.Date
        Click(f.Button1)
        ' The expected value totals every live diesel issue (material 24) dated today, so issues
        ' saved by other tests on the same day are included as well.
        Dim issued As Decimal = Tran("select sum(Pieces) from VehicleExpenses where isnull(de,'')<>'Y' and RecIss='I' and MeterialCode=24 and RDate='" & Today() & "'")
        ' The Total row is found by its EquipmentName text rather than assumed to be last.
        Dim total As Integer = Enumerable.Range(1, f.MsfDetails.Rows.Count - 1).First(Function(i) f.MsfDetails.Item(i, "EquipmentName") & "" = "Total")
        Assert.Equal(issued, CDec(Val(f.MsfDetails.Item(total, "Issue") & "")))
    End Sub

    <Fact>
    Public Sub IssueRegisterExport()
        ' Exported is given the details grid of IssueRegister, so the text covers the register
        ' with its Opening and Closing lines.
        Dim text As String = Exported(IssueRegister().MsfDetails)
        Assert.Contains("Opening", text)
        Assert.Contains("Closing", text)
    End Sub

    ''' <summary>The stock register of today, with an issue of 37 litres at 1337 hours to the excavator.</summary>
    Private Function IssueRegister() As FrmDieselIssue
        ' 37 litres at 1337 hours are distinctive numbers, so the print and double-click tests can
        ' find this one row. RefNo 0 keeps it clear of rows tied to a BControl number.
        Tran("insert into VehicleExpenses (SubCode, MeterialCode, RecIss, RDate, CurrFixHrs, Pieces, RefNo) values (31, 24, 'I', '" & Today() & "', 1337, 37, 0)")
        Forms.MainForm.MnuDieselIssue_Click(Forms.MainForm.MnuDieselIssue, EventArgs.Empty)
        Dim f As FrmDieselIssue = Forms.FrmDieselIssue
        Click(f.CmdView)
        f.DtpFrDate.Value = Now.Date : f.DtpToDate.Value = Now.Date
        Click(f.Button1)
        Return f
    End Function

    <Fact>
    Public Sub IssueRegisterPrints()
        Dim f As FrmDieselIssue = IssueRegister()
        ' Ctrl+P on the grid starts the print. "1337" identifies the printout to Printout.
        Dim text As String = Printout(Sub() Press(f.MsfDetails, Keys.Control Or Keys.P), "1337")
        ' Litres print with three decimals and hours with two, 37.000 and 1337.00, separated by
        ' one or more spaces.
        Assert.Matches("EXCAVATOR PC31 +37\.000 +1337\.00", text)
        Assert.Contains("Closing", text)
    End Sub

    <Fact>
    Public Sub IssueLineOpensTheEquipmentReport()
        Dim f As FrmDieselIssue = IssueRegister()
        ' The row with SubCode 31 is selected before the double click, and that selection decides
        ' which equipment the report opens for.
        f.MsfDetails.Row = Enumerable.Range(1, f.MsfDetails.Rows.Count - 1).First(Function(i) Val(f.MsfDetails.Item(i, "SubCode") & "") = 31)
        GetType(Control).GetMethod("OnMouseDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f.MsfDetails, New Object() {New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0)})
        Dim g = Forms.FrmEquipmentsReport.MsfReport
        Assert.Equal("EXCAVATOR PC31", Forms.FrmEquipmentsReport.CboSubProduct.Text)
        Assert.Contains(Enumerable.Range(1, g.Rows.Count - 2), Function(i) Val(g.Item(i, 2) & "") = 1337)
    End Sub

    <Fact>
    Public Sub IssueRefusesNoLitres()
        Forms.MainForm.MnuDieselIssue_Click(Forms.MainForm.MnuDieselIssue, EventArgs.Empty)
        Dim f As FrmDieselIssue = Forms.FrmDieselIssue
        Click(f.CmdAdd)
        ' Saving straight after CmdAdd, with no line typed, must be refused on the litres.
        Click(f.CmdSave)
        Assert.Contains("Invalid LTR", Seen)
    End Sub

    ' ---------- FrmBarrelToEquipMent ----------

    <Fact>
    Public Sub BarrelIssueSaves()
        Forms.MainForm.MnuBarrelToEquipMent_Click(Forms.MainForm.MnuBarrelToEquipMent, EventArgs.Empty)
        Dim f As FrmBarrelToEquipMent = Forms.FrmBarrelToEquipMent
        Click(f.CmdAdd)
        Dim ref As Integer = Val(Tran("select max(RefNo) from BControl") & "") + 1
        ' The party code here has a decimal part, 336.00001, unlike the whole-number codes used
        ' elsewhere.
        f.CmbParty.Text = "DIESEL EXPENSES`336.00001"
        f.TxtRate.Text = "90"
        AddLine(f.CboSubProduct, f.TxtPQty, f.TxtHRS, "EXCAVATOR PC31`31", "25", "1400")
        Answer("Yes")
        Click(f.CmdSave)
        ' The same 25 litres appear twice under one RefNo: as an 'R' row for SubCode 28 and as an
        ' 'I' row for the excavator, SubCode 31, with material 24.
        Assert.Equal(25D, CDec(Tran("select Pieces from VehicleExpenses where RecIss='R' and SubCode=28 and RefNo=" & ref)))
        Assert.Equal(25D, CDec(Tran("select Pieces from VehicleExpenses where RecIss='I' and SubCode=31 and MeterialCode=24 and RefNo=" & ref)))
    End Sub

    <Fact>
    Public Sub BarrelIssueNeedsLitres()
        Forms.MainForm.MnuBarrelToEquipMent_Click(Forms.MainForm.MnuBarrelToEquipMent, EventArgs.Empty)
        Dim f As FrmBarrelToEquipMent = Forms.FrmBarrelToEquipMent
        Click(f.CmdAdd)
        ' As with the issue form, saving with no line is refused on the litres.
        Click(f.CmdSave)
        Assert.Contains("Invalid LTR", Seen)
    End Sub

    <Fact>
    Public Sub BarrelIssueListsTheBranchesOnF1()
        Forms.MainForm.MnuBarrelToEquipMent_Click(Forms.MainForm.MnuBarrelToEquipMent, EventArgs.Empty)
        Dim f As FrmBarrelToEquipMent = Forms.FrmBarrelToEquipMent
        Press(f.CboBranch, Keys.F1)
        ' The branch name is padded with spaces before "`1", and the anchors require the whole
        ' text to match.
        Assert.Matches("^MAIN BRANCH +`1$", f.CboBranch.Text)
    End Sub

    ' ---------- FrmEquipmentsReport and FrmEquipmentReportS ----------

    Private Function OpenEquipment() As FrmEquipmentsReport
        Forms.MainForm.MnuEquipmentsReport_Click(Forms.MainForm.MnuEquipmentsReport, EventArgs.Empty)
        ' This form is returned straight after the menu call, with no CmdAdd step. Unlike
        ' ShiftReport, compcode is left as it is here.
        Return Forms.FrmEquipmentsReport
    End Function

    <Fact>
    Public Sub EquipmentOpeningReadingAndReport()
        Dim f As FrmEquipmentsReport = OpenEquipment()
        f.CboSubProduct.Text = "EXCAVATOR PC31"
        f.TxtHRS.Text = "1500" : f.TxtLtrs.Text = "30"
        ' Saving hours and litres writes one VehicleExpenses row marked 'EQUIPMENT REPORT' with
        ' the typed hours as CurrFixHrs.
        Click(f.cmdSave)
        Assert.Equal(1, CInt(Tran("select count(*) from VehicleExpenses where Remarks='EQUIPMENT REPORT' and CurrFixHrs=1500")))
        f.DtpFrDate.Value = Now.Date.AddDays(-1) : f.DtpToDate.Value = Now.Date
        ' CmdView_Click is called directly with the button as sender instead of through Click.
        f.CmdView_Click(f.CmdView, EventArgs.Empty)
        ' Received rows count negative and every other row positive. The sum is compared with
        ' column 6 of the Total row.
        Dim input As Decimal = Tran("select sum(case when RecIss='R' then -Pieces else Pieces end) from VehicleExpenses where isnull(de,'')<>'Y' and SubCode=31 and MeterialCode=24")
        Dim last As Integer = f.MsfReport.Rows.Count - 1
        Assert.Equal("Total", f.MsfReport.Item(last, 1) & "")
        ' Column 6 of the last row holds that signed litre total.
        Assert.Equal(input, CDec(Val(f.MsfReport.Item(last, 6) & "")))
    End Sub

    <Fact>
    Public Sub EquipmentCorrectAndDeleteARow()
        Dim f As FrmEquipmentsReport = OpenEquipment()
        f.CboSubProduct.Text = "EXCAVATOR PC31"
        f.TxtHRS.Text = "1600" : f.TxtLtrs.Text = "12"
        Click(f.cmdSave)
        ' The largest RNo with 1600 hours is the row just saved. Column 10 of the report holds
        ' RNo.
        Dim rno As Integer = Tran("select max(RNo) from VehicleExpenses where CurrFixHrs=1600")
        f.DtpFrDate.Value = Now.Date : f.DtpToDate.Value = Now.Date
        f.CmdView_Click(f.CmdView, EventArgs.Empty)
        f.MsfReport.Row = Enumerable.Range(1, f.MsfReport.Rows.Count - 1).First(Function(i) Val(f.MsfReport.Item(i, 10) & "") = rno)
        Answer("1610")
        ' E corrects the selected row's closing reading, and the answer 1610 lands in NextFixHrs.
        Press(f.MsfReport, Keys.E)
        Assert.Equal(1610D, CDec(Tran("select NextFixHrs from VehicleExpenses where RNo=" & rno)))
        ' The row is found again by RNo after the correction instead of reusing the earlier row
        ' number.
        f.MsfReport.Row = Enumerable.Range(1, f.MsfReport.Rows.Count - 1).First(Function(i) Val(f.MsfReport.Item(i, 10) & "") = rno)
        Answer("YY")
        Press(f.MsfReport, Keys.Delete)
        ' "YY" is refused, and "XX" on the next Delete marks the row de='Y'.
        Assert.Contains("Invalid Password", Seen)
        Answer("XX")
        Press(f.MsfReport, Keys.Delete)
        Assert.Equal("Y", Tran("select de from VehicleExpenses where RNo=" & rno))
    End Sub

    <Fact>
    Public Sub EquipmentCorrectOpeningHoursAndInputLitres()
        Dim f As FrmEquipmentsReport = OpenEquipment()
        f.CboSubProduct.Text = "EXCAVATOR PC31"
        f.TxtHRS.Text = "1700" : f.TxtLtrs.Text = "12"
        Click(f.cmdSave)
        Dim rno As Integer = Tran("select max(RNo) from VehicleExpenses where CurrFixHrs=1700")
        f.DtpFrDate.Value = Now.Date : f.DtpToDate.Value = Now.Date
        f.CmdView_Click(f.CmdView, EventArgs.Empty)
        f.MsfReport.Row = Enumerable.Range(1, f.MsfReport.Rows.Count - 1).First(Function(i) Val(f.MsfReport.Item(i, 10) & "") = rno)
        Answer("1690")
        ' O corrects the opening reading, and the single answer sets both CurrFixHrs and
        ' RunningHrs to 1690.
        Press(f.MsfReport, Keys.O)
        Assert.Equal(1690D, CDec(Tran("select CurrFixHrs from VehicleExpenses where RNo=" & rno)))
        Assert.Equal(1690D, CDec(Tran("select RunningHrs from VehicleExpenses where RNo=" & rno)))
        f.MsfReport.Row = Enumerable.Range(1, f.MsfReport.Rows.Count - 1).First(Function(i) Val(f.MsfReport.Item(i, 10) & "") = rno)
        ' L asks for "XX" first and then the litres. 25 replaces the 12 saved.
        Answer("XX", "25")
        Press(f.MsfReport, Keys.L)
        Assert.Equal(25D, CDec(Tran("select Pieces from VehicleExpenses where RNo=" & rno)))
    End Sub

    <Fact>
    Public Sub EquipmentReportPrints()
        Dim f As FrmEquipmentsReport = OpenEquipment()
        f.CboSubProduct.Text = "EXCAVATOR PC31"
        f.TxtHRS.Text = "1777" : f.TxtLtrs.Text = "33"
        Click(f.cmdSave)
        f.DtpFrDate.Value = Now.Date : f.DtpToDate.Value = Now.Date
        f.CmdView_Click(f.CmdView, EventArgs.Empty)
        ' The header text, spelling included, identifies this printout. It is built with Today()
        ' because the range is a single day.
        Dim text As String = Printout(Sub() Press(f.MsfReport, Keys.Control Or Keys.P), "EQUIPTMENTS REPORT EXCAVATOR PC31 FROM " & Today())
        Assert.Contains("1777", text)
        Assert.Contains("Total", text)
    End Sub

    <Fact>
    Public Sub EquipmentReportExport()
        Dim f As FrmEquipmentsReport = OpenEquipment()
        f.CboSubProduct.Text = "EXCAVATOR PC31"
        f.DtpFrDate.Value = Now.Date.AddDays(-30) : f.DtpToDate.Value = Now.Date
        f.CmdView_Click(f.CmdView, EventArgs.Empty)
        Dim text As String = Exported(f.MsfReport)
        ' The export carries the AVG/LPH column heading and the Total row.
        Assert.Contains("AVG/LPH", text)
        Assert.Contains("Total", text)
    End Sub

    <Fact>
    Public Sub EquipmentOpeningNeedsHours()
        Dim f As FrmEquipmentsReport = OpenEquipment()
        f.CboSubProduct.Text = "EXCAVATOR PC31"
        f.TxtHRS.Text = ""
        ' Saving with empty hours is refused with the hours message.
        Click(f.cmdSave)
        Assert.Contains("Invalid Hours", Seen)
    End Sub

    ''' <summary>An SRR company's shift report (FrmEquipmentReportS) of today for one issue of 40 litres, 2000 to 2008 hours (or close) at 09:00, diesel at 95.</summary>
    Private Sub ShiftReport(ByVal test As Action(Of FrmEquipmentReportS), Optional ByVal close As String = "2008")
        ' close is joined into the SQL unquoted, so it must be numeric text such as "2008" or
        ' "2005.5". The row runs from 2000 hours to that value at 09:00.
        Tran("insert into VehicleExpenses (SubCode, MeterialCode, RecIss, RDate, CurrFixHrs, NextFixHrs, Pieces, uptime, RefNo) values (31, 24, 'I', '" & Today() & "', 2000, " & close & ", 40, '09:00:00', 0)")
        ' A DIESEL rate of 95 for today, in group 950, feeds the Diesel Rate column.
        Main("insert into DOPRateMaster (IDate, DOP, Rate, RateGroup) values ('" & Today() & "', 'DIESEL', 95, 950)")
        Dim saved As String = compcode
        ' Under compcode SRR80 the Equipments Report menu item is expected to open
        ' FrmEquipmentReportS, the form taken next.
        compcode = "SRR80"
        Try
            Forms.MainForm.MnuEquipmentsReport_Click(Forms.MainForm.MnuEquipmentsReport, EventArgs.Empty)
            Dim f As FrmEquipmentReportS = Forms.FrmEquipmentReportS
            f.CboSubProduct.Text = "EXCAVATOR PC31"
            f.DtpFrDate.Value = Now.Date : f.DtpToDate.Value = Now.Date
            f.CmdView_Click(f.CmdView, EventArgs.Empty)
            ' The check runs inside Try, so compcode is restored even when one of its asserts
            ' throws.
            test(f)
        Finally
            compcode = saved
        End Try
    End Sub

    <Fact>
    Public Sub EquipmentShiftReportForTheSRRCompanies()
        ShiftReport(Sub(f)
                        Dim g = f.MsfReport
                        ' Range(2, Count - 2) starts at row 2, past two header rows. Today's row
                        ' is found by the date text in column 1.
                        Dim r As Integer = Enumerable.Range(2, g.Rows.Count - 2).First(Function(i) g.Item(i, 1) & "" = Today())
                        ' 2008 − 2000 gives 8 hours in column 4, and column 10 carries the day's
                        ' rate of 95.
                        Assert.Equal({2000.0, 2008.0, 8.0, 95.0}, {Val(g.Item(r, 2) & ""), Val(g.Item(r, 3) & ""), Val(g.Item(r, 4) & ""), Val(g.Item(r, 10) & "")})
                    End Sub)
    End Sub

    <Fact>
    Public Sub EquipmentShiftReportCostsHoursAndMinutes()
        ' 2000 to 2005.5 hours shows as 5.30 (5 h 30 min); the day's cost is 95 x AVG 10 = 950 an hour x 5.5 hours.
        ShiftReport(Sub(f)
                        Dim g = f.MsfReport
                        Dim r As Integer = Enumerable.Range(2, g.Rows.Count - 2).First(Function(i) g.Item(i, 1) & "" = Today())
                        ' Columns 4 and 8 hold the hours in hours.minutes form. Column 11 holds
                        ' the cost per hour, and column 12 holds that cost times 5.5 hours.
                        Assert.Equal({5.3, 5.3, 950.0, 5225.0}, {Val(g.Item(r, 4) & ""), Val(g.Item(r, 8) & ""), Val(g.Item(r, 11) & ""), Val(g.Item(r, 12) & "")})
                    End Sub, "2005.5")
    End Sub

    <Fact>
    Public Sub EquipmentShiftReportCorrectsTheRowsOwnReading()
        ShiftReport(Sub(f)
                        Dim g = f.MsfReport
                        ' The row's RNo is read before the corrections, so both can be checked on
                        ' that same row.
                        Dim rno As Integer = Tran("select max(Rno) from VehicleExpenses where SubCode=31 and CurrFixHrs=2000")
                        g.Row = Enumerable.Range(2, g.Rows.Count - 2).First(Function(i) g.Item(i, 1) & "" = Today())
                        Answer("2010")
                        Press(g, Keys.E)
                        g.Row = Enumerable.Range(2, g.Rows.Count - 2).First(Function(i) g.Item(i, 1) & "" = Today())
                        Answer("1990")
                        ' The row is found again before O. The opening reading becomes 1990, and
                        ' the earlier 2010 stays as the closing reading.
                        Press(g, Keys.O)
                        Assert.Equal({2010D, 1990D}, {CDec(Tran("select NextFixHrs from VehicleExpenses where Rno=" & rno)), CDec(Tran("select CurrFixHrs from VehicleExpenses where Rno=" & rno))})
                        ' Only one row has either value, so the corrections changed the inserted
                        ' row and added none.
                        Assert.Equal(1, CInt(Tran("select count(*) from VehicleExpenses where NextFixHrs=2010 or CurrFixHrs=1990")))
                    End Sub)
    End Sub

    <Fact>
    Public Sub EquipmentShiftReportPrints()
        ShiftReport(Sub(f)
                        Dim text As String = Printout(Sub() Press(f.MsfReport, Keys.Control Or Keys.P), "EQUIPTMENTS REPORT EXCAVATOR PC31 FROM " & Today())
                        Assert.Contains("Night", text)
                        ' The printed line shows today, 2000, 2008 and 8, with the hours printed
                        ' without decimals.
                        Assert.Matches(Today() & " +2000 +2008 +8 ", text)
                    End Sub)
    End Sub

    <Fact>
    Public Sub EquipmentShiftReportExport()
        ShiftReport(Sub(f)
                        Dim text As String = Exported(f.MsfReport)
                        ' The export carries the Diesel Rate heading and the 2008 closing reading.
                        Assert.Contains("Diesel Rate", text)
                        Assert.Contains("2008", text)
                    End Sub)
    End Sub

    ' ---------- FrmDieselReport and FrmExplosiveReport ----------

    <Fact>
    Public Sub DieselStockReport()
        ' 500 litres are received five days back and 120 issued today, both for SubCode 24.
        Tran("insert into InventoryTrans (SubCode, RecIss, Pieces, TranDate) values (24, 'R', 500, '" & Now.AddDays(-5).ToString("dd/MMM/yyyy") & "')")
        Tran("insert into InventoryTrans (SubCode, RecIss, Pieces, TranDate) values (24, 'I', 120, '" & Today() & "')")
        Forms.MainForm.MnuDieselReport_Click(Forms.MainForm.MnuDieselReport, EventArgs.Empty)
        Dim f As FrmDieselReport = Forms.FrmDieselReport
        f.DtpFrDate.Value = Now.Date : f.DtpToDate.Value = Now.Date
        Click(f.cmdView)
        ' From these two rows alone, the 500 counts in both opening and closing, and the 120 only
        ' in closing. Closing is therefore 120 below opening.
        Dim open As Decimal = Tran("select sum(case when RecIss='R' then Pieces else -Pieces end) from InventoryTrans where isnull(de,'')<>'Y' and SubCode=24 and TranDate<'" & Today() & "'")
        Dim close As Decimal = Tran("select sum(case when RecIss='R' then Pieces else -Pieces end) from InventoryTrans where isnull(de,'')<>'Y' and SubCode=24 and TranDate<='" & Today() & "'")
        Dim g = f.MsfReport
        ' The row of SubCode 24 (the code the report forces): the diesel
        Dim r As Integer = Enumerable.Range(1, g.Rows.Count - 1).First(Function(i) Val(g.Item(i, "SubCode") & "") = 24)
        Assert.Equal("DIESEL", g.Item(r, "Meterial") & "")
        ' The columns are read by name, and Val of the text makes an empty cell count as 0.
        Assert.Equal(open, CDec(Val(g.Item(r, "Opening Stock") & "")))
        Assert.Equal(close, CDec(Val(g.Item(r, "Closing Stock") & "")))
        Assert.Contains(g.Item(r, "Meterial") & "", Exported(g))
    End Sub

    <Fact>
    Public Sub ExplosiveStockReport()
        ' One receipt of 50 and one issue of 20 for SubCode 12, both dated today. The report is
        ' expected to list them under GELATIN.
        Tran("insert into InventoryTrans (SubCode, RecIss, Pieces, TranDate, CusCode, RefNo, BillNo, RecIssNo, Branch) values (12, 'R', 50, '" & Today() & "', 101, 1, 'E1', 1, 1)")
        Tran("insert into InventoryTrans (SubCode, RecIss, Pieces, TranDate, CusCode, RefNo, BillNo, RecIssNo, Branch) values (12, 'I', 20, '" & Today() & "', 101, 2, 'E2', 2, 1)")
        Forms.MainForm.MnuExplosiveReport_Click(Forms.MainForm.MnuExplosiveReport, EventArgs.Empty)
        Dim f As FrmExplosiveReport = Forms.FrmExplosiveReport
        f.DtpFrDate.Value = Now.Date : f.DtpToDate.Value = Now.Date
        Click(f.cmdView)
        Dim g = f.MsfReport
        Dim r As Integer = Enumerable.Range(1, g.Rows.Count - 1).First(Function(i) g.Item(i, "Meterial") & "" = "GELATIN")
        Assert.Equal(50D, CDec(Val(g.Item(r, "Purchase") & "")))
        Assert.Equal(20D, CDec(Val(g.Item(r, "Issue") & "")))
        Assert.Contains("GELATIN", Exported(g))
    End Sub

    <Fact>
    Public Sub DieselStockReportPrints()
        Tran("insert into InventoryTrans (SubCode, RecIss, Pieces, TranDate) values (24, 'R', 4321, '" & Today() & "')")
        Tran("insert into InventoryTrans (SubCode, RecIss, Pieces, TranDate) values (24, 'I', 1234, '" & Today() & "')")
        Forms.MainForm.MnuDieselReport_Click(Forms.MainForm.MnuDieselReport, EventArgs.Empty)
        Dim f As FrmDieselReport = Forms.FrmDieselReport
        f.DtpFrDate.Value = Now.Date : f.DtpToDate.Value = Now.Date
        Click(f.cmdView)
        Dim text As String = Printout(Sub() Press(f.MsfReport, Keys.Control Or Keys.P), "FROM " & Today() & " TO " & Today())
        Assert.Contains("DIESEL REPORT", text)
        ' The purchase prints with three decimals and the issue without: 4321.000 and 1234.
        Assert.Matches("4321\.000 +1234 ", text)
    End Sub

    <Fact>
    Public Sub ExplosiveStockReportPrints()
        Tran("insert into InventoryTrans (SubCode, RecIss, Pieces, TranDate, CusCode, RefNo, BillNo, RecIssNo, Branch) values (12, 'R', 765, '" & Today() & "', 101, 1, 'E1', 1, 1)")
        Tran("insert into InventoryTrans (SubCode, RecIss, Pieces, TranDate, CusCode, RefNo, BillNo, RecIssNo, Branch) values (12, 'I', 321, '" & Today() & "', 101, 2, 'E2', 2, 1)")
        Forms.MainForm.MnuExplosiveReport_Click(Forms.MainForm.MnuExplosiveReport, EventArgs.Empty)
        Dim f As FrmExplosiveReport = Forms.FrmExplosiveReport
        f.DtpFrDate.Value = Now.Date : f.DtpToDate.Value = Now.Date
        Click(f.cmdView)
        Dim text As String = Printout(Sub() Press(f.MsfReport, Keys.Control Or Keys.P), "GELATIN")
        ' On the GELATIN line, 765 is printed with three decimals and 321 without.
        Assert.Matches("GELATIN .*765\.000 +321 ", text)
    End Sub
End Class
