Imports System.Reflection

''' <summary>
''' Travels booking and slip, vehicle log book (and the load book it opens), vehicle mileage and
''' maintenance reminders, opened from MainForm's menu and driven by keys and clicks.
''' </summary>
Public Class TravelsFormsTests
    Implements IDisposable

    Public Sub New()
        Login()
        ' Login fills only the from and to date pickers; the server date picker is set here to the
        ' clock before the menu's forms are opened.
        App.MainForm.DtpServerDate.Value = Now
        App.MainForm.Show()
    End Sub

    ''' <summary>Each test closes the group's forms it opened, as a user closes them, so the next test opens them anew.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' These are the forms this class opens. FrmPartyMarketting is among them because the
        ' booking form's New button opens it. Start would close these anyway before the next test;
        ' closing them here also covers the last test of the run.
        Dim mine() As Type = {GetType(FrmTravelsOrder), GetType(FrmTravelsSlip), GetType(FrmVehicleLogBook), GetType(FrmLoadBook),
                              GetType(FrmVehicleMilage), GetType(FrmVehicleRemainder), GetType(FrmPartyMarketting)}
        ' ToList takes a snapshot first, because closing a form removes it from OpenForms and
        ' would break the enumeration.
        For Each f As Form In System.Windows.Forms.Application.OpenForms.Cast(Of Form).ToList
            ' The match is on the exact type, so a form of a derived type would stay open.
            If mine.Contains(f.GetType) Then f.Close()
        Next
    End Sub

    ''' <summary>The program's forms (its My.Forms default instances).</summary>
    Private Shared ReadOnly Property App As ALNOZA.My.MyProject.MyForms
        Get
            ' My.Forms hands out one default instance per form and makes a new one once the old
            ' one is disposed. That is why closing the forms in Dispose gives the next test new
            ' forms.
            Return ALNOZA.My.MyProject.Forms
        End Get
    End Property

    ''' <summary>The node's cash counter picked and Enter pressed (the seed may hold more than one counter for the node).</summary>
    Private Shared Sub PickCounter(ByVal cbo As ComboBox)
        ' PickNamed sets the text to the first item that starts with the name and throws, listing
        ' the items, when none does. Enter then goes through the combo's own OnKeyDown, as a
        ' keyboard Enter would.
        PickNamed(cbo, "COUNTER 1")
        Press(cbo, Keys.Enter)
    End Sub

    ' ---------- FrmTravelsOrder ----------

    Private Function OpenOrder() As FrmTravelsOrder
        ' The menu's Click handler is called directly with the menu item as sender, which opens
        ' the form and makes it the default instance returned below.
        App.MainForm.MnuTravelsOrder_Click(App.MainForm.MnuTravelsOrder, EventArgs.Empty)
        ' The counter is picked with Enter straight after opening, before any other field is
        ' typed.
        PickCounter(App.FrmTravelsOrder.CboCashCounter)
        Return App.FrmTravelsOrder
    End Function

    ''' <summary>A booking typed in up to the balance: vehicle, party, driver, scheme, AC rate picked from the rate list (Enter, or
    ''' the keys given), dates, advance.</summary>
    Private Sub TypeBooking(ByVal f As FrmTravelsOrder, ByVal start As Date, Optional ByVal party As String = "RAVI KUMAR", Optional ByVal rateKeys() As Keys = Nothing)
        ' Each field is filled and then given Enter, so each field's key handler runs in the order
        ' a user moves through the form. Setting Text alone raises no KeyDown.
        PickNamed(f.CboProduct, "INNOVA")
        Press(f.CboProduct, Keys.Enter)
        PickNamed(f.CboSubProduct, "TN01AB1111")
        PickNamed(f.CmbParty, party)
        Press(f.CmbParty, Keys.Enter)
        ' F1 comes before the pick. PickNamed finds only items already in the combo and throws
        ' otherwise.
        Press(f.CboDriver, Keys.F1)
        PickNamed(f.CboDriver, "SELVAM")
        Press(f.CboDriver, Keys.Enter)
        PickNamed(f.CboScheme, "LOCAL")
        ' Enter on the AC combo lists, in DataSearch, the rates for the picked vehicle, scheme and
        ' AC choice.
        f.CboAcNonAc.Text = "YES"
        Press(f.CboAcNonAc, Keys.Enter)
        ' The first rate row is made current before the keys, so a single Enter takes row 0. The
        ' keys {Down, Up, Enter} instead step onto the grid's new-row line and back before taking
        ' it.
        f.DataSearch.CurrentCell = f.DataSearch.Item(0, 0)
        ' The two-argument If returns rateKeys unless it is Nothing, so when the Optional is left
        ' out this is one Enter.
        Press(f.DataSearch, If(rateKeys, {Keys.Enter}))
        f.CboStartPlace.Text = "CHENNAI" : f.CboEndPlace.Text = "VELLORE"
        ' The value is set first so that the date's Enter handler reads it. The end is ten hours
        ' later, so a 06:00 start ends at 16:00.
        f.DtpStartDate.Value = start : Press(f.DtpStartDate, Keys.Enter)
        f.DtpEndDate.Value = start.AddHours(10) : Press(f.DtpEndDate, Keys.Enter)
        Press(f.TxtHaltAmt, Keys.Enter)
        ' With a total of 2400, an advance of 500 leaves a balance of 2400 − 500 = 1900, which the
        ' first booking test checks.
        f.TxtAdvance.Text = "500" : Press(f.TxtAdvance, Keys.Enter)
    End Sub

    <Fact>
    Public Sub OrderBooksVehicleWithAdvanceAndSms()
        Dim f As FrmTravelsOrder = OpenOrder()
        ' The count is read before typing, so the later assert checks for exactly one added row
        ' whatever number of bookings the seed holds.
        Dim before As Integer = CInt(Tran("select count(*) from TravelsOrder"))
        TypeBooking(f, New Date(2027, 1, 5, 6, 0, 0))
        ' The balance is the total of 2400 less the 500 advance, shown with two decimals.
        Assert.Equal("1900.00", f.TxtBalance.Text)
        ' Dialogs' timer clicks these captions on the next modal boxes in order. Here the save
        ' question gets Yes and the print question gets No.
        Answer("Yes", "No")
        ' Enter on the balance is what saves. The boxes it opens are answered by the timer, which
        ' ticks inside their modal loops.
        Press(f.TxtBalance, Keys.Enter)
        ' The vehicle's sub code and the start date select this test's booking among the seeded
        ' ones.
        Dim no As String = Tran("select max(OrderNo) from TravelsOrder where SubCode=41 and StartDate='05/Jan/2027'")
        ' Order numbers read OR, then digits, then a dash, like the seeded OR1-A1.
        Assert.Matches("^OR\d+-", no)
        Assert.Equal(before + 1, CInt(Tran("select count(*) from TravelsOrder")))
        Assert.Equal(2400.0, CDbl(Tran("select Total from TravelsOrder where OrderNo='" & no & "'")))
        Assert.Equal("Y", Tran("select AcNonAc from TravelsOrder where OrderNo='" & no & "'"))
        ' The advance of 500 leaves two Collection rows under the order's number.
        Assert.Equal(2, CInt(Tran("select count(*) from Collection where BillNo='" & no & "' and EntryPoint='TravelsBooking' and Amount=500")))
        ' The advance is kept as a receipt (R) in OutStanding against customer code 1, the default
        ' party's code also used by the slip tests.
        Assert.Equal(500.0, CDbl(Tran("select Amount from OutStanding where OrderNo='" & no & "' and RecIss='R' and CusCode=1")))
        ' The test expects two unsent SMS rows that name the order.
        Assert.Equal(2, CInt(Main("select count(*) from SMSTable where Send='N' and Message like '%" & no & "%'")))
    End Sub

    <Fact>
    Public Sub OrderWithoutVehicleNameIsSavedWithItsSms()
        Dim f As FrmTravelsOrder = OpenOrder()
        TypeBooking(f, New Date(2027, 1, 6, 6, 0, 0))
        ' The vehicle is cleared after the booking was typed, so the rate, dates and other fields
        ' taken from it stay.
        f.CboProduct.Text = "" : f.CboSubProduct.Text = "" ' no vehicle named; the driver and the party have 10-digit mobiles
        Answer("Yes", "No")
        Press(f.TxtBalance, Keys.Enter)
        ' With & "", a NULL max reads as an empty string, so the next assert fails plainly instead
        ' of raising a cast error.
        Dim no As String = Tran("select max(OrderNo) from TravelsOrder where ProCode=0 and StartDate='06/Jan/2027'") & ""
        Assert.NotEqual("", no)
        Assert.Equal(2, CInt(Main("select count(*) from SMSTable where Send='N' and Message like '%" & no & "%'")))
    End Sub

    <Fact>
    Public Sub OrderReceiptPrints40Columns()
        Dim f As FrmTravelsOrder = OpenOrder()
        TypeBooking(f, New Date(2027, 1, 8, 6, 0, 0))
        ' SKCurDir is Session.Folder, which lives for the whole run. The file is deleted first so
        ' that a receipt left by an earlier test cannot satisfy the reads below.
        Dim file As String = Path.Combine(SKCurDir, "SupTravels.txt")
        If IO.File.Exists(file) Then IO.File.Delete(file)
        ' The three answers are Yes to save, Yes to print and Yes to 40 columns; the 80-column
        ' tests answer No to the last.
        Answer("Yes", "Yes", "Yes")
        Press(f.TxtBalance, Keys.Enter)
        Dim no As String = Tran("select max(OrderNo) from TravelsOrder where SubCode=41 and StartDate='08/Jan/2027'")
        Dim text As String = IO.File.ReadAllText(file)
        Assert.Contains(no, text)
        Assert.Contains("RAVI KUMAR", text)
        ' Five spaces before and two after place the time in the 40-column layout.
        Assert.Contains(Space(5) & Format(CDate(Tran("select uptime from TravelsOrder where OrderNo='" & no & "'")), "HH:mm") & Space(2), text) ' the entry time
    End Sub

    <Fact>
    Public Sub OrderReceiptPrints80Columns()
        Dim f As FrmTravelsOrder = OpenOrder()
        TypeBooking(f, New Date(2027, 1, 8, 6, 0, 0))
        ' The PDFs already present are noted, so PdfText reads only files that come after. Other
        ' runs print into the same ~/PDF folder.
        Dim before As HashSet(Of String) = Pdfs()
        Answer("Yes", "Yes", "No") ' save, print, 80 columns ([N]); the print dialog then gets its first button
        Press(f.TxtBalance, Keys.Enter)
        Dim no As String = Tran("select max(OrderNo) from TravelsOrder where SubCode=41 and StartDate='08/Jan/2027'")
        ' The bill number the receipt prints is the saved order's RecIssNo.
        Dim billNo As Integer = CInt(Tran("select RecIssNo from TravelsOrder where OrderNo='" & no & "'"))
        ' the page printer's receipt (its heading gives the contact number, which the 40-column text has not)
        Dim text As String = PdfText(before, "Contact No : ", "Billno: " & billNo, "OrdNo: " & no, "RAVI KUMAR")
        Assert.Contains("RAVI KUMAR", text)
        ' In the pattern, " +" allows any number of spaces that pdftotext's layout mode puts
        ' between the label and the amount.
        Assert.Matches("Total Amount +2400", text) ' the amounts' column (x=600) on the page
        ' Only HH:mm is matched here, since the page's spacing comes from pdftotext rather than
        ' from a fixed-width file.
        Assert.Contains(Format(CDate(Tran("select uptime from TravelsOrder where OrderNo='" & no & "'")), "HH:mm"), text) ' the entry time
    End Sub

    <Fact>
    Public Sub OrderRefusesBookedStartDate()
        ' The seed books this vehicle on 20 Dec 2026 from 6:00 AM to 8:00 PM, as the free-time
        ' export shows, so a 10:00 start that day falls inside that booking.
        Dim f As FrmTravelsOrder = OpenOrder()
        PickNamed(f.CboProduct, "INNOVA")
        Press(f.CboProduct, Keys.Enter)
        PickNamed(f.CboSubProduct, "TN01AB1111")
        f.DtpStartDate.Value = New Date(2026, 12, 20, 10, 0, 0)
        Press(f.DtpStartDate, Keys.Enter)
        ' The expected message keeps the double space as the form writes it.
        Assert.Contains("This Date Already Booked  Kindly Check", Dialogs.Seen)
    End Sub

    <Fact>
    Public Sub OrderWithoutSchemeIsNotSaved()
        Dim f As FrmTravelsOrder = OpenOrder()
        ' No answer is queued here, so any box gets its first visible button (CmdYes on
        ' FrmMsgBox). The refusal must come from the scheme check alone.
        Dim before As Integer = CInt(Tran("select count(*) from TravelsOrder"))
        f.CboScheme.Text = ""
        Press(f.TxtBalance, Keys.Enter)
        Assert.Contains("Invalid Scheme", Dialogs.Seen)
        Assert.Equal(before, CInt(Tran("select count(*) from TravelsOrder")))
    End Sub

    <Fact>
    Public Sub OrderFreeTimeGridListsBookings()
        Dim f As FrmTravelsOrder = OpenOrder()
        ' F1 lists the vehicles so the pick can find one. The order date then sets the day from
        ' which F3 lists free time into Msf.
        Press(f.CboSubProduct, Keys.F1)
        PickNamed(f.CboSubProduct, "TN01AB1111")
        f.DtpOrderDate.Value = New Date(2026, 12, 1)
        Press(f.CboSubProduct, Keys.F3)
        Assert.True(f.Msf.Visible)
        Assert.True(f.Msf.Rows.Count > 1)
        ' Row 0 is the heading; the first free slot runs up to the seeded booking on 20 Dec 2026.
        Assert.StartsWith("20/12/2026", f.Msf.Item(1, 1) & "")
    End Sub

    ''' <summary>
    ''' These are the steps of OrderFreeTimeGridListsBookings, shared by the export and print tests.
    ''' </summary>
    Private Function OpenFreeTime() As FrmTravelsOrder
        Dim f As FrmTravelsOrder = OpenOrder()
        Press(f.CboSubProduct, Keys.F1)
        PickNamed(f.CboSubProduct, "TN01AB1111")
        f.DtpOrderDate.Value = New Date(2026, 12, 1)
        Press(f.CboSubProduct, Keys.F3)
        Return f
    End Function

    <Fact>
    Public Sub OrderFreeTimeExportsToExcel()
        Dim f As FrmTravelsOrder = OpenFreeTime()
        ' Exported presses F4 on the grid, types a new .xls name under the program folder into the
        ' save box and returns that file's text. It also fails if an "InValid File" box was seen.
        Dim text As String = Exported(f.Msf)
        Assert.Contains("Worksheet ss:Name=""TN01AB1111 Free Time Report", text) ' the sheet name, cut to Excel's 31 characters
        Assert.Contains(">20/12/2026 6:00AM<", text) ' free until the seeded booking starts, and again from its end
        Assert.Contains(">20/12/2026 8:00PM<", text)
    End Sub

    <Fact>
    Public Sub OrderFreeTimePrintsToThePdfPrinter()
        Dim f As FrmTravelsOrder = OpenFreeTime()
        ' Printout answers OK on the page setup and print boxes, presses the preview's first
        ' toolbar button and closes the preview. With no patterns, any new PDF within 30 s gives
        ' text, so NotNull means one was printed.
        Assert.NotNull(Printout(Sub() Press(f.Msf, Keys.Control Or Keys.P)))
    End Sub

    <Fact>
    Public Sub OrderViewListsBookingsAndEscCloses()
        Dim f As FrmTravelsOrder = OpenOrder()
        ' View opens the frame with its own type, AC and date fields. cmdViewE then lists the
        ' bookings for those fields into DataProduct.
        Click(f.CmdView)
        f.CboType.Text = "Order" : f.CboAcNonAcE.Text = "YES" ' the view opens on NO (non-AC); the seeded booking is AC
        f.DtpFrDate.Value = New Date(2026, 12, 1) : f.DtpToDate.Value = New Date(2026, 12, 1)
        Click(f.cmdViewE)
        ' The seeded booking on 1 Dec 2026 carries number OR1-A1 and an advance of 500.
        Assert.Equal("OR1-A1", f.DataProduct.Item("OrderNo", 0).Value & "")
        Assert.Equal(500.0, CDbl(f.DataProduct.Item("ADVANCE", 0).Value))
        ' Inked draws the grid to a bitmap and looks inside the cell for pixels darker than 0.25
        ' brightness, so the number must be painted on screen and not only held in the data.
        Assert.True(Inked(f.DataProduct, 0, "OrderNo"))
        ' Escape on the grid hides the view frame again.
        Press(f.DataProduct, Keys.Escape)
        Assert.False(f.FrameView.Visible)
    End Sub

    <Fact>
    Public Sub OrderBooksAPartyAddedThroughNew()
        Dim f As FrmTravelsOrder = OpenOrder()
        ' New opens the party form over the booking form; its save below adds a Customer row in
        ' the masters' database.
        Click(f.cmdNewAddress)
        Dim p As FrmPartyMarketting = App.FrmPartyMarketting
        Assert.True(p.Visible)
        p.TxtName.Text = "ANAND TOURS" : p.TxtCellNo.Text = "9800000777" : p.CboArea.Text = "ANNA NAGAR"
        ' Pick matches the code after the backtick of each item exactly, after trimming, and
        ' throws when no item has it.
        Pick(p.cboAgent, "505") : Pick(p.CboAreaMaster, "R1") : p.TxtRouteNo.Text = "R1"
        ' The one Yes answers the party form's save question.
        Answer("Yes")
        Click(p.CmdSave)
        Dim code As Object = Main("select CusCode from Customer where CusName='ANAND TOURS'")
        ' F1 lists the parties again, so that the new party is in the combo when TypeBooking picks
        ' it by name.
        Press(f.CmbParty, Keys.F1)
        TypeBooking(f, New Date(2027, 1, 6, 6, 0, 0), "ANAND TOURS")
        Answer("Yes", "No")
        Press(f.TxtBalance, Keys.Enter)
        ' The booking is found by the new party's CusCode, read from Customer after its save.
        Assert.Equal(1, CInt(Tran("select count(*) from TravelsOrder where CusCode=" & code & " and StartDate='06/Jan/2027'")))
    End Sub

    <Fact>
    Public Sub OrderRateRowFillsStartAndEndPlaces()
        Dim f As FrmTravelsOrder = OpenOrder()
        PickNamed(f.CboProduct, "INNOVA")
        Press(f.CboProduct, Keys.Enter)
        PickNamed(f.CboScheme, "LOCAL")
        f.CboAcNonAc.Text = "YES"
        Press(f.CboAcNonAc, Keys.Enter, Keys.Enter) ' listed again, the rates come back on their first row, previewed
        ' Both places come from the rate row that the second Enter previewed.
        Assert.Equal("CHENNAI", f.CboStartPlace.Text)
        Assert.Equal("VELLORE", f.CboEndPlace.Text)
    End Sub

    <Fact>
    Public Sub OrderSecondBookingTakesItsRate()
        Dim f As FrmTravelsOrder = OpenOrder()
        ' The first booking moves onto the rate grid's new-row line and back before taking the
        ' rate, and must still save rate code 1.
        TypeBooking(f, New Date(2027, 1, 9, 6, 0, 0), "RAVI KUMAR", {Keys.Down, Keys.Up, Keys.Enter}) ' onto the new-row line and back
        Answer("Yes", "No")
        Press(f.TxtBalance, Keys.Enter)
        Assert.Equal(1, CInt(Tran("select count(*) from TravelsOrder where CusCode=1 and StartDate='09/Jan/2027' and RateCode=1")))
        ' The second booking is typed into the same open form with another party; the rate list is
        ' bound again for it.
        TypeBooking(f, New Date(2027, 1, 10, 6, 0, 0), "SIVA STORES")
        ' Checked before saving: the rate's amount of 2000 is taken again on the second booking.
        Assert.Equal(2000.0, Val(f.TxtAmount.Text))
        Answer("Yes", "No")
        Press(f.TxtBalance, Keys.Enter)
        ' The test expects the second party's code, 6702, with the same rate code.
        Assert.Equal(1, CInt(Tran("select count(*) from TravelsOrder where CusCode=6702 and StartDate='10/Jan/2027' and RateCode=1")))
    End Sub

    <Fact>
    Public Sub OrderReceipt80ColumnsSeparatesPhoneAndCell()
        Dim f As FrmTravelsOrder = OpenOrder()
        TypeBooking(f, New Date(2027, 1, 8, 6, 0, 0))
        Dim before As HashSet(Of String) = Pdfs()
        Answer("Yes", "Yes", "No") ' save, print, 80 columns
        Press(f.TxtBalance, Keys.Enter)
        Dim no As String = Tran("select max(OrderNo) from TravelsOrder where SubCode=41 and StartDate='08/Jan/2027'")
        ' The patterns pick this order's receipt out of ~/PDF, which other runs share.
        Dim text As String = PdfText(before, "Contact No : ", "OrdNo: " & no, "RAVI KUMAR")
        Assert.Contains("0442222333, 9876543210", text) ' the party's phone and cell, kept apart
    End Sub

    <Fact>
    Public Sub OrderReceiptPrintsALongCompanyName()
        Dim f As FrmTravelsOrder = OpenOrder()
        TypeBooking(f, New Date(2027, 1, 8, 6, 0, 0))
        ' COM is the global that the receipt prints as the company name.
        COM = "SRI VENKATESWARA TOURS AND TRAVELS PVT LTD" ' wider than the 36 columns the name is centred in
        Dim file As String = Path.Combine(SKCurDir, "SupTravels.txt")
        If IO.File.Exists(file) Then IO.File.Delete(file)
        Answer("Yes", "Yes", "Yes") ' save, print, 40 columns
        Press(f.TxtBalance, Keys.Enter)
        ' The whole name is printed, not cut to the width it is centred in.
        Assert.Contains("SRI VENKATESWARA TOURS AND TRAVELS PVT LTD", IO.File.ReadAllText(file))
    End Sub

    <Fact>
    Public Sub OrderFreeTimeAfterAMidnightBookingStartsAtItsEnd()
        Dim f As FrmTravelsOrder = OpenOrder()
        ' A start at midnight with TypeBooking's ten hours gives an end of 00:00 + 10 h = 10:00 AM
        ' on 15 Feb 2027.
        TypeBooking(f, New Date(2027, 2, 15, 0, 0, 0))
        Answer("Yes", "No")
        Press(f.TxtBalance, Keys.Enter)
        f.DtpOrderDate.Value = New Date(2027, 2, 15)
        ' F1 lists the vehicles. Picking one lists its free time at once, and F3 afterwards must
        ' give the same first slot.
        Press(f.CboSubProduct, Keys.F1)
        PickNamed(f.CboSubProduct, "TN01AB1111") ' the vehicle picked: its free time listed
        ' Row 1, column 0 is the first free slot, which begins at the booking's end.
        Assert.Equal("15/02/2027 10:00AM", f.Msf.Item(1, 0) & "") ' no empty slot up to the midnight start
        Press(f.CboSubProduct, Keys.F3)
        Assert.Equal("15/02/2027 10:00AM", f.Msf.Item(1, 0) & "")
    End Sub

    ' ---------- FrmTravelsSlip ----------

    Private Function OpenSlip() As FrmTravelsSlip
        ' These are the same steps as OpenOrder, on the slip form and its own counter combo.
        App.MainForm.MnuTravelsSlip_Click(App.MainForm.MnuTravelsSlip, EventArgs.Empty)
        PickCounter(App.FrmTravelsSlip.CboCashCounter)
        Return App.FrmTravelsSlip
    End Function

    Private Function OpenSlipWithOrder() As FrmTravelsSlip
        Dim f As FrmTravelsSlip = OpenSlip()
        ' F1 lists the orders. The number is then typed, and Enter loads that order into the slip.
        Press(f.CboOrderNo, Keys.F1)
        f.CboOrderNo.Text = "OR1-A1"
        Press(f.CboOrderNo, Keys.Enter)
        Return f
    End Function

    <Fact>
    Public Sub SlipLoadsUndeliveredOrder()
        Dim f As FrmTravelsSlip = OpenSlipWithOrder()
        ' Party items read "Name`Code", so only the start of the text is checked.
        Assert.StartsWith("RAVI KUMAR", f.CmbParty.Text)
        ' The driver combo keeps its code, 5, after the backtick.
        Assert.Equal("SELVAM`5", f.CboDriver.Text)
        Assert.Equal("CHENNAI", f.CboStartPlace.Text)
        ' The advance is at least the seeded booking's 500, as the view shows.
        Assert.True(Val(f.TxtAdvance.Text) >= 500)
    End Sub

    <Fact>
    Public Sub SlipRateRowFillsStartAndEndPlaces()
        Dim f As FrmTravelsSlip = OpenSlip()
        PickNamed(f.CboProduct, "INNOVA")
        PickNamed(f.CboScheme, "LOCAL")
        f.CboAcNonAc.Text = "YES"
        Press(f.CboAcNonAc, Keys.Enter, Keys.Enter) ' listed again, the rates come back on their first row, previewed
        Assert.Equal("CHENNAI", f.CboStartPlace.Text)
        Assert.Equal("VELLORE", f.CboEndPlace.Text)
    End Sub

    <Fact>
    Public Sub SlipRefusesUnknownOrder()
        Dim f As FrmTravelsSlip = OpenSlip()
        ' OR99-A1 is not a seeded order; after the refusal the party stays empty.
        f.CboOrderNo.Text = "OR99-A1"
        Press(f.CboOrderNo, Keys.Enter)
        Assert.Contains("Invalid Order No", Dialogs.Seen)
        Assert.Equal("", f.CmbParty.Text)
    End Sub

    <Fact>
    Public Sub SlipResavesOrderKeepingItsNumbers()
        Dim f As FrmTravelsSlip = OpenSlipWithOrder()
        ' Deleted rows are counted first. Resaving marks the old row De='Y' and adds a new one.
        Dim deleted As Integer = CInt(Tran("select count(*) from TravelsOrder where OrderNo='OR1-A1' and De='Y'"))
        f.TxtDriverMsg1.Text = "pick up at gate"
        Answer("Yes", "No")
        Press(f.TxtBalance, Keys.Enter)
        Assert.Equal(deleted + 1, CInt(Tran("select count(*) from TravelsOrder where OrderNo='OR1-A1' and De='Y'")))
        ' The new row keeps the seeded RefNo 9 and RecIssNo 1, and stores the driver message
        ' upper-cased.
        Assert.Equal(1, CInt(Tran("select count(*) from TravelsOrder where OrderNo='OR1-A1' and isnull(De,'')<>'Y' and RefNo=9 and RecIssNo=1 and DriverMsg1='PICK UP AT GATE'")))
    End Sub

    <Fact>
    Public Sub SlipTakesAdvanceReceipt()
        Dim f As FrmTravelsSlip = OpenSlipWithOrder()
        Dim before As Integer = CInt(Tran("select count(*) from OutStanding where OrderNo='OR1-A1' and EntryPoint='TravelsAdvance'"))
        ' A click on the advance label opens the advance entry. RECEIPT, an amount of 250 and
        ' Enter on the advance balance then save it after the Yes.
        Click(f.LblAdvance)
        f.CboRecIss.Text = "RECEIPT" : Press(f.CboRecIss, Keys.Enter)
        f.TxtCurrent.Text = "250" : Press(f.TxtCurrent, Keys.Enter)
        Answer("Yes")
        Press(f.TxtAdvBalance, Keys.Enter)
        ' The receipt's number is reported in a box whose text starts with "ReceiptNo : ".
        Assert.Contains(Dialogs.Seen, Function(s) s.StartsWith("ReceiptNo : "))
        Assert.Equal(before + 1, CInt(Tran("select count(*) from OutStanding where OrderNo='OR1-A1' and EntryPoint='TravelsAdvance' and RecIss='R' and Amount=250")))
        Assert.True(CInt(Tran("select count(*) from Collection where BillNo='OR1-A1' and EntryPoint='TravelsAdvance'")) >= 2)
    End Sub

    <Fact>
    Public Sub SlipAdvanceNeedsAmount()
        Dim f As FrmTravelsSlip = OpenSlipWithOrder()
        Click(f.LblAdvance)
        ' The amount is left empty and nothing is queued, so the refusal must come before any
        ' question.
        f.CboRecIss.Text = "RECEIPT"
        f.TxtCurrent.Text = ""
        Press(f.TxtAdvBalance, Keys.Enter)
        Assert.Contains("Invalid Amount", Dialogs.Seen)
    End Sub

    ''' <summary>The slip view (VIEW) listing the seeded booking's start day, its row current.</summary>
    Private Function ViewSlips(ByVal f As FrmTravelsSlip) As FrmTravelsSlip
        Click(f.CmdView)
        f.CboType.Text = "Start" : f.CboAcNonAcE.Text = "YES" ' the view opens on NO (non-AC); the seeded booking is AC
        f.DtpFrDate.Value = New Date(2026, 12, 20) : f.DtpToDate.Value = New Date(2026, 12, 20)
        ' Enter on the to-date lists the slips started on 20 Dec 2026.
        Press(f.DtpToDate, Keys.Enter)
        Assert.Equal("OR1-A1", f.DataProduct.Item("OrderNo", 0).Value & "")
        Assert.True(Inked(f.DataProduct, 0, "OrderNo"))
        ' The first cell is made current so that Enter and Ctrl+P act on the seeded row.
        f.DataProduct.CurrentCell = f.DataProduct.Item(0, 0)
        Return f
    End Function

    <Fact>
    Public Sub SlipViewRowLoadsItsOrder()
        Dim f As FrmTravelsSlip = ViewSlips(OpenSlip())
        ' Enter on the row loads its order into the slip and hides the view.
        Press(f.DataProduct, Keys.Enter)
        Assert.False(f.FrameView.Visible)
        Assert.Equal("OR1-A1", f.CboOrderNo.Text)
        Assert.Equal("SELVAM`5", f.CboDriver.Text)
        ' The loaded total is the 2400 of the seeded booking.
        Assert.Equal(2400.0, Val(f.TxtTotal.Text))
    End Sub

    ''' <summary>The driver slip file that Ctrl+P on the slip view writes, its questions answered so.</summary>
    Private Function SlipPrintout(ByVal ParamArray answers() As String) As String
        ' The slip is opened with its order loaded, then viewed.
        Dim f As FrmTravelsSlip = ViewSlips(OpenSlipWithOrder())
        Dim file As String = Path.Combine(SKCurDir, "SupTravels.txt")
        ' The file is deleted first, as in the receipt tests, so only this print can satisfy the
        ' read.
        If IO.File.Exists(file) Then IO.File.Delete(file)
        ' The array is passed straight through as Answer's ParamArray, which queues each caption
        ' in order.
        Answer(answers)
        Press(f.DataProduct, Keys.Control Or Keys.P)
        Return IO.File.ReadAllText(file)
    End Function

    <Fact>
    Public Sub SlipViewPrintsDriverSlip80Columns()
        ' A first answer of Yes gives the 80-column slip.
        Dim text As String = SlipPrintout("Yes")
        Assert.Contains("Order Driver Slip Report", text)
        Assert.Contains("TN01AB1111", text)
        Assert.Contains("SELVAM", text)
        ' The party's name and cell are joined by " - ".
        Assert.Contains("RAVI KUMAR - 9876543210", text)
    End Sub

    <Fact>
    Public Sub SlipViewPrintsDriverSlip40Columns()
        Dim text As String = SlipPrintout("No", "No") ' 40 columns, the current row only
        ' The time is the seeded booking's end, 8:00 PM on 20 Dec 2026, the same end that the
        ' free-time export shows.
        Assert.Contains("TIME TO    : Dec 20 2026  8:00PM", text)
        Assert.Contains("OR1        : 2400.00", text)
        Assert.Contains("CUSTOMER   : RAVI KUMAR", text)
        Assert.Contains("GANDHI STREET", text)
    End Sub

    ''' <summary>A slip without an order typed in up to the advance: vehicle, party, driver, scheme, AC rate picked from the rate list, places.</summary>
    Private Sub TypeSlip(ByVal f As FrmTravelsSlip, Optional ByVal rateKeys() As Keys = Nothing)
        ' F1 before each pick, since PickNamed only finds items already listed.
        Press(f.CboProduct, Keys.F1)
        PickNamed(f.CboProduct, "INNOVA")
        Press(f.CboProduct, Keys.Enter)
        PickNamed(f.CboSubProduct, "TN01AB1111")
        PickNamed(f.CmbParty, "RAVI KUMAR")
        Press(f.CmbParty, Keys.Enter)
        Press(f.CboDriver, Keys.F1)
        PickNamed(f.CboDriver, "SELVAM")
        Press(f.CboDriver, Keys.Enter)
        Press(f.CboScheme, Keys.F1)
        PickNamed(f.CboScheme, "LOCAL")
        f.CboAcNonAc.Text = "YES"
        Press(f.CboAcNonAc, Keys.Enter)
        f.DataSearch.CurrentCell = f.DataSearch.Item(0, 0)
        Press(f.DataSearch, If(rateKeys, {Keys.Enter}))
        ' The rate's amount is checked inside the helper, so a slip whose rate was not taken fails
        ' before it is saved.
        Assert.Equal(2000.0, Val(f.TxtAmount.Text))
        f.CboStartPlace.Text = "CHENNAI" : f.CboEndPlace.Text = "VELLORE"
        Press(f.TxtHaltAmt, Keys.Enter) ' the total: amount, driver bata and start amount
        ' The advance is left as it is; Enter moves on to the balance.
        Press(f.TxtAdvance, Keys.Enter)
    End Sub

    <Fact>
    Public Sub SlipWithoutOrderTakesItsRateAndIsSaved()
        Dim f As FrmTravelsSlip = OpenSlip()
        TypeSlip(f)
        Answer("Yes", "No")
        Press(f.TxtBalance, Keys.Enter)
        ' The filter leaves out the seeded OR1-A1 and rows marked deleted, so only this test's
        ' slips count.
        Assert.Equal(1, CInt(Tran("select count(*) from TravelsOrder where OrderNo<>'OR1-A1' and RateCode=1 and Amount=2000 and CusCode=1 and isnull(De,'')<>'Y'")))
        TypeSlip(f, {Keys.Down, Keys.Up, Keys.Enter}) ' a second slip: the rate list bound again; onto its new-row line and back
        Answer("Yes", "No")
        Press(f.TxtBalance, Keys.Enter)
        Assert.Equal(2, CInt(Tran("select count(*) from TravelsOrder where OrderNo<>'OR1-A1' and RateCode=1 and Amount=2000 and CusCode=1 and isnull(De,'')<>'Y'")))
    End Sub

    <Fact>
    Public Sub SlipWithoutVehicleNameIsSavedWithItsMessages()
        Dim f As FrmTravelsSlip = OpenSlip()
        TypeSlip(f)
        f.CboProduct.Text = "" : f.CboSubProduct.Text = "" ' no vehicle named; the driver and the party have 10-digit mobiles
        Answer("Yes", "No")
        Press(f.TxtBalance, Keys.Enter)
        Assert.Equal(1, CInt(Tran("select count(*) from TravelsOrder where OrderNo<>'OR1-A1' and ProCode=0 and isnull(De,'')<>'Y'")))
        ' The test expects one message to each of the two mobiles; 9876543210 is the party's cell,
        ' as the receipt test shows.
        Assert.Equal(1, CInt(Main("select count(*) from SMSTable where Mobile='9123456780'")))
        Assert.Equal(1, CInt(Main("select count(*) from SMSTable where Mobile='9876543210'")))
    End Sub

    <Fact>
    Public Sub SlipViewKeepsItsRowAfterEnter()
        Dim f As FrmTravelsSlip = ViewSlips(OpenSlip())
        Press(f.DataProduct, Keys.Enter) ' the last row's order loaded; the cell moves down onto the new-row line
        ViewSlips(f) ' listed again: the row still reads OR1-A1 and is painted
    End Sub

    ' ---------- FrmVehicleLogBook and FrmLoadBook ----------

    Private Function OpenLogBook() As FrmVehicleLogBook
        ' The log book is opened for one vehicle over April 2026.
        App.MainForm.MnuVehicleLogBook_Click(App.MainForm.MnuVehicleLogBook, EventArgs.Empty)
        Dim f As FrmVehicleLogBook = App.FrmVehicleLogBook
        f.CboSubProduct.Text = "TN30TP2222"
        f.DtpFrDate.Value = New Date(2026, 4, 1) : f.DtpToDate.Value = New Date(2026, 4, 30)
        ' On a single-line If, both statements after Then run only when the counter is still
        ' empty. A first View is clicked and the counter picked, then the View below lists the
        ' trips.
        If f.CboCashCounter.Text = "" Then Click(f.CmdView) : PickCounter(f.CboCashCounter)
        Click(f.CmdView)
        Return f
    End Function

    ''' <summary>Selects a trip row as a double-click outside column 1 does.</summary>
    Private Shared Sub SelectTrip(ByVal f As FrmVehicleLogBook, ByVal row As Integer)
        ' Column 2 is chosen because a double-click on column 1 opens the trip's bill in the load
        ' book instead, as LogBookOpensTripBillInLoadBook shows.
        f.MsfReport.Row = row : f.MsfReport.Col = 2
        Raise(f.MsfReport, "OnDoubleClick")
    End Sub

    <Fact>
    Public Sub LogBookReportsTripProfitAndLoss()
        Dim f As FrmVehicleLogBook = OpenLogBook()
        With f.MsfReport
            ' The four rows are the heading, two trips and the total row, which reads TOTAL in row
            ' 3.
            Assert.Equal(4, .Rows.Count)
            Assert.Equal("1", .Item(1, 1) & "")
            ' The first trip reads 45 km in column 4, the same column that closing km rewrites.
            Assert.Equal(45.0, Val(.Item(1, 4) & ""))
            Assert.Equal("10.00", .Item(1, 6) & "")
            Assert.Equal("900.00", .Item(1, 8) & "")
            Assert.Equal(150.0, Val(.Item(1, 27) & ""))
            Assert.Equal(122.0, Val(.Item(1, 33) & ""))
            Assert.Equal("-47.00", .Item(1, 35) & "")
            Assert.Equal("-940.00", .Item(1, 36) & "")
            Assert.Equal("TOTAL", .Item(3, 3) & "")
            ' the visible cash-paid total adds the trips' cash paid (2000 + 1000), not the diesel cost (900)
            Assert.Equal("3000.00", .Item(3, 7) & "")
        End With
    End Sub

    <Fact>
    Public Sub LogBookNeedsVehicle()
        App.MainForm.MnuVehicleLogBook_Click(App.MainForm.MnuVehicleLogBook, EventArgs.Empty)
        App.FrmVehicleLogBook.CboSubProduct.Text = ""
        Click(App.FrmVehicleLogBook.CmdView)
        Assert.Contains("Invalid Vehicle No", Dialogs.Seen)
    End Sub

    <Fact>
    Public Sub LogBookPostsDriverCashPaid()
        Dim f As FrmVehicleLogBook = OpenLogBook()
        ' OilAmt is read before the payment, since the cash paid is added to it.
        Dim oil As Double = Tran("select OilAmt from TravelsBill where BillNo='LB2'")
        SelectTrip(f, 2)
        ' The double-click marks the trip Y in column 12.
        Assert.Equal("Y", f.MsfReport.Item(2, 12) & "")
        f.TxtCashPaid.Text = "300"
        Click(f.cmdCPaidOK)
        Assert.Contains(Dialogs.Seen, Function(s) s.StartsWith("PaymentNo : "))
        Assert.Equal(oil + 300, CDbl(Tran("select OilAmt from TravelsBill where BillNo='LB2'")))
        ' The payment of 300 leaves at least two Collection rows for the trip.
        Assert.True(CInt(Tran("select count(*) from Collection where BillNo='LB2' and EntryPoint='Vehicle LogBook' and Amount=300")) >= 2)
    End Sub

    <Fact>
    Public Sub LogBookCashNeedsSelectedTrip()
        Dim f As FrmVehicleLogBook = OpenLogBook()
        ' The row is only made current, without the double-click that marks it, so the payment is
        ' refused.
        f.MsfReport.Row = 2
        f.TxtCashPaid.Text = "300"
        Click(f.cmdCPaidOK)
        Assert.Contains("Invalid Selection Kindly ReTry", Dialogs.Seen)
    End Sub

    <Fact>
    Public Sub LogBookPostsClosingKm()
        Dim f As FrmVehicleLogBook = OpenLogBook()
        f.MsfReport.Row = 2
        ' C opens an input box. Dialogs types the queued "1080" into its text box and clicks OK,
        ' because no button has that caption.
        Answer("1080")
        Press(f.MsfReport, Keys.C)
        Assert.Equal(1080.0, CDbl(Tran("select ToKm from TravelsBill where BillNo='LB2'")))
        ' A closing km of 1080 is stored with a distance of 35, which the grid's column 4 shows as
        ' well.
        Assert.Equal(35.0, CDbl(Tran("select KM from TravelsBill where BillNo='LB2'")))
        Assert.Equal(35.0, Val(f.MsfReport.Item(2, 4) & ""))
    End Sub

    <Fact>
    Public Sub LogBookRefusesZeroKm()
        Dim f As FrmVehicleLogBook = OpenLogBook()
        f.MsfReport.Row = 2
        ' A closing km of zero is refused with its own message.
        Answer("0")
        Press(f.MsfReport, Keys.C)
        Assert.Contains("Invalid KM", Dialogs.Seen)
    End Sub

    <Fact>
    Public Sub LogBookPostsTollExpense()
        Dim f As FrmVehicleLogBook = OpenLogBook()
        ' isnull makes a NULL toll read 0, so the sum below compares.
        Dim toll As Double = Tran("select isnull(TollGateAmt,0) from TravelsBill where BillNo='LB2'")
        SelectTrip(f, 2)
        Answer("75")
        ' T asks for the toll amount and adds 75 to the trip's toll and to VehicleExpenses.
        Press(f.MsfReport, Keys.T)
        Assert.Equal(toll + 75, CDbl(Tran("select TollGateAmt from TravelsBill where BillNo='LB2'")))
        Assert.True(CInt(Tran("select count(*) from VehicleExpenses where BillNo='LB2' and Amount=75")) >= 1)
    End Sub

    <Fact>
    Public Sub LogBookOpensTripBillInLoadBook()
        Dim f As FrmVehicleLogBook = OpenLogBook()
        f.MsfReport.Row = 1 : f.MsfReport.Col = 1
        ' Column 1 is current here, so the double-click opens the trip's bill rather than
        ' selecting the trip.
        Raise(f.MsfReport, "OnDoubleClick")
        ' ReturnSet records the log book as the load book's caller.
        Assert.Equal("VEHICLELOGBOOK", ReturnSet)
        Assert.True(App.FrmLoadBook.ViewDate)
        With App.FrmLoadBook.MsfView
            ' The view has its heading and one bill, LB1, with 1500 in column 7.
            Assert.Equal(2, .Rows.Count)
            Assert.Equal("LB1", .Item(1, 0) & "")
            Assert.Equal(1500.0, Val(.Item(1, 7) & ""))
        End With
    End Sub

    <Fact>
    Public Sub LogBookExportsToExcel()
        Dim f As FrmVehicleLogBook = OpenLogBook()
        Dim text As String = Exported(f.MsfReport)
        ' The export carries the report's heading and the vehicle.
        Assert.Contains("VEHICLEREPORT", text)
        Assert.Contains("TN30TP2222", text)
    End Sub

    <Fact>
    Public Sub LogBookPrintsToThePdfPrinter()
        Dim f As FrmVehicleLogBook = OpenLogBook()
        Assert.NotNull(Printout(Sub() Press(f.MsfReport, Keys.Control Or Keys.P)))
    End Sub

    ' ---------- FrmVehicleMilage ----------

    Private Function OpenMilage() As FrmVehicleMilage
        ' The vehicle details menu opens the mileage form.
        App.MainForm.MnuVehicleDetails_Click(App.MainForm.MnuVehicleDetails, EventArgs.Empty)
        Return App.FrmVehicleMilage
    End Function

    ''' <summary>
    ''' This RowOf hides Session.RowOf within the class. It starts at row 1, past the heading, and
    ''' compares exactly, with no trimming and no case folding.
    ''' </summary>
    Private Shared Function RowOf(ByVal grid As C1.Win.C1FlexGrid.C1FlexGrid, ByVal col As Integer, ByVal value As String) As Integer
        For r As Integer = 1 To grid.Rows.Count - 1
            If grid.Item(r, col) & "" = value Then Return r
        Next
        Return -1
    End Function

    <Fact>
    Public Sub MilageListsVehiclesWithLatestMilage()
        Dim f As FrmVehicleMilage = OpenMilage()
        Dim r As Integer = RowOf(f.MsfReport, 2, "TN30TP2222")
        Assert.True(r > 0)
        ' The test expects the vehicle's latest mileage, 4.5, from 1 Apr 2026.
        Assert.Equal(4.5, Val(f.MsfReport.Item(r, 3) & ""))
        Assert.Equal("01/Apr/2026", f.MsfReport.Item(r, 4) & "")
    End Sub

    <Fact>
    Public Sub MilageSavesNewMilage()
        Dim f As FrmVehicleMilage = OpenMilage()
        Dim r As Integer = RowOf(f.MsfReport, 2, "TN30TP3333")
        ' The cells are written directly, as a user's edits leave them, and Save then reads the
        ' grid.
        f.MsfReport.Item(r, 3) = 5
        f.MsfReport.Item(r, 4) = "01/Dec/2026"
        Answer("Yes")
        Click(f.cmdSave)
        Assert.Contains("UpDate Success", Dialogs.Seen)
        ' SubCode 43 is the sub code the test expects for this vehicle's row.
        Assert.Equal(1, CInt(Main("select count(*) from VehicleMilage where SubCode=43 and Pieces=5 and Active='Y' and FrDate='01/Dec/2026'")))
    End Sub

    <Fact>
    Public Sub MilageOnBranchSavesHeadOfficeAndLocal()
        Dim f As FrmVehicleMilage = OpenMilage()
        ' A branch (HEADOFFICE N): the head office's MAINDB is written, then the branch's own (ALNOZABRMAIN stands for it here)
        HeadOffice = False
        MainStr = "Data Source=127.0.0.1," & Port & ";Initial Catalog=ALNOZABRMAIN;User ID=sa;Password=sa"
        Dim r As Integer = RowOf(f.MsfReport, 2, "TN30TP3333")
        f.MsfReport.Item(r, 3) = 6
        f.MsfReport.Item(r, 4) = "01/Dec/2026"
        Answer("Yes")
        Click(f.cmdSave)
        Assert.Contains("UpDate Success", Dialogs.Seen)
        Dim sql As String = "select count(*) from VehicleMilage where SubCode=43 and Pieces=6 and Active='Y' and FrDate='01/Dec/2026'"
        Assert.Equal(1, CInt(Main(sql)))
        Assert.Equal(1, CInt(Scalar("ALNOZABRMAIN", sql)))
    End Sub

    <Fact>
    Public Sub MilageSaveNeedsAccess()
        Dim f As FrmVehicleMilage = OpenMilage()
        ' Only the label changes; UserCode stays 1, and still Save is refused.
        App.frmSKSUNMAIN.lblusercode.Text = "2"
        Click(f.cmdSave)
        Assert.Contains("You are not Authorised", Dialogs.Seen)
    End Sub

    ' ---------- FrmVehicleRemainder ----------

    Private Function OpenRemainder(ByVal type As String) As FrmVehicleRemainder
        App.MainForm.MnuVehicleRemainder_Click(App.MainForm.MnuVehicleRemainder, EventArgs.Empty)
        Dim f As FrmVehicleRemainder = App.FrmVehicleRemainder
        ' The maintain type is set by text; Enter on the combo then lists the items due.
        f.CboMaintain.Text = type
        Return f
    End Function

    <Fact>
    Public Sub RemainderListsKmDueItems()
        Dim f As FrmVehicleRemainder = OpenRemainder("KILO METER")
        ' The KILO METER listing asks a question, answered No here and Yes in the release test.
        Answer("No")
        Press(f.CboMaintain, Keys.Enter)
        Assert.Equal("TN30TP2222", f.Msf.Item(1, "VehicleNo") & "")
        ' The listed vehicle's current status reads 5800.
        Assert.Equal(5800.0, Val(f.Msf.Item(1, "CurStatus") & ""))
    End Sub

    <Fact>
    Public Sub RemainderListsDateDueItems()
        Dim f As FrmVehicleRemainder = OpenRemainder("DATE")
        Press(f.CboMaintain, Keys.Enter)
        f.DtpFrDate.Value = New Date(2026, 12, 1)
        Press(f.DtpFrDate, Keys.Enter)
        f.DtpTranDate.Value = New Date(2026, 12, 31)
        ' The one Yes answers the question that Enter on the to-date asks before listing.
        Answer("Yes")
        Press(f.DtpTranDate, Keys.Enter)
        Assert.Equal("INSURANCE", f.Msf.Item(1, "MainTainName") & "")
        Assert.Equal("20/12/2026", f.Msf.Item(1, "DueDate") & "")
    End Sub

    <Fact>
    Public Sub RemainderReleasesItem()
        Dim f As FrmVehicleRemainder = OpenRemainder("KILO METER")
        Answer("Yes")
        Press(f.CboMaintain, Keys.Enter)
        ' The row's Rno is read before the release, to find its VehicleExpenses row afterwards.
        Dim rno As Integer = Val(f.Msf.Item(1, "Rno") & "")
        Dim rows As Integer = f.Msf.Rows.Count
        f.Msf.Row = 1
        Answer("Yes")
        ' R on the current row releases it after the Yes; the item is marked Adjt='Y' and leaves
        ' the grid.
        Press(f.Msf, Keys.R)
        Assert.Contains("Release Over ", Dialogs.Seen)
        Assert.Equal("Y", Tran("select Adjt from VehicleExpenses where Rno=" & rno))
        Assert.Equal(rows - 1, f.Msf.Rows.Count)
        ' The released item is reset afterwards so it is listed again.
        Tran("update VehicleExpenses set Adjt=null where Rno=" & rno)
    End Sub

    <Fact>
    Public Sub RemainderNeedsMaintainType()
        ' An empty type is refused before anything is listed.
        Dim f As FrmVehicleRemainder = OpenRemainder("")
        Press(f.CboMaintain, Keys.Enter)
        Assert.Contains("Kindly Select Maintain Type", Dialogs.Seen)
    End Sub
End Class
