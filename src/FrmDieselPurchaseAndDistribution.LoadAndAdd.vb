' Drives the entry screen for diesel receipts from vendors as a chain of keyboard steps. Load
' fills the cash counter, vendor and project lists and then clicks Add, which resets the fields
' and the grid. Pressing Enter in each combo fills or checks the next list before moving focus
' onward through project, cash counter, branch and party. Several handlers call each other
' directly with the shared E1 argument, so a list with a single choice is accepted and the chain
' advances without a key press. The company code in compcode decides which projects and branches
' are offered and whether petty cash is shown.
Partial Public Class FrmDieselPurchaseAndDistribution
    Inherits System.Windows.Forms.Form

    Public WithEvents Button1 As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Activated fires after Load and again on every reactivation, so this 1250 by 650 size
    ''' replaces the 1014 by 500 set in Load each time the form gains focus.
    ''' </summary>
    Private Sub FrmDieselPurchaseAndDistribution_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyClass.Activated
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
    End Sub

    Private Sub FrmDieselPurchaseAndDistribution_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyClass.FormClosed
        ' On close, MainForm's picture is shown again, VFrmDieselPurchaseAndDistribution goes back
        ' to False, and MainForm.ViewSet is called last.
        MainForm.Picture1.Visible = True
        VFrmDieselPurchaseAndDistribution = False
        MainForm.ViewSet()
    End Sub
    Private Sub FrmDieselPurchaseAndDistribution_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyClass.Load
        ' The string built from Now carries only day, month and year, so the value stored back has
        ' no time of day.
        DtpDate.Value = Now.ToString("dd/MMM/yyyy")
        ' Petty cash is offered only for the GIRIS and YERCD company codes; for all others it is
        ' also unchecked, so the hidden box cannot stay ticked.
        If UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "YERCD" Then
            ChkPettyCash.Visible = True
        Else
            ChkPettyCash.Checked = False
            ChkPettyCash.Visible = False
        End If
        ' This first list holds every active cash counter; later steps may refill it with only the
        ' counters whose Node_id matches this node.
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' ", MainCon, "")
        ' The party list joins account heads in the transaction database to customers in MAINDB.
        ' It keeps only VENDOR-category rows not marked deleted in either table, sorted by name.
        CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME NAME,A.CusCode CODE from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' AND ISNULL(B.Category,'')='VENDOR' Order By B.CusName", TranCon, "", 1)
        With Me
            .Width = 1014
            .Height = 500
            .KeyPreview = True
            With CboTranType
                .Items.Clear()
                .Items.Add("RECEIPT")
                .Text = .Items(0)
            End With

            ' For these twelve SRR company codes the project list is limited to project code 13;
            ' cboProject_KeyDown repeats the same test, so both places must change together.
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Then
                cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N' and ProjectCode in(13) Order By ProjectCode", MainCon, "")
            Else
                cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N' Order By ProjectCode", MainCon, "")
            End If

            ' The first project is preselected whenever the list has any rows; an empty list only
            ' shows a message.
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
            ' PerformClick runs CmdAdd_Click at once, so the form opens in add mode with cleared
            ' fields and grid headers before SkTimer starts.
            .CmdAdd.Focus()
            .CmdAdd.PerformClick()
            .SkTimer.Enabled = True
        End With
    End Sub

    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        ' Newentry is tested before being set to True, so the first Add after it was False keeps
        ' the E-prefixed values, while every later Add clears them to zero or empty.
        EntMode = 1
        FrameView.Visible = False
        If Newentry = True Then
            ERefNo = 0
            ERecIssNo = 0
            EYearControl = ""
            ERDate = ""
            EBillNo = ""
        End If
        Newentry = True
        TxtTotalLTR.Text = ""
        TxtPQty.Text = ""
        TxtHRS.Text = ""
        TxtAmount.Text = ""
        TxtRate.Text = ""
        TxtQty.Text = ""
        TxtRemarks.Text = ""
        ChkPettyCash.Checked = False
        ' Rebuilds the grid as a single header row of six columns; SubCode in column 1 and
        ' SubShName in column 5 are hidden, so only Sno, Equipment, LTR and HRS show.
        With MsfReport
            .Clear()
            .Rows.Count = 1
            .Row = .Rows.Count - 1
            .Cols.Count = 6
            .Item(.Row, 0) = "Sno"
            .Cols(0).Width = 50
            .Item(.Row, 1) = "SubCode"
            .Cols(1).Visible = False
            .Item(.Row, 2) = "Equipment"
            .Cols(2).Width = 350
            .Item(.Row, 3) = "LTR"
            .Cols(3).Width = 150
            .Item(.Row, 4) = "HRS"
            .Cols(4).Width = 150
            .Item(.Row, 5) = "SubShName"
            .Cols(5).Visible = False
        End With



        Me.TxtAmount.Text = ""
        ' With exactly one project the choice is automatic: the cash counters are refilled for
        ' this node, the first one is picked, and CboCashCounter_KeyDown is called with E1 to
        ' continue. Quotes in Node_Id are doubled to keep the SQL literal intact. Otherwise focus
        ' goes to the project list and F4 opens its drop-down.
        If cboProject.Items.Count = 1 Then
            cboProject.Text = cboProject.Items(0)
            CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and isnull(Node_id,'')='" & Replace(Trim(Node_Id), "'", "''") & "'", MainCon, "")
            If CboCashCounter.Items.Count > 0 Then
                CboCashCounter.Text = CboCashCounter.Items(0)
            End If
            CboCashCounter_KeyDown(CboCashCounter, E1)
        Else
            cboProject.Focus()
            System.Windows.Forms.SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub CboCashCounter_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboCashCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCashCounter.KeyDown
        ' Key code 13 is Enter, and any other key is ignored. An empty cash counter keeps the
        ' focus here with the drop-down reopened.
        If e.KeyCode = 13 Then
            If Trim(CboCashCounter.Text) <> "" Then
                ' For SRR09 and SRR15, a filled branch is passed to CboBranch_KeyDown with the
                ' same Enter arguments, and control then still reaches the party step below. An
                ' empty branch is filled from the MULTYBRANCHCODE text, or from DefaultBranch when
                ' that text is blank. The user must then pick a branch, so the method exits before
                ' the party step.
                If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR15" Then
                    If Trim(CboBranch.Text) <> "" Then
                        CboBranch_KeyDown(CboBranch, e)
                    Else
                        If Trim(CboBranch.Text) = "" Then
                            CboBranch = FillComboBox1(CboBranch, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "", 1)
                        End If
                        CboBranch.Focus()
                        System.Windows.Forms.SendKeys.Send("{F4}")
                        Exit Sub
                    End If
                Else
                    ' Other companies fill an empty branch list from DEFAULTBRANCHCODE: 0 loads
                    ' all active branches by name, while a value such as 5 loads only branch 5.
                    ' More than one row leaves the choice to the user, one row is selected and
                    ' forwarded with E1, and no rows stop the chain with a message.
                    If Trim(CboBranch.Text) = "" Then
                        CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from Branch where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
                    End If
                    If CboBranch.Items.Count > 1 Then
                    Else
                        If CboBranch.Items.Count = 1 Then
                            CboBranch.Text = CboBranch.Items(0)
                            CboBranch_KeyDown(CboBranch, E1)
                        Else
                            MsgBox("Please Create Branch")
                            Exit Sub
                        End If
                    End If
                End If
                ' Every path that reaches this point opens the party drop-down, so the vendor is
                ' chosen next.
                CmbParty.Focus()
                System.Windows.Forms.SendKeys.Send("{F4}")
            Else
                MsgBox("Please Fill CashCounter")
                CboCashCounter.Focus()
                System.Windows.Forms.SendKeys.Send("{F4}")
            End If

        End If


    End Sub

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "SELECT THE BRANCH"
    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        ' Enter only moves on to the date and F1 reloads the list; every other key is ignored.
        If e.KeyCode = Keys.Enter Then
            DtpDate.Focus()
            Exit Sub
        End If
        If e.KeyCode = Keys.F1 Then
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR15" Then
                CboBranch = FillComboBox1(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' ", MainCon, "", 1)

                CboBranch.Focus()
                System.Windows.Forms.SendKeys.Send("{F4}")
            Else
                ' With DEFAULTBRANCHCODE nonzero, the union ranks that branch 0 and all other
                ' branches 1. For a value of 5, branch 5 is listed first and the rest follow. With
                ' 0, all active branches load in name order.
                CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code,0 Rno from Branch where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,0 Rno from Branch where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,1 Rno from Branch where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
                If CboBranch.Items.Count > 1 Then
                Else
                    If CboBranch.Items.Count = 1 Then
                        CboBranch.Text = CboBranch.Items(0)
                    Else
                        MsgBox("Please Create Branch")
                    End If
                End If
            End If
            Exit Sub
        End If
    End Sub
    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboCashCounter_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Leave
        BackColorSk(sender, 0)
    End Sub
    'Backcolor Of all Controls

    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        ' Str is late bound, so any control with a BackColor property works. Pattern 1 marks the
        ' focused control aqua, and any other value restores white.
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If

    End Sub
    Private Sub cboProject_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProject.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "SELECT THE PROJECT"
    End Sub
    Private Sub cboProject_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProject.GotFocus
    End Sub
    Private Sub cboProject_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboProject.KeyDown
        ' F1 reloads the projects with the same company-code filter as Load and preselects the
        ' first one. Enter refills this node's cash counters and continues to
        ' CboCashCounter_KeyDown, as CmdAdd_Click does when there is a single project.
        If e.KeyCode = Keys.F1 Then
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
            CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and isnull(Node_id,'')='" & Replace(Trim(Node_Id), "'", "''") & "'", MainCon, "")
            If CboCashCounter.Items.Count > 0 Then
                CboCashCounter.Text = CboCashCounter.Items(0)
            End If
            CboCashCounter_KeyDown(CboCashCounter, E1)
        End If
    End Sub


    Private Sub DtpDate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpDate.Enter
        LblHelp.Text = "SELECT THE DATE"
    End Sub

    Private Sub DtpDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Reformatting drops the time of day before the value is compared with
            ' MainForm.DtpServerDate rather than the local clock; a later date keeps the focus
            ' here.
            DtpDate.Value = Strings.Format(DtpDate.Value, "dd/MMM/yyyy")
            If DtpDate.Value > MainForm.DtpServerDate.Value Then
                MsgBox("Not Accept Future Date ")
                DtpDate.Focus()
                Exit Sub
            End If
            CmbParty.Focus()
        End If
    End Sub
End Class
