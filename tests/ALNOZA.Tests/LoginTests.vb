''' <summary>The start and the login form (frmSKSUNMAIN), behind the licence check.</summary>
Public Class LoginTests
    Private Sub TypePassword(ByVal ParamArray keys() As Keys)
        frmSKSUNMAIN.cbouser.Text = "ADMIN"
        Press(frmSKSUNMAIN.txtpassword, keys)
        Press(frmSKSUNMAIN.txtpassword, Windows.Forms.Keys.Enter)
    End Sub

    <Fact>
    Public Sub SeededOperatorLogsInAndSeesTheMenusHisRowsAllow()
        Start()
        ' Every login typed by hand in this class, including those in the child-process methods,
        ' first sets MainForm.DtpToDate to ToDate.
        MainForm.DtpToDate.Value = ToDate
        ' This hides MnuVoucher for operator 1 before he logs in. The menu checks below can then
        ' tell his own SecurityMast rows apart from the menus shown by default.
        Scalar(MAINDB, "update SecurityMast set Visible='N' where Oper_Code=1 and ControlCode='MnuVoucher'")
        ' Login rows are counted before and after, so the check needs exactly one new 'I' row
        ' whatever the seed already holds.
        Dim before As Integer = Scalar(MAINDB, "select count(*) from OperatorLog where InOut='I'")
        TypePassword(Keys.D1, Keys.D2, Keys.D3, Keys.D4)
        Assert.Equal(1.0, UserCode)
        Assert.Equal("ADMIN", UserName)
        Assert.Equal(before + 1, Scalar(MAINDB, "select count(*) from OperatorLog where InOut='I'"))
        ' The login sets Lok to 'Y'. ExitLogsOutAndReleasesTheOperator checks that File > Exit
        ' clears it again.
        Assert.Equal("Y", Scalar(MAINDB, "select Lok from Operator where Oper_Code=1"))
        Assert.False(frmSKSUNMAIN.panellogin.Visible)
        ' MnuPurchase and MnuFile stay visible, which shows that only the menu whose row was set
        ' to 'N' is hidden.
        Assert.True(MainForm.MnuPurchase.Visible)
        Assert.False(MainForm.MnuVoucher.Visible)
        Assert.True(MainForm.MnuFile.Visible)
    End Sub

    <Fact>
    Public Sub FileLoginBringsTheLoginPanelBack()
        Start()
        MainForm.DtpToDate.Value = ToDate
        TypePassword(Keys.D1, Keys.D2, Keys.D3, Keys.D4)
        ' The form is minimised first, so the state check at the end can show that File > Login
        ' restores it to Normal.
        frmSKSUNMAIN.WindowState = FormWindowState.Minimized
        Dim shown As Boolean ' the login form itself is never shown here (its Load is the licence check): the panel's own change
        AddHandler frmSKSUNMAIN.panellogin.VisibleChanged, Sub() shown = True
        MainForm.MnuLogin.PerformClick()
        Assert.True(shown)
        Assert.Equal(FormWindowState.Normal, frmSKSUNMAIN.WindowState)
    End Sub

    <Fact>
    Public Sub HomeShowsTheHomePicture()
        Login()
        ' Opening the security master hides Picture1, which gives the home page something to bring
        ' back.
        MainForm.MnuSecurityMaster.PerformClick()
        Assert.False(MainForm.Picture1.Visible)
        MainForm.MnuhomePage.PerformClick()
        Assert.True(MainForm.Picture1.Visible)
    End Sub

    <Fact>
    Public Sub SessionDatesAreTheServersDayAndTheYear()
        Login()
        ' With no DateSession row for project 1, the date-change form and MainForm's pickers must
        ' take FrDate, ToDate and ServerDate as asserted.
        Tran("delete from DateSession where ProjectCode=1")
        MainForm.MnuDateChange.PerformClick()
        Assert.Equal(FrDate, FrmDateChange.DtpDate.Value.Date)
        Assert.Equal(ToDate, MainForm.DtpFinancialYearToDate.Value)
        Assert.Equal(ServerDate, MainForm.DtpServerDate.Value)
    End Sub

    <Fact>
    Public Sub DateChangeLeavesMainFormOpen()
        Login()
        Dim resized As Boolean ' no window manager here iconifies MainForm: its minimising shows as a resize
        AddHandler MainForm.Resize, Sub() resized = True
        MainForm.MnuDateChange.PerformClick()
        Assert.False(resized)
        Assert.NotEqual(FormWindowState.Minimized, MainForm.WindowState)
    End Sub

    <Fact>
    Public Sub SecuritySaveWithNothingChangedSucceeds()
        Login()
        MainForm.MnuSecurityMaster.PerformClick()
        ' Saving with no edits must still report "Saved". Seen collects every message the program
        ' shows.
        Click(FrmSecurity.CmdSave)
        Assert.Contains("Saved", Seen)
    End Sub

    ''' <summary>F2 on EXIT logs in, adds the operator's missing security rows and ends the program (tests/ChildRunner).</summary>
    <Fact>
    Public Sub F2OnExitAddsTheMissingSecurityRows()
        Start()
        ' The MnuVoucher row is deleted. The child's F2 must write it again, and the check below
        ' expects it written as not visible ('N').
        Scalar(MAINDB, "delete from SecurityMast where Oper_Code=1 and ControlCode='MnuVoucher'")
        EndsInChild("GenerateSecurityInChild")
        ' Appending "" turns a missing row (Nothing) into an empty string, so the comparison with
        ' "N" fails cleanly instead of throwing.
        Assert.Equal("N", Scalar(MAINDB, "select Visible from SecurityMast where Oper_Code=1 and ControlCode='MnuVoucher'") & "")
    End Sub

    ''' <summary>
    ''' This runs in the child process. args carry the port and folder passed by EndsInChild, and
    ''' they must be set before Start so the child reaches this test's server and program folder.
    ''' </summary>
    Public Shared Sub GenerateSecurityInChild(ByVal args() As String)
        Port = CInt(args(0)) : Folder = args(1)
        Start()
        MainForm.DtpToDate.Value = ToDate
        frmSKSUNMAIN.cbouser.Text = "ADMIN"
        Press(frmSKSUNMAIN.txtpassword, Keys.D1, Keys.D2, Keys.D3, Keys.D4)
        ' The password is typed without Enter. F2 on the exit button then does the login, the
        ' security rows and the End.
        Press(frmSKSUNMAIN.cmdexit, Keys.F2)
    End Sub

    <Fact>
    Public Sub HelpShowsTheLoginTopic()
        Start()
        Click(frmSKSUNMAIN.HelpPict)
        Assert.Contains("Sorry Invalid Password", FrmHelp.TxtHelp.Text)
        FrmHelp.Close()
    End Sub

    <Fact>
    Public Sub WrongPasswordIsRefused()
        Start()
        ' UserCode is reset first, so the closing check shows that the refused login set no
        ' operator.
        UserCode = 0
        TypePassword(Keys.D9, Keys.D9)
        Assert.Contains("Sorry Invalid Password", Seen)
        Assert.Equal(0.0, UserCode)
    End Sub

    <Fact>
    Public Sub YearSelectRewritesYearTxtAndAttachesTheYear()
        Start()
        ' cmdyear fills LSTYEAR. The second column of the first item holds that year's from-date.
        frmSKSUNMAIN.cmdyear()
        Assert.Equal("01/Apr/2026", frmSKSUNMAIN.LSTYEAR.Items(0).SubItems(1).Text)
        ' Reading Handle forces the list view's window to be created before an item is selected in
        ' it.
        Dim created As IntPtr = frmSKSUNMAIN.LSTYEAR.Handle
        frmSKSUNMAIN.LSTYEAR.Items(0).Selected = True
        Click(frmSKSUNMAIN.cmdyearselect)
        Assert.Contains("Year Selection Success", Seen)
        Assert.True(DbAttach)
        ' Selecting the year that starts 01/Apr/2026 makes TRANDB the 2026-27 transaction
        ' database.
        Assert.Equal("ALNOZATRAN2627", TRANDB)
        ' year.txt is rewritten as exactly these three lines, in this order.
        Assert.Equal({"From Date  :01/Apr/2026", "To Date    :31/Mar/2027", "Setup file :ALNOZA.ini"}, File.ReadAllLines(Path.Combine(SKCurDir, "year.txt")))
    End Sub

    ''' <summary>The Shared Sub method of this class in a process of its own (tests/ChildRunner), on this test's server and
    ''' program folder: the program's End must end it.</summary>
    Private Sub EndsInChild(ByVal method As String)
        Dim bin As String = AppDomain.CurrentDomain.BaseDirectory
        ' This runs ChildRunner.exe under mono. Its arguments are the test assembly, this class's
        ' full name, the method name, Port and the quoted Folder, which name the Shared Sub to run
        ' and where it points.
        Dim info As New ProcessStartInfo("mono", """" & Path.Combine(bin, "ChildRunner.exe") & """ """ & GetType(LoginTests).Assembly.Location & """ " & GetType(LoginTests).FullName & " " & method & " " & Port & " """ & Folder & """")
        info.UseShellExecute = False : info.RedirectStandardError = True
        Dim child As Process = Process.Start(info)
        ' Standard error is read to the end before WaitForExit, so a child that writes a lot
        ' cannot block on a full pipe while the parent waits.
        Dim err As String = child.StandardError.ReadToEnd()
        child.WaitForExit()
        ' Only exit code 0 passes. The message carries the child's standard error to explain a
        ' failure.
        Assert.True(child.ExitCode = 0, "the program did not end (" & child.ExitCode & "): " & err)
    End Sub

    ''' <summary>File > Exit after a login ends the program (End), so the login and the exit run in a process of their own.</summary>
    <Fact>
    Public Sub ExitLogsOutAndReleasesTheOperator()
        Start()
        EndsInChild("LoginAndExitInChild")
        ' After the child's exit there must be exactly one logout row ('O', remarks starting
        ' LOGOUT) for operator 1.
        Assert.Equal(1, CInt(Scalar(MAINDB, "select count(*) from OperatorLog where Oper_Code=1 and InOut='O' and Remarks like 'LOGOUT%'")))
        ' Lok must be cleared to empty or NULL. Appending "" makes both of these compare as "".
        Assert.Equal("", Scalar(MAINDB, "select Lok from Operator where Oper_Code=1") & "")
    End Sub

    Public Shared Sub LoginAndExitInChild(ByVal args() As String)
        LoginAndExitAs("ADMIN", args)
    End Sub

    ''' <summary>In the child process: logs the operator in with the password 1234 and exits through File > Exit.</summary>
    Private Shared Sub LoginAndExitAs(ByVal user As String, ByVal args() As String)
        Port = CInt(args(0)) : Folder = args(1)
        Start()
        MainForm.DtpToDate.Value = ToDate
        frmSKSUNMAIN.cbouser.Text = user
        ' Unlike GenerateSecurityInChild, Enter is pressed here, so the login completes before
        ' File > Exit.
        Press(frmSKSUNMAIN.txtpassword, Keys.D1, Keys.D2, Keys.D3, Keys.D4, Keys.Enter)
        MainForm.MnuExit.PerformClick()
    End Sub

    ''' <summary>An operator whose name has an apostrophe logs in (his login row is written) and out.</summary>
    <Fact>
    Public Sub OperatorNamedWithAnApostropheLogsInAndOut()
        Start()
        ' The apostrophe is doubled inside the SQL literal, so the stored OperName holds a single
        ' one.
        Scalar(MAINDB, "INSERT INTO Operator (Oper_Code, OperName, OperPass, Active, Retd, OperLevel, Lok) VALUES (9, 'D''SOUZA', NCHAR(235) + NCHAR(236) + NCHAR(237) + NCHAR(238), 'Y', 'N', 'Y', '')")
        EndsInChild("ApostropheLoginAndExitInChild")
        ' The login row's OperName must match the name with its apostrophe intact.
        Assert.Equal(1, CInt(Scalar(MAINDB, "select count(*) from OperatorLog where Oper_Code=9 and OperName='D''SOUZA' and InOut='I'")))
        Assert.Equal(1, CInt(Scalar(MAINDB, "select count(*) from OperatorLog where Oper_Code=9 and InOut='O'")))
    End Sub

    Public Shared Sub ApostropheLoginAndExitInChild(ByVal args() As String)
        ' The child passes the name as a user would type it, with a single apostrophe.
        LoginAndExitAs("D'SOUZA", args)
    End Sub
End Class
