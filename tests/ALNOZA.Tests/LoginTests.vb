''' <summary>The start and the login form (frmSKSUNMAIN), behind the licence check.</summary>
Public Class LoginTests
    Private Sub TypePassword(ByVal ParamArray keys() As Keys)
        Forms.frmSKSUNMAIN.cbouser.Text = "ADMIN"
        Press(Forms.frmSKSUNMAIN.txtpassword, keys)
        Press(Forms.frmSKSUNMAIN.txtpassword, Windows.Forms.Keys.Enter)
    End Sub

    <Fact>
    Public Sub SeededOperatorLogsIn()
        Start()
        Forms.MainForm.DtpToDate.Value = ToDate
        Dim before As Integer = Scalar(MAINDB, "select count(*) from OperatorLog where InOut='I'")
        TypePassword(Keys.D1, Keys.D2, Keys.D3, Keys.D4)
        Assert.Equal(1.0, UserCode)
        Assert.Equal("ADMIN", UserName)
        Assert.Equal(before + 1, Scalar(MAINDB, "select count(*) from OperatorLog where InOut='I'"))
        Assert.Equal("Y", Scalar(MAINDB, "select Lok from Operator where Oper_Code=1"))
        Assert.False(Forms.frmSKSUNMAIN.panellogin.Visible)
    End Sub

    <Fact>
    Public Sub WrongPasswordIsRefused()
        Start()
        UserCode = 0
        TypePassword(Keys.D9, Keys.D9)
        Assert.Contains("Sorry Invalid Password", Seen)
        Assert.Equal(0.0, UserCode)
    End Sub
End Class
