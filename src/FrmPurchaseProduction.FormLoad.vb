' Sets up a receipt entry screen for purchases, filling its project, cash counter, vendor, branch
' and sub-product lists from SQL queries on MainCon and TranCon. Load fills the lists and then
' clicks CmdAdd, which clears the entry fields and, when there is just one project, picks a cash
' counter and chains into the cash counter and branch key handlers. Pressing Enter moves focus
' from cash counter to branch to sub-product, picking the only choice automatically where there is
' one. Several choices depend on compcode and on parameters read through SKPARAMCONTROL. Closing
' the form clears VFrmPurchaseProduction and shows MainForm's picture again.
Imports System.Data.SqlClient
Partial Public Class FrmPurchaseProduction
    Inherits System.Windows.Forms.Form

    Public WithEvents CmdOk As System.Windows.Forms.Button

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Runs each time the form activates. Load runs before the first activation, so this fixed 1250
    ''' by 650 size replaces the size set in Load. KeyPreview lets the form see key presses before
    ''' its controls do.
    ''' </summary>
    Private Sub FrmPurchaseProduction_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
    End Sub

    Private Sub FrmPurchaseProduction_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VFrmPurchaseProduction = False

        MainForm.ViewSet()
    End Sub
    Private Sub FrmPurchaseProduction_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Formats today as day, month name and year, then parses it back, so the picker holds the
        ' date with no time part.
        DtpDate.Value = CDate(Now.ToString("dd/MMM/yyyy"))
        ' Only these two company codes may use the petty cash option. For all others it is
        ' unchecked before being hidden, so it cannot carry a stale tick.
        If UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "YERCD" Then
            ChkPettyCash.Visible = True
        Else
            ChkPettyCash.Checked = False
            ChkPettyCash.Visible = False
        End If
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' ", MainCon, "")
        ' Lists vendor customers from the MAINDB database that have an account head, leaving out
        ' rows flagged Y in DE in either table.
        CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME NAME,A.CusCode CODE from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' AND ISNULL(B.Category,'')='VENDOR' Order By B.CusName", TranCon, "", 1)
        Me.Width = 1014
        Me.Height = 500
        Me.KeyPreview = True

        With CboTranType
            .Items.Clear()
            .Items.Add("RECEIPT")
            .Text = .Items.Item(0)
        End With
        ' For the listed company codes, only the project with code 13 is offered.
        If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Then
            cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N' and ProjectCode in(13) Order By ProjectCode", MainCon, "")
        Else
            cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N' Order By ProjectCode", MainCon, "")
        End If
        ' Any non-empty list starts on its first project. An empty list only shows a message.
        If cboProject.Items.Count > 0 Then
            cboProject.Text = cboProject.Items.Item(0)
        ElseIf cboProject.Items.Count = 1 Then
            cboProject.Text = cboProject.Items.Item(0)
            cboProject_KeyDown(cboProject, E1)
        Else
            MsgBox("Project Name Empty")
        End If

        ' Starts a new entry as soon as the form opens, so the user lands in an add state.
        CmdAdd.Focus()
        CmdAdd.PerformClick()
        CboSubProduct = FillComboBox1(CboSubProduct, "Select distinct SubProName Name,SubCode Code from SubProduct where isnull(PurchaseReturn,'')='Y' and isnull(active,'')<>'N' Order by Name", MainCon, "", 1)
        ' The timer is started last, after every list has been filled.
        SkTimer.Enabled = True
    End Sub

    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        EntMode = 1
        ' The E fields are reset only when Newentry was already True. If it was False, they keep
        ' their values for this add.
        If Newentry = True Then
            ERefNo = 0
            ERecIssNo = 0
            EYearControl = ""
            ERDate = ""
            EBillNo = ""
        End If
        Newentry = True
        TxtAmount.Text = ""
        TxtRate.Text = ""
        TxtQty.Text = ""
        TxtRemarks.Text = ""
        ChkPettyCash.Checked = False
        TxtAmount.Text = ""

        ' With one project, a cash counter is chosen for it straight away. The counter list is
        ' filtered by Node_Id, with single quotes doubled so the value stays inside the SQL
        ' literal.
        If cboProject.Items.Count = 1 Then
            cboProject.Text = cboProject.Items.Item(0)
            CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and isnull(Node_id,'')='" & Replace(Trim(Node_Id), "'", "''") & "'", MainCon, "")
            If CboCashCounter.Items.Count > 0 Then CboCashCounter.Text = CboCashCounter.Items.Item(0)
            ' Chains into the counter's key handler. What it does depends on the key code carried
            ' in E1.
            CboCashCounter_KeyDown(CboCashCounter, E1)
        Else
            ' With several projects or none, focus goes to the project box and F4 opens its
            ' drop-down list.
            cboProject.Focus()
            SendKeys.Send("{F4}")
        End If

    End Sub

    Private Sub CboCashCounter_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboCashCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCashCounter.KeyDown
        ' Only Enter is handled. Other keys are left to the combo box.
        If e.KeyCode = Keys.Enter Then
            If Trim(CboCashCounter.Text) = "" Then
                MsgBox("Please Fill CashCounter")
                CboCashCounter.Focus()
                SendKeys.Send("{F4}")
                Exit Sub
            End If
            ' For these two codes, a branch already entered is passed on with the same key.
            ' Otherwise the list is limited to the codes in the MULTYBRANCHCODE parameter text, or
            ' to DefaultBranch when that text is blank, and then opened for picking.
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR15" Then
                If Trim(CboBranch.Text) <> "" Then
                    Call CboBranch_KeyDown(CboBranch, e)
                Else
                    If Trim(CboBranch.Text) = "" Then
                        CboBranch = FillComboBox1(CboBranch, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "", 1)
                    End If
                    CboBranch.Focus()
                    SendKeys.Send("{F4}")
                    Exit Sub
                End If
            Else
                If Trim(CboBranch.Text) = "" Then
                    ' When DEFAULTBRANCHCODE is 0, all active branches are listed by name. When it
                    ' is, say, 3, the query becomes branchcode in(3), so only that branch is
                    ' listed.
                    CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from Branch where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
                End If

                ' With several branches, nothing is chosen and the user picks later. A single
                ' branch is selected and forwarded. An empty list stops here.
                If CboBranch.Items.Count > 1 Then
                ElseIf CboBranch.Items.Count = 1 Then
                    CboBranch.Text = CboBranch.Items.Item(0)
                    CboBranch_KeyDown(CboBranch, E1)
                Else
                    MsgBox("Please Create Branch")
                    Exit Sub
                End If
            End If
            ' Reached after any forwarded branch handler has moved focus to the date, so focus
            ' ends on the sub-product box.
            CboSubProduct.Focus()
        End If
    End Sub
    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "SELECT THE BRANCH"
    End Sub
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR15" Then
                CboBranch = FillComboBox1(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' ", MainCon, "", 1)
                CboBranch.Focus()
                SendKeys.Send("{F4}")
            Else
                CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code,0 Rno from Branch where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,0 Rno from Branch where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,1 Rno from Branch where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")

                If CboBranch.Items.Count > 1 Then
                ElseIf CboBranch.Items.Count = 1 Then
                    CboBranch.Text = CboBranch.Items.Item(0)
                Else
                    MsgBox("Please Create Branch")
                    Exit Sub
                End If
            End If
        Else
        End If
    End Sub
    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboCashCounter_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Leave
        BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' Sets backcolor through late binding, so the argument must be a control with that property.
    ''' Pattern 1 gives the aqua highlight used on Enter. Any other value restores white, as on
    ''' Leave.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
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
End Class
