''' <summary>Gate pass, entry pass, data receive, rate masters and controls, OTP settings, date change.</summary>
Public Class GateFormsTests
    ''' <summary>The login, the year dates it leaves on MainForm, and MainForm shown (its MDI children load only then).</summary>
    Private Sub Begin(Optional ByVal user As String = "1")
        Login()
        ' The user code shown on frmSKSUNMAIN is the one the forms act as:
        ' RateControlNeedsPermission passes "2" to be refused, and the approval test expects
        ' AcceptOper_Code 1 from the default "1".
        frmSKSUNMAIN.lblusercode.Text = user
        ' DateSessionRules relies on ToDate set here as the year's end: a session on ToDate plus
        ' one day must be refused.
        MainForm.DtpFinancialYearFrDate.Value = FrDate : MainForm.DtpFinancialYearToDate.Value = ToDate
        MainForm.Show()
    End Sub

    ''' <summary>
    ''' Finds the data row whose column 2 holds the given name, starting at 1 because row 0 is the
    ''' header. Appending "" turns an empty (Nothing) cell into "" so the comparison does not fail.
    ''' Returns -1 when no row matches, and a later grid access with -1 then fails the test.
    ''' </summary>
    Private Function GridRow(ByVal grid As C1.Win.C1FlexGrid.C1FlexGrid, ByVal name As String) As Integer
        For r As Integer = 1 To grid.Rows.Count - 1
            If grid.Item(r, 2) & "" = name Then Return r
        Next
        Return -1
    End Function

    ''' <summary>The entry column of a product in the rate grids (row 0 holds its name).</summary>
    Private Function GridCol(ByVal grid As C1.Win.C1FlexGrid.C1FlexGrid, ByVal name As String) As Integer
        ' The search starts at column 4 because the columns before it belong to the party's row:
        ' the name in column 2 and, in FrmRateCreditControl, the credit limit in column 3. In the
        ' sales control grid the column just before the entry column holds the product's subcode
        ' in its header (6742 for GRAVEL), and in the rate grids the column after it takes a date.
        For c As Integer = 4 To grid.Cols.Count - 1
            If grid.Item(0, c) & "" = name Then Return c
        Next
        Return -1
    End Function

    ' FrmGatePass
    <Fact>
    Public Sub GatePassEntryIsLogged()
        Begin()
        MainForm.MnuGatePass_Click(MainForm.MnuGatePass, EventArgs.Empty)
        Dim f As FrmGatePass = FrmGatePass
        ' BControl keeps the last InOut number; the new entry must take the next one, so the test
        ' reads it before saving.
        Dim before As Double = Scalar(TRANDB, "select InOutID from BControl")
        Click(f.CmdEntry)
        ' Enter on the type box is pressed before the name and vehicle are typed, as a user moving
        ' through the entry fields would.
        f.CboEType.Text = "VEHICLE" : Press(f.CboEType, Keys.Enter)
        f.CboEName.Text = "MURUGAN" : f.CboEVehicleNo.Text = "TN45AB9999"
        Click(f.CmdEntryOK)
        ' The log keeps the name in FromPerson and the vehicle number in ToPerson, with InOut 'I'
        ' for an entry.
        Assert.Equal(1, Scalar(TRANDB, "select count(*) from InOutLog where FromPerson='MURUGAN' and ToPerson='TN45AB9999' and InOut='I' and RecIssType='VEHICLE'"))
        Assert.Equal(before + 1, Scalar(TRANDB, "select InOutID from BControl"))
        ' Lok is expected back at "N" after the save.
        Assert.Equal("N", Scalar(TRANDB, "select Lok from BControl"))
        ' The new number appears both in a message and in Print.txt in the program's folder, so
        ' the pass is shown and printed. With before = 41, both texts must carry 42.
        Assert.Contains("InOut ID : " & (before + 1), Seen)
        Assert.Contains("RecIssNo    :" & (before + 1), File.ReadAllText(Path.Combine(SKCurDir, "Print.txt")))
    End Sub

    <Fact>
    Public Sub GatePassExitIsLogged()
        Begin()
        MainForm.MnuGatePass_Click(MainForm.MnuGatePass, EventArgs.Empty)
        Dim f As FrmGatePass = FrmGatePass
        Click(f.CmdExit)
        ' The exit side uses its own X boxes; the third box takes a designation for staff rather
        ' than a vehicle number, and it still lands in ToPerson with InOut 'O'.
        f.CboXType.Text = "STAFF" : f.CboXName.Text = "SELVI" : f.CboXVehicleNo.Text = "CLERK"
        Click(f.CmdExitSave)
        Assert.Equal(1, Scalar(TRANDB, "select count(*) from InOutLog where FromPerson='SELVI' and ToPerson='CLERK' and InOut='O' and RecIssType='STAFF'"))
    End Sub

    <Fact>
    Public Sub GatePassReportListsTheRange()
        Begin()
        ' GatePassReport has already logged today's RAJA entry and viewed the report, so the
        ' filter below runs over a known row.
        Dim f As FrmGatePass = GatePassReport()
        f.CboVType.Text = "ALL" : f.CboVName.Text = "RAJA" : f.CboVVehicleNo.Text = "ALL"
        ' Entries only, so an exit logged by another test cannot add a row.
        f.ChkEntry.Checked = True : f.ChkExit.Checked = False
        f.DtpFrTime.Value = Now.Date : f.DtpToTime.Value = Now.Date.AddDays(1)
        ' Enter on the end time runs the view again with the new filter.
        Press(f.DtpToTime, Keys.Enter)
        ' Two rows are the header plus the single RAJA entry; the columns checked are name (2),
        ' vehicle (3) and direction (5).
        Assert.Equal(2, f.MsfReport.Rows.Count)
        Assert.Equal("RAJA", f.MsfReport.Item(1, 2) & "")
        Assert.Equal("TN01X1", f.MsfReport.Item(1, 3) & "")
        Assert.Equal("I", f.MsfReport.Item(1, 5) & "")
    End Sub

    <Fact>
    Public Sub GatePassExportNeedsAFile()
        Begin()
        MainForm.MnuGatePass_Click(MainForm.MnuGatePass, EventArgs.Empty)
        ' The report is viewed without setting a range first, then F4 on the grid starts the
        ' export.
        Click(FrmGatePass.cmdReport)
        Click(FrmGatePass.CmdView)
        Press(FrmGatePass.MsfReport, Keys.F4)
        ' The export asks for a file name; the test expects the Save As prompt and then the
        ' invalid-file message.
        Assert.Contains("Save As", Seen)
        Assert.Contains("InValid File", Seen)
    End Sub

    ''' <summary>The gate-pass report of today's entry of RAJA (TN01X1).</summary>
    Private Function GatePassReport() As FrmGatePass
        MainForm.MnuGatePass_Click(MainForm.MnuGatePass, EventArgs.Empty)
        Dim f As FrmGatePass = FrmGatePass
        Click(f.CmdEntry)
        f.CboEType.Text = "VEHICLE" : f.CboEName.Text = "RAJA" : f.CboEVehicleNo.Text = "TN01X1"
        Click(f.CmdEntryOK)
        Click(f.cmdReport)
        ' The range runs from today's midnight to tomorrow's, so it holds the entry just logged.
        f.DtpFrTime.Value = Now.Date : f.DtpToTime.Value = Now.Date.AddDays(1)
        Click(f.CmdView)
        Return f
    End Function

    <Fact>
    Public Sub GatePassReportIsExported()
        Begin()
        Dim f As FrmGatePass = GatePassReport()
        ' Exported runs the grid's export and returns the written file's text, which must hold the
        ' entry's name and vehicle.
        Dim text As String = Exported(f.MsfReport)
        Assert.Contains("RAJA", text)
        Assert.Contains("TN01X1", text)
    End Sub

    <Fact>
    Public Sub GatePassReportIsPrinted()
        Begin()
        Dim f As FrmGatePass = GatePassReport()
        ' other test runs print into the same folder: the report is the new PDF that names the vehicle
        Dim text As String = Printout(Sub() Press(f.MsfReport, Keys.Control Or Keys.P), "TN01X1")
        Assert.Contains("RAJA", text)
    End Sub

    <Fact>
    Public Sub GatePassEntryNeedsAName()
        Begin()
        MainForm.MnuGatePass_Click(MainForm.MnuGatePass, EventArgs.Empty)
        Click(FrmGatePass.CmdEntry)
        ' The name is cleared so the OK click meets the empty-name check.
        FrmGatePass.CboEName.Text = ""
        Click(FrmGatePass.CmdEntryOK)
        Assert.Contains("Invalid Name", Seen)
    End Sub

    ' FrmGate. The gate controller and barcode reader on COM4 stand in as a pseudo-terminal: the port name "COM4" in
    ' the current folder links to its slave end, which the form opens (Mono opens a port name as a path); the test holds
    ' the master end, writes a bill's barcode onto the line and reads the gate commands back.
    ' Two limits of Mono 6.8 are bridged, each standing in for what a Windows serial driver does:
    ' - SerialPort.Open reads the modem lines (ioctl TIOCMGET) to set DTR/RTS and throws "Inappropriate ioctl for device"
    '   on a pty, which has none. A seccomp filter on this thread has the kernel answer TIOCMGET/TIOCMSET with success.
    ' - Mono's SerialPort never raises DataReceived; the test raises it (SerialPort.OnDataReceived) once the bytes are there.
    Private Declare Function posix_openpt Lib "libc" (ByVal flags As Integer) As Integer
    Private Declare Function grantpt Lib "libc" (ByVal fd As Integer) As Integer
    Private Declare Function unlockpt Lib "libc" (ByVal fd As Integer) As Integer
    Private Declare Function ptsname Lib "libc" (ByVal fd As Integer) As IntPtr
    Private Declare Function fcntl Lib "libc" (ByVal fd As Integer, ByVal cmd As Integer, ByVal arg As Integer) As Integer
    Private Declare Function read Lib "libc" (ByVal fd As Integer, ByVal buf As Byte(), ByVal count As IntPtr) As IntPtr
    Private Declare Function write Lib "libc" (ByVal fd As Integer, ByVal buf As Byte(), ByVal count As IntPtr) As IntPtr
    Private Declare Function close Lib "libc" (ByVal fd As Integer) As Integer
    Private Declare Ansi Function symlink Lib "libc" (ByVal target As String, ByVal name As String) As Integer
    Private Declare Function prctl Lib "libc" (ByVal opt As Integer, ByVal a As IntPtr, ByVal b As IntPtr, ByVal c As IntPtr, ByVal d As IntPtr) As Integer
    ''' <summary>
    ''' Master descriptor of the pty; -1 until HoldGateLine opens it, then used by Scan, GateHeard
    ''' and ReleaseGateLine.
    ''' </summary>
    Private Line As Integer = -1

    ''' <summary>The gate's line: a pty whose slave end the name COM4 reaches; the master end stays with the test.</summary>
    Private Sub HoldGateLine()
        ' BPF (code | jt << 16 | jf << 24, k): on x86_64, ioctl TIOCMGET (&H5415) or TIOCMSET (&H5418) returns 0; all else runs.
        Dim filter As Integer() = {&H20, 4, &H5000015, &HC000003E, &H20, 0, &H3000015, 16, &H20, 24,
                                   &H20015, &H5415, &H10015, &H5418, 6, &H7FFF0000, 6, &H50000}
        ' Each Integer takes 4 bytes, so the 18 values fill 72 bytes, that is, 9 eight-byte filter
        ' instructions.
        Dim prog As IntPtr = Runtime.InteropServices.Marshal.AllocHGlobal(filter.Length * 4)
        Runtime.InteropServices.Marshal.Copy(filter, 0, prog, filter.Length)
        ' The 16-byte block is the filter program header: a 16-bit instruction count at offset 0
        ' and the pointer to the instructions at offset 8. Here the count is 18 \ 2 = 9.
        Dim fprog As IntPtr = Runtime.InteropServices.Marshal.AllocHGlobal(16)
        Runtime.InteropServices.Marshal.WriteInt16(fprog, 0, CShort(filter.Length \ 2))
        Runtime.InteropServices.Marshal.WriteIntPtr(fprog, 8, prog)
        ' The kernel lets an unprivileged thread install a seccomp filter only after no_new_privs
        ' is set, so this call must come first.
        prctl(38, New IntPtr(1), IntPtr.Zero, IntPtr.Zero, IntPtr.Zero) ' PR_SET_NO_NEW_PRIVS
        ' If the kernel refuses the filter, the test stops here rather than failing later and less
        ' clearly when the form opens the port.
        Assert.Equal(0, prctl(22, New IntPtr(2), fprog, IntPtr.Zero, IntPtr.Zero)) ' PR_SET_SECCOMP, SECCOMP_MODE_FILTER
        ' The master descriptor stays in Line; the form reaches the other end through the COM4
        ' link made below.
        Line = posix_openpt(&H102) ' O_RDWR | O_NOCTTY
        ' The slave end can be opened only after grantpt and unlockpt have run on the master.
        grantpt(Line) : unlockpt(Line)
        ' Non-blocking reads let GateHeard return when nothing is waiting instead of hanging the
        ' test.
        fcntl(Line, 4, &H800) ' F_SETFL, O_NONBLOCK
        ' A link left by an earlier run would make symlink fail on the existing name, so it is
        ' removed first.
        File.Delete("COM4")
        ' ptsname returns the slave's device path; COM4 in the current folder becomes a link to
        ' it.
        Assert.Equal(0, symlink(Runtime.InteropServices.Marshal.PtrToStringAnsi(ptsname(Line)), "COM4"))
    End Sub

    ''' <summary>
    ''' The form is closed first if it is still open (VFrmGate), while the master is still held, so
    ''' anything it writes on closing has a reader. Then the link and the master go.
    ''' </summary>
    Private Sub ReleaseGateLine()
        If VFrmGate Then FrmGate.Close()
        File.Delete("COM4")
        close(Line)
    End Sub

    ''' <summary>The reader sends a barcode; the port's driver tells the form that data came.</summary>
    Private Sub Scan(ByVal barcode As String)
        ' The bytes go into the master and come out on the slave, where the form's SerialPort
        ' reads them.
        Dim bytes As Byte() = Text.Encoding.ASCII.GetBytes(barcode)
        write(Line, bytes, New IntPtr(bytes.Length))
        Dim port As IO.Ports.SerialPort = FrmGate.SKSerialPort
        ' It polls every 20 ms for up to 5 seconds until all bytes are readable. If time runs out,
        ' the event is still raised and the form sees whatever arrived.
        Dim wait As Date = Now.AddSeconds(5)
        While port.BytesToRead < bytes.Length And Now < wait
            Threading.Thread.Sleep(20)
        End While
        ' SerialDataReceivedEventArgs has no public constructor, so reflection builds one carrying
        ' SerialData.Chars.
        Dim args As Object = Activator.CreateInstance(GetType(IO.Ports.SerialDataReceivedEventArgs), Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, New Object() {IO.Ports.SerialData.Chars}, Nothing)
        ' OnDataReceived is protected; invoking it runs the form's handler on the test thread
        ' before Scan returns, so the assertions that follow see its result.
        GetType(IO.Ports.SerialPort).GetMethod("OnDataReceived", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, {GetType(IO.Ports.SerialDataReceivedEventArgs)}, Nothing).Invoke(port, {args})
    End Sub

    ''' <summary>What the gate controller received on the line since it last looked.</summary>
    Private Function GateHeard() As String
        ' Reads the master in 256-byte chunks after a 200 ms pause that lets the form's writes
        ' arrive.
        Dim buf(255) As Byte, heard As String = ""
        Threading.Thread.Sleep(200)
        ' On the non-blocking master, read returns -1 when nothing is waiting and at most 256
        ' bytes otherwise, so the loop stops on the first empty read. It returns "" if nothing
        ' came.
        Dim n As Integer = read(Line, buf, New IntPtr(buf.Length)).ToInt32
        While n > 0
            heard &= Text.Encoding.ASCII.GetString(buf, 0, n)
            n = read(Line, buf, New IntPtr(buf.Length)).ToInt32
        End While
        Return heard
    End Function

    <Fact>
    Public Sub GateOpensOnceForABill()
        Begin()
        HoldGateLine()
        Try
            MainForm.MnuGate_Click(MainForm.MnuGate, EventArgs.Empty)
            ' Bill SA80-101 sits in the SRR80ATRA database, sent with the "@@" ending the tests
            ' always use.
            Scan("SA80-101@@")
            Assert.Equal("GATE OPEN", FrmGate.TxtCheck.Text)
            ' An accepted bill sends the open command twice on the line.
            Assert.Equal("#OPN-GATE*" & vbCr & "#OPN-GATE*" & vbCr, GateHeard())
            ' The bill's AdjtDated is stamped with the server date, so it counts as used
            ' afterwards.
            Assert.Equal(ServerDate, CDate(Scalar("SRR80ATRA", "select AdjtDated from Sales where BillNo='SA80-101'")))
        Finally
            ReleaseGateLine()
        End Try
    End Sub

    <Fact>
    Public Sub GateClosesForAUsedOrUnknownBill()
        Begin()
        HoldGateLine()
        Try
            MainForm.MnuGate_Click(MainForm.MnuGate, EventArgs.Empty)
            Scan("SA81-202@@") ' found in the second (SRR81) database
            Assert.Equal("#OPN-GATE*" & vbCr & "#OPN-GATE*" & vbCr, GateHeard())
            ' The same bill again now has AdjtDated set and gets a single close command instead of
            ' opening.
            Scan("SA81-202@@")
            Assert.Equal("GATE CLOSE", FrmGate.TxtCheck.Text)
            Assert.Equal("#CLS-GATE*" & vbCr, GateHeard())
            ' A number found in no database also gets the close command.
            Scan("NO-SUCH-BILL@@")
            Assert.Equal("#CLS-GATE*" & vbCr, GateHeard())
            ' Only the first scan of SA81-202 marked a bill, so SRR81ATRA has one stamped sale.
            Assert.Equal(1, Scalar("SRR81ATRA", "select count(*) from Sales where AdjtDated is not null"))
        Finally
            ReleaseGateLine()
        End Try
    End Sub

    <Fact>
    Public Sub GateClosesAfterItsTicksAndWithTheForm()
        Begin()
        HoldGateLine()
        Try
            MainForm.MnuGate_Click(MainForm.MnuGate, EventArgs.Empty)
            ' Timer.OnTick is protected; invoking it directly counts ticks without waiting real
            ' time.
            Dim tick As Reflection.MethodInfo = GetType(Timer).GetMethod("OnTick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            Scan("SA80-101@@")
            ' The open commands from the scan are read off so later reads see only what the ticks
            ' send.
            GateHeard()
            ' Nine ticks must send nothing; the tenth closes the gate.
            For i As Integer = 1 To 9
                tick.Invoke(FrmGate.Timer1, {EventArgs.Empty})
            Next
            Assert.Equal("", GateHeard())
            tick.Invoke(FrmGate.Timer1, {EventArgs.Empty})
            Assert.Equal("GATE CLOSE", FrmGate.TxtCheck.Text)
            Assert.Equal("#CLS-GATE*" & vbCr, GateHeard())
            ' Closing the form sends the close command once more and clears VFrmGate.
            FrmGate.Close()
            Assert.Equal("#CLS-GATE*" & vbCr, GateHeard())
            Assert.False(VFrmGate)
        Finally
            ReleaseGateLine()
        End Try
    End Sub

    ' FrmEntryPass
    <Fact>
    Public Sub EntryPassClosesTheTrip()
        Begin()
        MainForm.MnuEntryPass_Click(MainForm.MnuEntryPass, EventArgs.Empty)
        Dim f As FrmEntryPass = FrmEntryPass
        ' BControl's RefNo must go up by one with the save.
        Dim ref As Double = Scalar(TRANDB, "select RefNo from BControl")
        ' Enter on the trip number loads trip TB-31: its vehicle and its starting reading of
        ' 12380.
        f.TxtRefNo.Text = "TB-31" : Press(f.TxtRefNo, Keys.Enter)
        Assert.Equal("TN45AB1234", f.CboVehicle.Text)
        Assert.Equal("12380", f.TxtFrKM.Text)
        f.TxtToKM.Text = "12500"
        Click(f.CmdSave)
        Assert.Equal(12500.0, Scalar("SRR822627", "select ToKM from TravelsBill where BillNo='TB-31'"))
        ' KM is the difference of the readings: 12500 - 12380 = 120.
        Assert.Equal(120.0, Scalar("SRR822627", "select KM from TravelsBill where BillNo='TB-31'"))
        ' The vehicle's own running reading, under SubCode 10, takes the closing reading.
        Assert.Equal(12500.0, Scalar("SRR822627", "select RunningKM from VehicleExpenses where SubCode=10"))
        Assert.Equal(ref + 1, Scalar(TRANDB, "select RefNo from BControl"))
        ' The trip number is cleared for the next trip.
        Assert.Equal("", f.TxtRefNo.Text)
    End Sub

    <Fact>
    Public Sub EntryPassRefusesUnknownTripAndLowKM()
        Begin()
        MainForm.MnuEntryPass_Click(MainForm.MnuEntryPass, EventArgs.Empty)
        Dim f As FrmEntryPass = FrmEntryPass
        f.TxtRefNo.Text = "NO-SUCH" : Press(f.TxtRefNo, Keys.Enter)
        Assert.Contains("Invalid RefNo", Seen)
        ' Trip TB-32 starts at 500 km with no end reading, so an end of 400 below it is refused
        ' and ToKM stays 0.
        Scalar("SRR822627", "insert into TravelsBill (BillNo, SubCode, FrKM, ToKM, StartTime, de) values ('TB-32', 10, 500, 0, getdate(), 'N')")
        f.TxtRefNo.Text = "TB-32" : Press(f.TxtRefNo, Keys.Enter)
        f.TxtToKM.Text = "400"
        Click(f.CmdSave)
        Assert.Contains("Invalid KM", Seen)
        Assert.Equal(0.0, Scalar("SRR822627", "select ToKM from TravelsBill where BillNo='TB-32'"))
    End Sub

    ' FrmDataReceive
    Private Sub OpenDataReceive()
        ' ESTIMATESERVER is pointed at the test's server before the form opens, so the form looks
        ' for the branch database there.
        Scalar(MAINDB, "update ParamControl set ParamText='" & server & "' where ParamCode='ESTIMATESERVER'")
        MainForm.MnuDataReceive_Click(MainForm.MnuDataReceive, EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub DataReceivePostsTheBranch()
        Begin()
        OpenDataReceive()
        Dim f As FrmDataReceive = FrmDataReceive
        ' The form opens with the branch database name filled in.
        Assert.Equal("ALNOZABR", f.TxtFromDataBase.Text)
        ' The Yes is queued before the click so the confirmation the start raises finds its reply.
        Answers.Enqueue("Yes")
        Click(f.CmdStart)
        Assert.Contains("Finished", Seen)
        ' BR2627-1 reaches the head office and is flagged BckUp 'Y' at the branch, while BR2627-0
        ' is not copied.
        Assert.Equal(1, Scalar(TRANDB, "select count(*) from Sales where BillNo='BR2627-1'"))
        Assert.Equal(0, Scalar(TRANDB, "select count(*) from Sales where BillNo='BR2627-0'"))
        Assert.Equal("Y", Scalar("ALNOZABR2627", "select BckUp from Sales where BillNo='BR2627-1'"))
        ' Lot 1 and tag 11 move to the head office and leave the branch; lot 2 and tag 12 stay
        ' there.
        Assert.Equal(1, Scalar(TRANDB, "select count(*) from Lot where LotNo=1"))
        Assert.Equal(0, Scalar("ALNOZABR2627", "select count(*) from Lot where LotNo=1"))
        Assert.Equal(1, Scalar("ALNOZABR2627", "select count(*) from Lot where LotNo=2"))
        Assert.Equal(1, Scalar(TRANDB, "select count(*) from Taged where TagNo=11"))
        Assert.Equal(1, Scalar("ALNOZABR2627", "select count(*) from Taged where TagNo=12"))
        ' The branch's estimate number is reset to 0.
        Assert.Equal(0.0, Scalar("ALNOZABR2627", "select EstNo from BControl"))
        ' The branch keeps one net row of its NonTaged stock: 5 pieces in, 3 out.
        Assert.Equal(2.0, Scalar("ALNOZABR2627", "select sum(Pieces) from NonTaged where BckUp='Y' and RecIss='R'"))
        Assert.Equal(1, Scalar("ALNOZABR2627", "select count(*) from NonTaged"))
        ' The branch's customer 6704 is added to the main customer table, while 6701 stays a
        ' single row.
        Assert.Equal(1, Scalar(MAINDB, "select count(*) from Customer where CusCode=6704 and CusName='BRANCH BUILDERS'"))
        Assert.Equal(1, Scalar(MAINDB, "select count(*) from Customer where CusCode=6701"))
        ' The form hides itself once the run has finished.
        Assert.False(f.Visible)
    End Sub

    <Fact>
    Public Sub DataReceiveMovesForTransferSites()
        Begin()
        OpenDataReceive()
        Dim f As FrmDataReceive = FrmDataReceive
        ' a new sale at the branch, not flagged: the move flags it in its transaction and reads the flags WITH (NOLOCK)
        Scalar("ALNOZABR2627", "insert into Sales (BillNo, RecIssNo, RDate, TCusCode, SubCode, Total, RefNo, YearControl, de) values ('BR2627-2', 2, '14/Dec/2026', 6704, 1, 900, 2, '2026', 'N')")
        Scalar("ALNOZABR2627", "insert into EstSales (BillNo, RefNo, Total, De) values ('EST-7', 7, 1500, 'N')")
        Answers.Enqueue("Yes")
        Try
            ' compcode SRR65 makes the form take its transfer-site path. The Finally restores the
            ' configured code so later tests run as the normal site.
            compcode = "SRR65"
            Click(f.CmdStart)
        Finally
            compcode = Setting("COMPCODE")
        End Try
        Assert.Contains("Finished", Seen)
        ' In this mode the branch's sales, SalesTmp and OutStanding rows are moved, not copied, so
        ' the branch tables end empty.
        Assert.Equal(1, Scalar(TRANDB, "select count(*) from Sales where BillNo='BR2627-2' and Total=900"))
        Assert.Equal(0, Scalar("ALNOZABR2627", "select count(*) from Sales"))
        Assert.Equal(1, Scalar(TRANDB, "select count(*) from SalesTmp where BillNo='BR2627-1'"))
        Assert.Equal(0, Scalar("ALNOZABR2627", "select count(*) from SalesTmp"))
        Assert.Equal(0, Scalar("ALNOZABR2627", "select count(*) from OutStanding"))
        ' the branch's estimates reach the head office and its backup
        Assert.Equal(1, Scalar(TRANDB, "select count(*) from EstSales where BillNo='EST-7'"))
        Assert.Equal(1, Scalar(BACKDB, "select count(*) from EstSales where BillNo='EST-7' and Total=1500"))
        Assert.Equal(0, Scalar("ALNOZABR2627", "select count(*) from EstSales"))
    End Sub

    ' FrmMeterialRateMaster and FrmRateMasterAll
    <Fact>
    Public Sub MeterialRateIsAddedAndReplaced()
        Begin()
        MainForm.MnuMeterialRateMaster_Click(MainForm.MnuMeterialRateMaster, EventArgs.Empty)
        Dim f As FrmMeterialRateMaster = FrmMeterialRateMaster
        ' The same party and product are added twice, first at 650 and then at 700, so the second
        ' save must replace the first.
        For Each rate As String In {"650", "700"}
            Click(f.CmdAdd)
            ' F1 opens the list, PickNamed chooses the entry and Enter confirms it.
            Press(f.CmbParty, Keys.F1) : PickNamed(f.CmbParty, "RAMU TRADERS") : Press(f.CmbParty, Keys.Enter)
            Press(f.CboProduct, Keys.F1)
            PickNamed(f.CboProduct, "GRAVEL") : Press(f.CboProduct, Keys.Enter)
            f.TxtRate.Text = rate
            Answers.Enqueue("Yes")
            ' Enter on the rate saves after the queued Yes.
            Press(f.TxtRate, Keys.Enter)
        Next
        Assert.Contains("Rate Master UpDate Success", Seen)
        Assert.Equal(700.0, Scalar(MAINDB, "select Rate from RateMaster where CusCode=6701 and SubCode=6742 and Active='Y'"))
        ' The replaced rate is kept as history, inactive and marked de 'Y'.
        Assert.Equal(1, Scalar(MAINDB, "select count(*) from RateMaster where CusCode=6701 and SubCode=6742 and Active='N' and de='Y' and Rate=650"))
        ' View, edit (R) and delete the live rate.
        Press(f.CmbEParty, Keys.F1) : PickNamed(f.CmbEParty, "RAMU TRADERS")
        Click(f.CmdView)
        ' Rows are counted without the grid's blank new row.
        Assert.Equal(1, f.DataProduct.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
        Assert.Equal(700.0, CDbl(f.DataProduct.Item("Rate", 0).Value))
        Assert.True(Inked(f.DataProduct, 0, "Rate"))
        ' A cell of the first row is made current so R and Delete act on that rate. R asks for the
        ' new rate, answered by the queued 720, and the edited row is marked Edi 'Y'.
        f.DataProduct.CurrentCell = f.DataProduct.Item(1, 0)
        Answers.Enqueue("720")
        Press(f.DataProduct, Keys.R)
        Assert.Equal(720.0, Scalar(MAINDB, "select Rate from RateMaster where CusCode=6701 and SubCode=6742 and Active='Y' and Edi='Y'"))
        Answers.Enqueue("Yes")
        ' Delete with Yes removes the active rate, leaving no active row for the pair.
        Press(f.DataProduct, Keys.Delete)
        Assert.Equal(0, Scalar(MAINDB, "select count(*) from RateMaster where CusCode=6701 and SubCode=6742 and Active='Y'"))
    End Sub

    <Fact>
    Public Sub MeterialRateDeleteTakesOnlyItsRowOffTheList()
        Begin()
        ' Party 6703 gets two live rates, subcodes 6741 and 6742, so the delete can be shown to
        ' take one row.
        Main("insert into RateMaster(ProCode,SubCode,CusCode,Rate,Active,de) values (6741,6741,6703,510,'Y','N')")
        Main("insert into RateMaster(ProCode,SubCode,CusCode,Rate,Active,de) values (6742,6742,6703,520,'Y','N')")
        MainForm.MnuMeterialRateMaster_Click(MainForm.MnuMeterialRateMaster, EventArgs.Empty)
        Dim f As FrmMeterialRateMaster = FrmMeterialRateMaster
        Press(f.CmbEParty, Keys.F1) : PickNamed(f.CmbEParty, "KANNAN QUARRY")
        Click(f.CmdView)
        f.DataProduct.CurrentCell = f.DataProduct.Item(1, 0)
        Answers.Enqueue("Yes")
        Press(f.DataProduct, Keys.Delete)
        Assert.Equal(0, Scalar(MAINDB, "select count(*) from RateMaster where CusCode=6703 and SubCode=6741 and Active='Y'"))
        ' After the first row (subcode 6741) is deleted, the grid must still show GRAVEL, the 6742
        ' rate.
        Assert.Equal({"GRAVEL"}, f.DataProduct.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) r.Cells("MeterialName").Value & ""))
    End Sub

    <Fact>
    Public Sub MeterialRateNeedsARate()
        Begin()
        MainForm.MnuMeterialRateMaster_Click(MainForm.MnuMeterialRateMaster, EventArgs.Empty)
        Dim f As FrmMeterialRateMaster = FrmMeterialRateMaster
        Press(f.CmbParty, Keys.F1) : PickNamed(f.CmbParty, "RAMU TRADERS")
        Press(f.CboProduct, Keys.F1)
        PickNamed(f.CboProduct, "GRAVEL")
        ' Without Add and with an empty rate, Enter must give the rate message.
        f.TxtRate.Text = ""
        Press(f.TxtRate, Keys.Enter)
        Assert.Contains("Invalid Rate", Seen)
    End Sub

    ''' <summary>A general rate added in FrmRateMasterAll as the menu opens it: the product picked, the rate typed, Yes to save.</summary>
    Private Function AddGeneralRate(ByVal product As String, ByVal rate As String) As FrmRateMasterAll
        ' AddGeneralRate runs Begin itself, so the tests using it do not call it.
        Begin()
        MainForm.MnuRateMasterAll_Click(MainForm.MnuRateMasterAll, EventArgs.Empty)
        Dim f As FrmRateMasterAll = FrmRateMasterAll
        Click(f.CmdAdd)
        Press(f.CboProduct, Keys.F1)
        PickNamed(f.CboProduct, product) : Press(f.CboProduct, Keys.Enter)
        f.TxtRate.Text = rate
        Answers.Enqueue("Yes")
        Press(f.TxtRate, Keys.Enter)
        Return f
    End Function

    <Fact>
    Public Sub GeneralRateIsSavedForAll()
        Dim f As FrmRateMasterAll = AddGeneralRate("40MM JELLY", "540")
        ' A general rate is stored under CusCode 0; 40MM JELLY is subcode 6741.
        Assert.Equal(540.0, Scalar(MAINDB, "select Rate from RateMaster where CusCode=0 and SubCode=6741 and Active='Y'"))
        Click(f.CmdView)
        ' First throws when no row shows 540, which fails the test.
        Dim row As DataGridViewRow = f.DataProduct.Rows.Cast(Of DataGridViewRow).First(Function(r) Val(r.Cells("Rate").Value & "") = 540)
        Assert.True(Inked(f.DataProduct, row.Index, "Rate"))
    End Sub

    <Fact>
    Public Sub GeneralRateIsEditedAndDeleted()
        Dim f As FrmRateMasterAll = AddGeneralRate("GRAVEL", "560")
        ' The view is narrowed to GRAVEL so the new rate is the single row.
        Press(f.cboEProName, Keys.F1) : PickNamed(f.cboEProName, "GRAVEL")
        Click(f.CmdView)
        Assert.Equal(1, f.DataProduct.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
        f.DataProduct.CurrentCell = f.DataProduct.Item(1, 0)
        Answers.Enqueue("580")
        Press(f.DataProduct, Keys.R)
        Assert.Equal(580.0, Scalar(MAINDB, "select Rate from RateMaster where CusCode=0 and SubCode=6742 and Active='Y' and Edi='Y'"))
        ' The grid shows the edited rate without a new view.
        Assert.Equal(580.0, Val(f.DataProduct.Item("Rate", 0).Value & ""))
        Answers.Enqueue("Yes")
        Press(f.DataProduct, Keys.Delete)
        Assert.Equal(0, Scalar(MAINDB, "select count(*) from RateMaster where CusCode=0 and SubCode=6742 and Active='Y'"))
        ' The deleted rate stays as a row marked de 'Y'.
        Assert.Equal(1, Scalar(MAINDB, "select count(*) from RateMaster where CusCode=0 and SubCode=6742 and Rate=580 and de='Y'"))
    End Sub

    ' FrmMeterialSalesControl
    <Fact>
    Public Sub SalesControlPercentagesAreSaved()
        Begin()
        MainForm.MnuMeterialSalesControl_Click(MainForm.MnuMeterialSalesControl, EventArgs.Empty)
        Dim g As C1.Win.C1FlexGrid.C1FlexGrid = FrmMeterialSalesControl.MsfReport
        Dim r As Integer = GridRow(g, "RAMU TRADERS"), c As Integer = GridCol(g, "GRAVEL")
        ' The header of the column before GRAVEL's entry column holds its subcode, 6742.
        Assert.Equal(6742.0, Val(g.Item(0, c - 1) & ""))
        ' The percentage is typed straight into the party's cell, as the save reads the grid.
        g.Item(r, c) = "2.5"
        Answers.Enqueue("Yes")
        Click(FrmMeterialSalesControl.cmdSave)
        Assert.Contains("Sales Rate Control Master UpDate Success", Seen)
        Assert.Equal(2.5, Scalar(MAINDB, "select SalRatePer from MeterialSalesControl where CusCode=6701 and SubCode=6742 and Active='Y'"))
        ' The other product's cell was left empty and is saved as 0.
        Assert.Equal(0.0, Scalar(MAINDB, "select SalRatePer from MeterialSalesControl where CusCode=6701 and SubCode=6741 and Active='Y'"))
        ' After the save the grid still shows 2.5; the row is found again by name.
        Assert.Equal(2.5, Val(g.Item(GridRow(g, "RAMU TRADERS"), c) & ""))
    End Sub

    ' FrmRateCreditControl and FrmRateCreditControlDeliverySales
    <Fact>
    Public Sub RateAndCreditLimitAreSaved()
        Begin()
        MainForm.MnuRateMaster_Click(MainForm.MnuRateMaster, EventArgs.Empty)
        Dim g As C1.Win.C1FlexGrid.C1FlexGrid = FrmRateCreditControl.MsfReport
        Dim r As Integer = GridRow(g, "SIVA STORES"), c As Integer = GridCol(g, "40MM JELLY")
        ' Column 3 holds the credit limit, 20000 for SIVA STORES (customer 6702).
        Assert.Equal(20000.0, Val(g.Item(r, 3) & ""))
        ' The rate goes in the product's column and its date in the next one.
        g.Item(r, 3) = "35000" : g.Item(r, c) = "610" : g.Item(r, c + 1) = "14/Dec/2026"
        Answers.Enqueue("Yes")
        Click(FrmRateCreditControl.cmdSave)
        Assert.Contains("Rate Master UpDate Success", Seen)
        Assert.Equal(35000.0, CDbl(Scalar(MAINDB, "select CreditAmtLimit from Customer where CusCode=6702")))
        Assert.Equal(610.0, Scalar(MAINDB, "select Rate from RateMaster where CusCode=6702 and SubCode=6741 and Active='Y'"))
    End Sub

    <Fact>
    Public Sub DeliveryRateIsSaved()
        Begin()
        MainForm.MnuRateMasterDeliverySales_Click(MainForm.MnuRateMasterDeliverySales, EventArgs.Empty)
        Dim g As C1.Win.C1FlexGrid.C1FlexGrid = FrmRateCreditControlDeliverySales.MsfReport
        Dim r As Integer = GridRow(g, "RAMU TRADERS"), c As Integer = GridCol(g, "GRAVEL")
        g.Item(r, c) = "720" : g.Item(r, c + 1) = "14/Dec/2026"
        Answers.Enqueue("Yes")
        Click(FrmRateCreditControlDeliverySales.cmdSave)
        ' Delivery rates go to their own table, RateMasterDeliverySales.
        Assert.Equal(720.0, Scalar(MAINDB, "select Rate from RateMasterDeliverySales where CusCode=6701 and SubCode=6742 and Active='Y'"))
    End Sub

    <Fact>
    Public Sub RateControlNeedsPermission()
        ' User "2" lacks the right to save, so the save gives the refusal.
        Begin("2")
        MainForm.MnuRateMaster_Click(MainForm.MnuRateMaster, EventArgs.Empty)
        Click(FrmRateCreditControl.cmdSave)
        Assert.Contains("You are not Authorised", Seen)
        ' User 1 is restored on the shared main form.
        frmSKSUNMAIN.lblusercode.Text = "1"
    End Sub

    ' FrmOTPSettings
    <Fact>
    Public Sub OtpSwitchesAreSaved()
        Begin()
        MainForm.MnuOTPSettings_Click(MainForm.MnuOTPSettings, EventArgs.Empty)
        ' Each switch is saved to SecurityMast: Sales OTP shows 'Y' in Visible and Payment OTP 'N'
        ' in Access.
        FrmOTPSettings.ChkSalesOTP.Checked = True : FrmOTPSettings.ChkPaymentOTP.Checked = False
        Click(FrmOTPSettings.CmdSave)
        Assert.Contains("Save Success", Seen)
        Assert.Equal("Y", Scalar(MAINDB, "select Visible from SecurityMast where ControlCode='SALESOTP'"))
        Assert.Equal("N", Scalar(MAINDB, "select Access from SecurityMast where ControlCode='PAYMENTOTP'"))
    End Sub

    ' FrmAuthentication
    Private Function OpenRequests() As DataGridView
        ' Generate fills the grid, so the request tests start from a listed grid.
        MainForm.MnuAuthentication_Click(MainForm.MnuAuthentication, EventArgs.Empty)
        Click(FrmAuthentication.CmdGenerate)
        Return FrmAuthentication.DataProduct
    End Function

    ''' <summary>Puts the cursor on the request whose Details start with the text.</summary>
    Private Sub SelectRequest(ByVal grid As DataGridView, ByVal details As String)
        ' First throws when no request's Details starts with the text, which fails the test.
        Dim row As DataGridViewRow = grid.Rows.Cast(Of DataGridViewRow).First(Function(r) (r.Cells("Details").Value & "").StartsWith(details))
        grid.CurrentCell = row.Cells("Details")
    End Sub

    <Fact>
    Public Sub PendingRequestsAreListedAndApproved()
        Begin()
        Dim g As DataGridView = OpenRequests()
        ' A request counts as pending when AcceptYN is 'N', empty or null.
        Dim pending As Integer = Scalar(BACKDB, "select count(*) from Authentication where isnull(AcceptYN,'') in ('N','')")
        Assert.Equal(pending, g.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
        Assert.Equal("ADMIN", g.Item("OperName", 0).Value & "")
        SelectRequest(g, "CREDIT LIMIT EXCEEDED")
        ' Y approves the current request: AcceptYN becomes 'Y', AcceptOper_Code takes user 1, and
        ' the row leaves the grid.
        Press(g, Keys.Y)
        Assert.Equal("Y", Scalar(BACKDB, "select AcceptYN from Authentication where Details like 'CREDIT LIMIT%'"))
        Assert.Equal(1.0, CDbl(Scalar(BACKDB, "select AcceptOper_Code from Authentication where Details like 'CREDIT LIMIT%'")))
        Assert.Equal(pending - 1, g.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
    End Sub

    <Fact>
    Public Sub RequestIsRejectedWithAReason()
        Begin()
        Dim g As DataGridView = OpenRequests()
        SelectRequest(g, "DISCOUNT ABOVE LIMIT")
        ' An empty reason is refused first; the second R with a reason stores 'R' and the text.
        Answers.Enqueue("")
        Press(g, Keys.R)
        Assert.Contains("Invalid Reason", Seen)
        Answers.Enqueue("RATE TOO LOW")
        Press(g, Keys.R)
        Assert.Equal("R", Scalar(BACKDB, "select AcceptYN from Authentication where Details like 'DISCOUNT ABOVE%'"))
        Assert.Equal("RATE TOO LOW", Scalar(BACKDB, "select RejectReason from Authentication where Details like 'DISCOUNT ABOVE%'"))
    End Sub

    <Fact>
    Public Sub RequestOpensItsBill()
        Begin()
        Dim g As DataGridView = OpenRequests()
        SelectRequest(g, "BILLNO: 5")
        ' The double-click opens the request's bill in FrmCrusherSales in view mode with ReturnSet
        ' set to AUTHENTICATION. The view shows bill SA2627-5, its party and its total.
        Raise(g, "OnDoubleClick")
        Assert.Equal("AUTHENTICATION", ReturnSet)
        Assert.True(FrmCrusherSales.ViewDate)
        Assert.Equal("SA2627-5", FrmCrusherSales.MsfView.Item(1, 0) & "")
        Assert.Equal("RAMU TRADERS", FrmCrusherSales.MsfView.Item(1, 4) & "")
        Assert.Equal(8500.0, Val(FrmCrusherSales.MsfView.Item(1, 7) & ""))
        ' ReturnSet is cleared so it does not affect later tests.
        ReturnSet = ""
    End Sub

    <Fact>
    Public Sub RequestsAreNotTouchedBeforeTheyAreListed()
        ' a double-click and an approval on the grid before Generate has listed anything
        Begin()
        MainForm.MnuAuthentication_Click(MainForm.MnuAuthentication, EventArgs.Empty)
        Dim g As DataGridView = FrmAuthentication.DataProduct
        ' Neither event may act on the empty grid; afterwards the count of listed requests must
        ' still equal all pending ones, so the Y approved nothing.
        Raise(g, "OnDoubleClick")
        Press(g, Keys.Y)
        Click(FrmAuthentication.CmdGenerate)
        Assert.Equal(Scalar(BACKDB, "select count(*) from Authentication where isnull(AcceptYN,'') in ('N','')"), g.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
    End Sub

    ' FrmDateChange
    <Fact>
    Public Sub NextDaySessionIsOpened()
        Begin()
        ' The newest session date for project 1 is read first; the form must open on it.
        Dim last As Date = Scalar(TRANDB, "select max(CurDate) from DateSession where ProjectCode=1")
        MainForm.MnuDateChange_Click(MainForm.MnuDateChange, EventArgs.Empty)
        Assert.Equal(last, FrmDateChange.DtpDate.Value.Date)
        ' The day after the last session is accepted and becomes the new newest session.
        FrmDateChange.DtpDate.Value = last.AddDays(1)
        Click(FrmDateChange.cmdSave)
        Assert.Contains("Date Changed", Seen)
        Assert.Equal(last.AddDays(1), CDate(Scalar(TRANDB, "select max(CurDate) from DateSession where ProjectCode=1")))
    End Sub

    <Fact>
    Public Sub DateSessionRules()
        Begin()
        Dim last As Date = Scalar(TRANDB, "select max(CurDate) from DateSession where ProjectCode=1")
        MainForm.MnuDateChange_Click(MainForm.MnuDateChange, EventArgs.Empty)
        Dim f As FrmDateChange = FrmDateChange
        ' The last date itself, a date three days on, and a date past the year's end are each
        ' refused with their own message, and the newest session stays the same.
        f.DtpDate.Value = last : Click(f.cmdSave)
        f.DtpDate.Value = last.AddDays(3) : Click(f.cmdSave)
        f.DtpDate.Value = ToDate.AddDays(1) : Click(f.cmdSave)
        Assert.Contains("This Date Session Already Exist", Seen)
        Assert.Contains("Date Session Not Allowed Excess Date", Seen)
        Assert.Contains("Date Not Allow Greater then Financial Year Date", Seen)
        Assert.Equal(last, CDate(Scalar(TRANDB, "select max(CurDate) from DateSession where ProjectCode=1")))
        ' The form is closed so it does not stay open for later tests.
        f.Close()
    End Sub
End Class
