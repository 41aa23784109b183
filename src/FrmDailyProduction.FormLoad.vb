' Runs the daily production entry form and its opening selection chain: project, then cash
' counter, then branch, then shift. Loading fills the project and cash counter lists and triggers
' the Add button. Enter in each combo then fills the next list, narrowed by the company code in
' compcode and by parameter settings. Each chained step auto-selects when only one row exists.
' Entering one of the three combos highlights it and leaving restores it, both through
' BackColorSk. Closing the form shows MainForm's picture again, clears the VFrmDailyProduction
' flag and calls MainForm.ViewSet.
Partial Public Class FrmDailyProduction
    Inherits System.Windows.Forms.Form

    Private Sub FrmDailyProduction_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VFrmDailyProduction = False
        MainForm.ViewSet()
    End Sub

    Private Sub FrmDailyProduction_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label100.Text = "Sup"
        Dim vchk As Boolean
        ' Company codes SRR80, SRR81, SRR82 and SRRAP get the "RBM Sup" caption, and every other
        ' code gets "KBM Sup". Comparison is trimmed and upper-cased, so " srr80" also matches.
        vchk = UCase(Trim(compcode)) = "SRR80" Or UCase(Trim(compcode)) = "SRR81" Or UCase(Trim(compcode)) = "SRR82" Or UCase(Trim(compcode)) = "SRRAP"
        If vchk = True Then
            Label100.Text = "RBM Sup"
        Else
            Label100.Text = "KBM Sup"
        End If
        Label100.Refresh()

        DtpTranDate.Value = Now.ToString("dd/MMM/yyyy")

        ' This first fill lists every active cash counter. Pressing Enter on cboProject later
        ' refills it, keeping only counters whose Node_id equals this machine's Node_Id.
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' ", MainCon, "")
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True


        cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N' Order By ProjectCode", MainCon, "")
        ' If any active project exists, the first one by ProjectCode is preselected. When the list
        ' is empty, the user is told that no project exists.
        If cboProject.Items.Count > 0 Then
            cboProject.Text = cboProject.Items(0)
        Else
            If cboProject.Items.Count = 1 Then
                cboProject.Text = cboProject.Items(0)
                cboProject_KeyDown(cboProject, E1)
            Else
                MsgBox("Project Name Empty")
            End If
        End If
        CmdAdd.Focus()
        ' Clicking Add here runs that button's handler as soon as the form loads, before the user
        ' acts.
        CmdAdd.PerformClick()


        SkTimer.Enabled = True

    End Sub

    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick

    End Sub

    Private Sub cboProject_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProject.Enter
        BackColorSk(sender, 1)
    End Sub


    Private Sub cboProject_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProject.GotFocus


    End Sub

    Private Sub cboProject_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboProject.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' For company codes SRR09 and SRR13 to SRR23, F1 limits the project list to
            ' ProjectCode 13. Every other company sees all active projects.
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Then
                cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N' and ProjectCode in(13) Order By ProjectCode", MainCon, "")
            Else
                cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N' Order By ProjectCode", MainCon, "")
            End If
            If cboProject.Items.Count > 0 Then
                cboProject.Text = cboProject.Items(0)
            Else
                MsgBox("Project Name Empty")
            End If
        ElseIf e.KeyCode = Keys.Enter Then
            ' Single quotes in Node_Id are doubled so the value stays a valid SQL string literal.
            CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and isnull(Node_id,'')='" & Replace(Trim(Node_Id), "'", "''") & "'", MainCon, "")
            If CboCashCounter.Items.Count > 0 Then CboCashCounter.Text = CboCashCounter.Items(0)
            ' Passes E1 to the cash counter handler, which only acts when its key is Enter.
            CboCashCounter_KeyDown(CboCashCounter, E1)
        End If
    End Sub

    Private Sub CboCashCounter_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboCashCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCashCounter.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboCashCounter.Text) <> "" Then
                ' For SRR09 and SRR15, a branch already chosen is passed on as the same Enter key,
                ' which moves focus to CboShift. With no branch, the list is filled from the
                ' MULTYBRANCHCODE parameter text, or from DefaultBranch when that text is blank.
                ' The list is then dropped open with F4.
                If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR15" Then
                    If Trim(CboBranch.Text) <> "" Then
                        CboBranch_KeyDown(CboBranch, e)
                    ElseIf Trim(CboBranch.Text) = "" Then
                        CboBranch = FillComboBox1(CboBranch, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "", 1)
                        CboBranch.Focus()
                        SendKeys.Send("{F4}")
                    End If
                Else
                    If Trim(CboBranch.Text) = "" Then
                        ' A DEFAULTBRANCHCODE of 0, or text that is not a number (Val gives 0),
                        ' lists all active branches by name. Otherwise only that one code is
                        ' listed, for example 5 gives just branch 5.
                        CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from Branch where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
                    End If
                    ' More than one branch leaves the choice to the user. Exactly one is selected
                    ' and forwarded, and none shows a message.
                    If CboBranch.Items.Count > 1 Then
                    ElseIf CboBranch.Items.Count = 1 Then
                        CboBranch.Text = CboBranch.Items(0)
                        CboBranch_KeyDown(CboBranch, E1)
                    Else
                        MsgBox("Please Create Branch")
                    End If
                End If
            Else
                MsgBox("Please Fill CashCounter")
                CboCashCounter.Focus()
                SendKeys.Send("{F4}")
            End If
        End If
    End Sub

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboShift.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR15" Then
                CboBranch = FillComboBox1(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' ", MainCon, "", 1)
                CboBranch.Focus()
                SendKeys.Send("{F4}")
            Else
                ' F1 here lists the default branch first (Rno 0) and then every other active
                ' branch (Rno 1), sorted by rno. For example, DEFAULTBRANCHCODE 5 puts branch 5 on
                ' top.
                CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code,0 Rno from Branch where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,0 Rno from Branch where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,1 Rno from Branch where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
                If CboBranch.Items.Count > 1 Then
                ElseIf CboBranch.Items.Count = 1 Then
                    CboBranch.Text = CboBranch.Items(0)
                Else
                    MsgBox("Please Create Branch")
                End If
            End If
        End If
    End Sub

    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboCashCounter_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Str is late-bound as Object, so any control with a BackColor property works. Pattern 1
    ''' highlights the control in aqua on Enter, and any other value resets it to white on Leave.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Int32)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    Private Sub cboProject_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProject.Leave
        BackColorSk(sender, 0)
    End Sub

End Class
