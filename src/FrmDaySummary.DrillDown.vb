' Handles the day-summary form's input and drill-down events. Focus moves through the project box,
' then the branch box, then the start date on Enter, and each combo turns aqua while focused
' through BackColorSk. F1 fills a combo with a lookup list from MainCon, and the branch query
' depends on compcode, HeadOffice and the MULTYBRANCHCODE parameter. Double-clicking a grid row
' reads the row's label and either opens the sales register with this form's dates and presses its
' View button, or calls one of the outstanding, payment or general fill routines.
Partial Public Class FrmDaySummary
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Exit only minimizes the form, so its controls and grid keep their values, and it shows
    ''' Picture1 again and calls ViewSet on the main form.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    Private Sub CboProject_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProject.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboProject_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboProject.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' F1 replaces the combo with the value FillListView returns, built from active
            ' projects ordered by code; rows whose Active is null count as active because of
            ' isnull.
            CboProject = FillListView(CboProject, 560, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N' Order By ProjectCode", MainCon, "ALL")
        ElseIf e.KeyCode = Keys.Return Then
            CboBranch.Focus()
        End If
    End Sub
    Private Sub LinklblExit_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        ' The link labels reuse the button handlers so both paths behave the same.
        CmdExit_Click(CmdExit, e)
    End Sub
    Private Sub LinklblOK_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        CmdOk_Click(CmdOk, e)
    End Sub
    Private Sub DtpToDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpToDate.ValueChanged
    End Sub
    Private Sub TxtFrPage_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFrPage.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Pressing Enter in the from-page box copies its value to the to-page box, so a single
            ' page is the default range.
            TxtToPage.Text = TxtFrPage.Text
        End If
    End Sub
    Private Sub CboProject_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProject.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' The main form's two date pickers are compared on every tick; once the from date passes
        ' the to date, the timer is stopped before the message so it cannot fire again, and End
        ' then terminates the whole application.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub
    ''' <summary>
    ''' Str is late-bound, so any object with a BackColor property works; pattern 1 gives aqua and
    ''' every other value gives white.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub
    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' For the listed company codes the branch list is limited to the codes stored in
            ' MULTYBRANCHCODE; when that parameter is blank it falls back to the numeric value of
            ' DefaultBranch alone.
            If Trim(UCase(compcode)) = "SRR09" Or Trim(UCase(compcode)) = "SRR13" Or Trim(UCase(compcode)) = "SRR14" Or Trim(UCase(compcode)) = "SRR15" Or Trim(UCase(compcode)) = "SRR16" Or Trim(UCase(compcode)) = "SRR17" Or Trim(UCase(compcode)) = "SRR18" Or Trim(UCase(compcode)) = "SRR19" Or Trim(UCase(compcode)) = "SRR20" Or Trim(UCase(compcode)) = "SRR21" Or Trim(UCase(compcode)) = "SRR22" Or Trim(UCase(compcode)) = "SRR23" Or Trim(UCase(compcode)) = "SRR72" Then
                ' IIf evaluates both arguments, so SKPARAMCONTROL is called in both cases. For
                ' example, with parameter text "3,5" and DefaultBranch "1" the filter is in(3,5),
                ' and with blank text it is in(1).
                CboBranch = FillListView(CboBranch, 550, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "")
            ElseIf Trim(UCase(compcode)) = "SRR18" Then
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select BranchCode from Branch where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "")
            Else
                ' Outside a head office, only the branch whose compcode matches the current
                ' company is listed; a head office sees every active branch.
                If HeadOffice = False Then
                    CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select BranchCode from Branch where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "")
                Else
                    CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' ", MainCon, "")
                End If
            End If
        ElseIf (e.KeyCode = Keys.D1 AndAlso e.Modifiers = Keys.Alt) Or (e.KeyCode = Keys.NumPad1 AndAlso e.Modifiers = Keys.Alt) Then
            ' Alt+1 checks a list that leaves out SRR18, so that code falls through to the
            ' HeadOffice test here.
            If Trim(UCase(compcode)) = "SRR09" Or Trim(UCase(compcode)) = "SRR13" Or Trim(UCase(compcode)) = "SRR14" Or Trim(UCase(compcode)) = "SRR15" Or Trim(UCase(compcode)) = "SRR16" Or Trim(UCase(compcode)) = "SRR17" Or Trim(UCase(compcode)) = "SRR19" Or Trim(UCase(compcode)) = "SRR20" Or Trim(UCase(compcode)) = "SRR21" Or Trim(UCase(compcode)) = "SRR22" Or Trim(UCase(compcode)) = "SRR23" Or Trim(UCase(compcode)) = "SRR72" Then
                ' Unlike F1, the default branch is appended to a non-blank parameter list, so
                ' "3,5" with DefaultBranch "1" gives in(3,5,1).
                CboBranch = FillListView(CboBranch, 550, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) & "," & Val(DefaultBranch)) & ") ", MainCon, "")
            Else
                If HeadOffice = False Then
                    CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select BranchCode from Branch where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "")
                Else
                    CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' ", MainCon, "")
                End If
            End If
        End If
    End Sub
    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged
    End Sub
    Private Sub MsfReport_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfReport.DoubleClick
        With MsfReport
            ' Row 0 is the header, so double-clicks there are ignored.
            If .Row <= 0 Then Exit Sub
            ' Column 5 holds the row's label and selects the target. Each sales case opens the
            ' register through the main menu handler, clears the party, sets the type and dates,
            ' and runs View. The dates pass through a dd/MMM/yyyy string, so the time of day is
            ' dropped.
            If UCase(Trim(.Item(.Row, 5) & "")) = "DELIVERY SALES" Then
                MainForm.MnuSalesRegister_Click(MainForm.MnuSalesRegister, SKClick)
                FrmSalesRegisterQ.CmbParty.Text = ""
                FrmSalesRegisterQ.CboType.Text = "DELIVERY SALES"
                FrmSalesRegisterQ.DtpFrDate.Value = Format(DtpFrDate.Value, "dd/MMM/yyyy")
                FrmSalesRegisterQ.DtpToDate.Value = Format(DtpToDate.Value, "dd/MMM/yyyy")
                ' ReturnSet1 is set to DAYREPORT before View runs, so the register can tell it was
                ' opened from this summary.
                ReturnSet1 = "DAYREPORT"
                FrmSalesRegisterQ.CmdView_Click(FrmSalesRegisterQ.CmdView, SKClick)
            ElseIf UCase(Trim(.Item(.Row, 5) & "")) = "CRUSHER SALES" Then
                MainForm.MnuSalesRegister_Click(MainForm.MnuSalesRegister, SKClick)
                FrmSalesRegisterQ.CmbParty.Text = ""
                FrmSalesRegisterQ.CboType.Text = "CRUSHER SALES"
                FrmSalesRegisterQ.DtpFrDate.Value = Format(DtpFrDate.Value, "dd/MMM/yyyy")
                FrmSalesRegisterQ.DtpToDate.Value = Format(DtpToDate.Value, "dd/MMM/yyyy")
                ReturnSet1 = "DAYREPORT"
                FrmSalesRegisterQ.CmdView_Click(FrmSalesRegisterQ.CmdView, SKClick)
            ElseIf UCase(Trim(.Item(.Row, 5) & "")) = "TOTAL SALES" Then
                MainForm.MnuSalesRegister_Click(MainForm.MnuSalesRegister, SKClick)
                FrmSalesRegisterQ.CmbParty.Text = ""
                FrmSalesRegisterQ.CboType.Text = "ALL"
                FrmSalesRegisterQ.DtpFrDate.Value = Format(DtpFrDate.Value, "dd/MMM/yyyy")
                FrmSalesRegisterQ.DtpToDate.Value = Format(DtpToDate.Value, "dd/MMM/yyyy")
                ReturnSet1 = "DAYREPORT"
                FrmSalesRegisterQ.CmdView_Click(FrmSalesRegisterQ.CmdView, SKClick)
            ElseIf UCase(Trim(.Item(.Row, 5) & "")) = "CREDIT" And .Col = 2 Then
                MainForm.MnuSalesRegister_Click(MainForm.MnuSalesRegister, SKClick)
                FrmSalesRegisterQ.CmbParty.Text = ""
                FrmSalesRegisterQ.DtpFrDate.Value = Format(DtpFrDate.Value, "dd/MMM/yyyy")
                FrmSalesRegisterQ.DtpToDate.Value = Format(DtpToDate.Value, "dd/MMM/yyyy")
                FrmSalesRegisterQ.CmdView_Click(FrmSalesRegisterQ.CmdView, SKClick)
            ElseIf UCase(Trim(.Item(.Row, 5) & "")) = "CREDIT" And .Col = 3 Then
            ElseIf UCase(Trim(.Item(.Row, 1) & "")) = "OUTSTANDING" Then
                ' The outstanding rows are matched on column 1 rather than column 5.
                OutStanding()
            ElseIf UCase(Trim(.Item(.Row, 1) & "")) = "TODAY OUTSTANDING" Then
                OutStandingToDay()
            ElseIf UCase(Trim(.Item(.Row, 5) & "")) = "PAYMENT" Then
                FillPayments()
            Else
                ' Any row that matches none of the labels, including blank ones, goes to
                ' FillGeneral.
                FillGeneral()
            End If

        End With
    End Sub
End Class
