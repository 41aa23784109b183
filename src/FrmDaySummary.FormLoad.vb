' Prepares the day summary form when it loads: it sizes the window, fills the project and branch
' checklists through FillListView, and sets form-wide flags from the company code and from the
' project codes found. Which branches appear depends on the company code, the HeadOffice flag or
' the MULTYBRANCHCODE parameter. The first project and branch are ticked before CmdOk is clicked
' through BeginInvoke, so the report runs with them. Pressing Enter in the date pickers moves
' focus from the start date to the end date, then to the OK button.
Partial Public Class FrmDaySummary
    Inherits System.Windows.Forms.Form

    Private Sub FrmDaySummary_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Fixes the window at 1024 by 768 pixels in the top-left corner of the screen.
        Me.Width = 1024
        Me.Height = 768
        Me.Left = 0
        Me.Top = 0
        Me.KeyPreview = True
        Me.SkTimer.Enabled = True
        '-----------FILLING PROJECT LISTVIEW
        CboProject = FillListView(CboProject, 560, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N' Order By ProjectCode", MainCon, "ALL")



        SavingsAllow = False
        LoanAllow = False
        DepositAllow = False
        FinanceAllow = False
        If UCase(Trim(compcode)) = "SKSUN" Or UCase(Trim(compcode)) = "KGL12" Then
            DepositAllow = True
        End If
        With Me.CboProject
            ' The loop starts at index 1, so the first list item is never checked for a code.
            For cnt As Integer = 1 To .Items.Count - 1
                ' The code is the number after the backtick in the item text. For "Savings`1", Mid
                ' yields "1" and Val gives 1. With no backtick, InStr returns 0 and the whole text
                ' is read instead.
                If Val(Trim(Mid(Trim(.Items(cnt).Text), InStr(Trim(.Items(cnt).Text), "`") + 1))) = 1 Then SavingsAllow = True
                If Val(Trim(Mid(Trim(.Items(cnt).Text), InStr(Trim(.Items(cnt).Text), "`") + 1))) = 2 Then LoanAllow = True
                If Val(Trim(Mid(Trim(.Items(cnt).Text), InStr(Trim(.Items(cnt).Text), "`") + 1))) = 12 Then FinanceAllow = True
            Next
        End With



        If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Then
            ' IIf evaluates both branches, so the parameter is read twice. When it is blank, the
            ' single DefaultBranch value becomes the whole IN list.
            CboBranch = FillListView(CboBranch, 550, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "")

        Else
            '------------FILLING BRANCH LISTVIEW
            If HeadOffice = False Then
                ' Quotes in the company code are doubled so the SQL literal stays intact. The
                ' subquery limits the list to the branch tied to this company.
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select BranchCode from Branch where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "")
            Else
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' ", MainCon, "ALL                 BRANCH NAME")
            End If
        End If
        ' Scrolls the list so that its first row is visible.
        If CboBranch.Items.Count >= 1 Then
            CboBranch.TopItem = CboBranch.Items(0)
        End If

        '--------CHECK FIRST PROJECT AND BRANCH
        If CboProject.Items.Count > 0 Then
            CboProject.Items(0).Checked = True
        End If
        If CboBranch.Items.Count > 0 Then
            CboBranch.Items(0).Checked = True
        End If

        '--------SET FOCUS
        CboProject.Focus()
        ' Runs the report once the form is shown, so the first project and branch must be ticked before this.
        Me.BeginInvoke(New System.Windows.Forms.MethodInvoker(AddressOf CmdOk.PerformClick))
    End Sub
    ''' <summary>
    ''' Enter moves focus forward to the end date, whose own handler then moves it to the OK button.
    ''' </summary>
    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Focus()
        End If
    End Sub
    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdOk.Focus()
        End If
    End Sub
End Class
