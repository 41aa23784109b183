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
        MainForm.DtpToDate.Value = ToDate
        Scalar(MAINDB, "delete from SecurityMast where Oper_Code=1 and ControlCode='MnuVoucher'")
        Dim before As Integer = Scalar(MAINDB, "select count(*) from OperatorLog where InOut='I'")
        TypePassword(Keys.D1, Keys.D2, Keys.D3, Keys.D4)
        Assert.Equal(1.0, UserCode)
        Assert.Equal("ADMIN", UserName)
        Assert.Equal(before + 1, Scalar(MAINDB, "select count(*) from OperatorLog where InOut='I'"))
        Assert.Equal("Y", Scalar(MAINDB, "select Lok from Operator where Oper_Code=1"))
        Assert.False(frmSKSUNMAIN.panellogin.Visible)
        Assert.True(MainForm.MnuPurchase.Visible)
        Assert.False(MainForm.MnuVoucher.Visible)
        Assert.True(MainForm.MnuFile.Visible)
    End Sub

    <Fact>
    Public Sub WrongPasswordIsRefused()
        Start()
        UserCode = 0
        TypePassword(Keys.D9, Keys.D9)
        Assert.Contains("Sorry Invalid Password", Seen)
        Assert.Equal(0.0, UserCode)
    End Sub

    <Fact>
    Public Sub YearSelectRewritesYearTxtAndAttachesTheYear()
        Start()
        frmSKSUNMAIN.cmdyear()
        Assert.Equal("01/Apr/2026", frmSKSUNMAIN.LSTYEAR.Items(0).SubItems(1).Text)
        Dim created As IntPtr = frmSKSUNMAIN.LSTYEAR.Handle
        frmSKSUNMAIN.LSTYEAR.Items(0).Selected = True
        Click(frmSKSUNMAIN.cmdyearselect)
        Assert.Contains("Year Selection Success", Seen)
        Assert.True(DbAttach)
        Assert.Equal("ALNOZATRAN2627", TRANDB)
        Dim lines() As String = File.ReadAllLines(Path.Combine(SKCurDir, "year.txt"))
        Assert.Equal({"From Date  :01/Apr/2026", "To Date    :31/Mar/2027", "Setup file :ALNOZA.ini"}, lines)
    End Sub

    ''' <summary>Exit ends the program (End), so the login and the exit run in a process of their own (tests/ChildRunner).</summary>
    <Fact>
    Public Sub ExitLogsOutAndReleasesTheOperator()
        Start()
        Dim bin As String = AppDomain.CurrentDomain.BaseDirectory
        Dim info As New ProcessStartInfo("mono", """" & Path.Combine(bin, "ChildRunner.exe") & """ """ & GetType(LoginTests).Assembly.Location & """ " & GetType(LoginTests).FullName & " LoginAndExitInChild " & Port & " """ & Folder & """")
        info.UseShellExecute = False : info.RedirectStandardError = True
        Dim child As Process = Process.Start(info)
        Dim err As String = child.StandardError.ReadToEnd()
        child.WaitForExit()
        Assert.True(child.ExitCode = 0, "the exit did not end the program (" & child.ExitCode & "): " & err)
        Assert.Equal(1, CInt(Scalar(MAINDB, "select count(*) from OperatorLog where Oper_Code=1 and InOut='O' and Remarks like 'LOGOUT%'")))
        Assert.Equal("", Scalar(MAINDB, "select Lok from Operator where Oper_Code=1") & "")
    End Sub

    Public Shared Sub LoginAndExitInChild(ByVal args() As String)
        Port = CInt(args(0)) : Folder = args(1)
        Start()
        MainForm.DtpToDate.Value = ToDate
        frmSKSUNMAIN.cbouser.Text = "ADMIN"
        Press(frmSKSUNMAIN.txtpassword, Keys.D1, Keys.D2, Keys.D3, Keys.D4, Keys.Enter)
        Click(frmSKSUNMAIN.cmdexit)
    End Sub
End Class
