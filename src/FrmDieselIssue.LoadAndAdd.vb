' Sets up a diesel receipt entry screen. On load it applies defaults that depend on the company
' code and fills the cash counter, vendor party and project lists. It then clicks Add, so the form
' opens on a blank entry. The Add handler clears the inputs, takes the rate from the most recent
' priced VehicleExpenses row for DieselCode, and resets the grid. Enter-key handlers move focus
' from project to cash counter, then branch, then date, and SendKeys F4 opens each combo's list.
' Values such as compcode, Newentry, EntMode and DieselCode are shared across these handlers.
Imports System.Data.SqlClient
Partial Public Class FrmDieselIssue
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Activated runs every time the form regains focus, so the 1250x650 size is applied again each
    ''' time the user returns, not only on first show.
    ''' </summary>
    Private Sub FrmDieselIssue_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 650
        KeyPreview = True
    End Sub

    ''' <summary>
    ''' Returns the main form to its normal view: its picture is shown again, VFrmDieselIssue is set
    ''' to False and ViewSet is called.
    ''' </summary>
    Private Sub FrmDieselIssue_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VFrmDieselIssue = False
        MainForm.ViewSet()
    End Sub

    Private Sub FrmDieselIssue_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' The DateTimePicker gets a formatted string that is converted back to a Date, so the time
        ' of day is lost and the value is midnight of today.
        DtpDate.Value = Now.ToString("dd/MMM/yyyy")

        ' Both branches assign 24, so DieselCode is 24 for every company code.
        If UCase(Trim(compcode)) = "SRR80" Or UCase(Trim(compcode)) = "SRR81" Or UCase(Trim(compcode)) = "SRR82" Or UCase(Trim(compcode)) = "SRRAP" Then
            DieselCode = 24
        Else
            DieselCode = 24
        End If

        ' Only GIRIS and YERCD see the petty cash box; for all others it is also unticked so a
        ' hidden tick cannot carry into the entry.
        If (UCase(Trim(compcode))) = "GIRIS" Or (UCase(Trim(compcode))) = "YERCD" Then
            ChkPettyCash.Visible = True
        Else
            ChkPettyCash.Checked = False
            ChkPettyCash.Visible = False
        End If

        ' Lists every cash counter not marked inactive; CmdAdd_Click may refill this list limited
        ' to the current Node_Id.
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' ", MainCon, "")
        ' Parties are VENDOR customers from the main database that have an account head, excluding
        ' rows with DE = 'Y' on either side, ordered by name.
        CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME NAME,A.CusCode CODE from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' AND ISNULL(B.Category,'')='VENDOR' Order By B.CusName", TranCon, "", 1)

        KeyPreview = True
        ' RECEIPT is the only transaction type offered, and it is preselected.
        With CboTranType
            .Items.Clear()
            .Items.Add("RECEIPT")
            .Text = .Items.Item(0)
        End With

        ' The date is enabled here only for SRRF0. CboBranch_KeyDown checks this flag to decide
        ' whether to stop on the date or skip past it.
        If UCase(Trim(compcode)) = "SRRF0" Then
            DtpDate.Enabled = True
        End If
        ' For these twelve company codes the project list is limited to project code 13.
        If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Then
            cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N' and ProjectCode in(13) Order By ProjectCode", MainCon, "")
        Else
            cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N' Order By ProjectCode", MainCon, "")
        End If
        If cboProject.Items.Count > 0 Then
            cboProject.Text = cboProject.Items.Item(0)
        Else
            If cboProject.Items.Count = 1 Then
                cboProject.Text = cboProject.Items.Item(0)
                cboProject_KeyDown(cboProject, E1)
            Else
                ' Reached when the project query returns no rows.
                MsgBox("Project Name Empty")
            End If
        End If
        ' PerformClick runs CmdAdd_Click, so the form starts in add mode before SkTimer is
        ' enabled.
        CmdAdd.Focus()
        CmdAdd.PerformClick()
        SkTimer.Enabled = True
    End Sub

    Private Sub CmdAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdAdd.Click
        EntMode = 1
        FrameView.Visible = False
        ' The reference fields are cleared only when Newentry was already True. Example: if
        ' Newentry was False, the E values survive this click, and because Newentry is then set
        ' True, the next click clears them.
        If Newentry = True Then
            ERefNo = 0 : ERecIssNo = 0 : EYearControl = "" : ERDate = "" : EBillNo = ""
        End If
        Newentry = True
        TxtTotalLTR.Text = ""
        TxtPQty.Text = ""
        TxtHRS.Text = ""
        TxtAmount.Text = ""
        TxtRate.Text = ""
        TxtQty.Text = ""
        TxtRemarks.Text = ""
        Dim mSmartSql As String
        Dim St As SqlDataReader
        ' Takes the newest non-deleted row with a positive rate for the diesel sub-code. Only the
        ' first row is read, so Val("92.5") gives "92.50". If no row matches, the rate stays
        ' blank.
        mSmartSql = "Select * from VehicleExpenses where isnull(de,'')<>'Y' and isnull(Rate,0)>0 and SubCode=" & DieselCode & " Order by RDate desc"
        St = SKDATA(mSmartSql, TranCon)
        If St.Read = True Then
            TxtRate.Text = Format(Val(St("Rate") & ""), "0.00")
        End If
        ChkPettyCash.Checked = False
        ' Leaves only the header row. Columns 1 (SubCode) and 5 (SubShName) are hidden, so the
        ' user sees Sno, Equipment, LTR and HRS.
        With MsfReport
            .Clear()
            .Rows.Count = 1
            .Row = .Rows.Count - 1
            .Cols.Count = 6
            .Item(.Row, 0) = "Sno"
            .Cols.Item(0).Width = 50
            .Item(.Row, 1) = "SubCode"
            .Cols(1).Visible = False
            .Item(.Row, 2) = "Equipment"
            .Cols.Item(2).Width = 350
            .Item(.Row, 3) = "LTR"
            .Cols.Item(3).Width = 150
            .Item(.Row, 4) = "HRS"
            .Cols.Item(4).Width = 150

            .Item(.Row, 5) = "SubShName"
            .Cols(5).Visible = False
        End With

        TxtAmount.Text = ""
        ' With exactly one project, the cash counters are narrowed to this Node_Id, with single
        ' quotes doubled for the SQL literal. The first counter is chosen and the Enter handling
        ' runs, which proceeds only if E1 carries Keys.Enter.
        If cboProject.Items.Count = 1 Then
            cboProject.Text = cboProject.Items.Item(0)
            CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and isnull(Node_id,'')='" & Replace(Trim(Node_Id), "'", "''") & "'", MainCon, "")
            If CboCashCounter.Items.Count > 0 Then
                CboCashCounter.Text = CboCashCounter.Items.Item(0)
            End If
            CboCashCounter_KeyDown(CboCashCounter, E1)
        Else
            ' With several projects, or none, the user must choose one; F4 opens the dropdown.
            cboProject.Focus()
            System.Windows.Forms.SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub CboCashCounter_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboCashCounter.Enter
        BackColorSk(eventSender, 1)
    End Sub

    Private Sub CboCashCounter_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles CboCashCounter.KeyDown
        If eventArgs.KeyCode = Keys.Enter Then
            If Trim(CboCashCounter.Text) <> "" Then
                ' For SRR09 and SRR15 the branches come from the MULTYBRANCHCODE parameter, or
                ' from DefaultBranch when that text is blank. The user must then pick a branch,
                ' and Exit Sub keeps focus from moving to the party.
                If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR15" Then
                    If Trim(CboBranch.Text) <> "" Then
                        CboBranch_KeyDown(CboBranch, eventArgs)
                    Else
                        If Trim(CboBranch.Text) = "" Then CboBranch = FillComboBox1(CboBranch, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "", 1)
                        CboBranch.Focus()
                        System.Windows.Forms.SendKeys.Send("{F4}")
                        Exit Sub
                    End If
                Else
                    ' For other companies, a DEFAULTBRANCHCODE of 0 lists all active branches by
                    ' name; any other value lists only that branch code.
                    If Trim(CboBranch.Text) = "" Then CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from Branch where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
                    ' The empty branch covers several branches, where the choice is left to the
                    ' user before focus moves on.
                    If CboBranch.Items.Count > 1 Then
                    ElseIf CboBranch.Items.Count = 1 Then
                        CboBranch.Text = CboBranch.Items.Item(0)
                        CboBranch_KeyDown(CboBranch, E1)
                    Else
                        MsgBox("Please Create Branch")
                        Exit Sub
                    End If
                End If
                CmbParty.Focus()
                System.Windows.Forms.SendKeys.Send("{F4}")
            Else
                MsgBox("Please Fill CashCounter")
                CboCashCounter.Focus()
                System.Windows.Forms.SendKeys.Send("{F4}")
                Exit Sub
            End If
        End If
    End Sub

    Private Sub CboBranch_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(eventSender, 1)
        LblHelp.Text = "SELECT THE BRANCH"
    End Sub

    Private Sub CboBranch_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If eventArgs.KeyCode = Keys.Enter Then
            ' If the date can be edited, the user stops there; otherwise its Enter handling runs
            ' straight away through E1.
            If DtpDate.Enabled = True Then DtpDate.Focus() Else DtpDate_KeyDown(DtpDate, E1)
        ElseIf eventArgs.KeyCode = Keys.F1 Then
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR15" Then
                CboBranch = FillComboBox1(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' ", MainCon, "", 1)
                CboBranch.Focus()
                System.Windows.Forms.SendKeys.Send("{F4}")
            Else
                CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code,0 Rno from Branch where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,0 Rno from Branch where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,1 Rno from Branch where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
                If CboBranch.Items.Count > 1 Then
                ElseIf CboBranch.Items.Count = 1 Then
                    CboBranch.Text = CboBranch.Items.Item(0)
                Else
                    MsgBox("Please Create Branch")
                End If
            End If
        End If
    End Sub

    Private Sub CboBranch_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(eventSender, 0)
    End Sub

    Private Sub CboCashCounter_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboCashCounter.Leave
        BackColorSk(eventSender, 0)
    End Sub


    ''' <summary>
    ''' Str is late-bound, so backcolor is resolved at run time and the object must have that
    ''' property. Pattern 1 gives aqua for focus; any other value gives white.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    Private Sub cboProject_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboProject.Enter
        BackColorSk(eventSender, 1)
        LblHelp.Text = "SELECT THE PROJECT"
    End Sub

    Private Sub cboProject_GotFocus(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles cboProject.GotFocus

    End Sub

End Class
