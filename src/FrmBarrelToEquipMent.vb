''' <summary>
''' Records the transfer of litres to equipment as paired stock entries, with a hours reading for
''' each equipment item. A keyboard-driven chain of Enter handlers walks the user through the fields
''' in order: project, cash counter, branch, date, party, bill number, quantity, rate, remarks,
''' equipment, litres and hours. Each completed hours entry appends a row to the MsfReport grid.
''' Save then writes, in one SQL transaction, a receipt ('R') and an issue ('I') VehicleExpenses row
''' for every grid row. It also marks earlier open issue rows for the same equipment as adjusted.
''' The grid, EntMode, Newentry and TRANS are the state these handlers share.
''' </summary>
Public Class FrmBarrelToEquipMent
    Dim RelBillNo As String
    Dim RelRecIssNo As Long
    Dim RelRno As Long
    Dim r As Integer
    Dim StrAgainstCode As Double
    Dim SalesMan As Double
    Dim StrProjectCode As Integer
    Dim RecTotal As Double
    Dim StartRno As Double
    ''' <summary>
    ''' Newentry starts False, so the first CmdAdd_Click (run from Load) keeps the E* edit fields;
    ''' every later call clears them before Newentry is set True again.
    ''' </summary>
    Dim SkChk, Newentry As Boolean
    Dim b As String
    Dim DefaultWt As Double
    Dim SkCon As String
    Dim StrInsert, StrColumn As String
    Dim PStrInsert, PStrColumn As String
    ''' <summary>
    ''' Transaction opened in Save on its own connection; the normal path and the L1 error label
    ''' both use it, to commit or roll back.
    ''' </summary>
    Dim TRANS As SqlClient.SqlTransaction
    Dim MAINS As SqlClient.SqlTransaction
    ''' <summary>
    ''' Chooses the confirmation prompt in Save: 1 asks to add, 2 asks to edit. Any other value
    ''' leaves ResultSave empty, so nothing is saved. Only CmdAdd_Click sets it here, always to 1.
    ''' </summary>
    Dim EntMode As Integer
    Dim ERefNo As Double
    Dim ERecIssNo As Double
    Dim ReturnCash1 As Double
    Dim RecdCash As Double
    Dim SRDiscount As Double
    Dim RsCus As SqlClient.SqlDataReader
    Dim RsCus1 As SqlClient.SqlDataReader
    Dim EYearControl, ERDate, EBillNo As String
    Dim PrnCompID1, PrnStrStr, PrnStrStr1 As String

    ''' <summary>
    ''' Runs on every activation, after Load, so the 1250x650 size replaces the 1014x500 set in
    ''' Load.
    ''' </summary>
    Private Sub FrmBarrelToEquipMent_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
    End Sub
    ''' <summary>
    ''' Restores the main form's picture, resets the VFrmBarrelToEquipMent flag to False and calls
    ''' MainForm.ViewSet.
    ''' </summary>
    Private Sub FrmBarrelToEquipMent_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VFrmBarrelToEquipMent = False
        MainForm.ViewSet()
    End Sub
    Private Sub FrmBarrelToEquipMent_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Formatting to "dd/MMM/yyyy" drops the time part, so later comparisons with the server
        ' date compare whole days.
        DtpDate.Value = Now.ToString("dd/MMM/yyyy")
        ' The petty cash checkbox is shown only for these two company codes. For every other
        ' company it is hidden and forced off.
        If UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "YERCD" Then
            ChkPettyCash.Visible = True
        Else
            ChkPettyCash.Checked = False
            ChkPettyCash.Visible = False
        End If

        ' Combo items follow a "Name`Code" pattern built by FillComboBox. Every handler below
        ' reads the code back as the text after the backtick.
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' ", MainCon, "")
        CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME NAME,A.CusCode CODE from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y'  AND ISNULL(A.AcGroup,'')='EXPENSES' Order By B.CusName", TranCon, "", 1)
        Me.Width = 1014
        Me.Height = 500
        Me.KeyPreview = True
        With CboTranType
            .Items.Clear()
            .Items.Add("RECEIPT")
            .Text = .Items(0)
        End With

        ' For this fixed list of company codes, the project list is limited to ProjectCode 13. All
        ' other companies see every active project. cboProject_KeyDown repeats the same rule on
        ' F1.
        If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Then
            cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N' and ProjectCode in(13) Order By ProjectCode", MainCon, "")
        Else
            cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N' Order By ProjectCode", MainCon, "")
        End If
        ' Selects the first project when the list has any entries; otherwise it only shows a
        ' message.
        If cboProject.Items.Count > 0 Then cboProject.Text = cboProject.Items(0) Else If cboProject.Items.Count = 1 Then cboProject.Text = cboProject.Items(0) : cboProject_KeyDown(cboProject, E1) Else MsgBox("Project Name Empty")

        ' PerformClick runs CmdAdd_Click, which resets the grid and, when there is a single
        ' project, starts the cash counter and branch chain. SkTimer is enabled only after that.
        CmdAdd.Focus()
        CmdAdd.PerformClick()
        SkTimer.Enabled = True
    End Sub
    Private Sub CmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        ' Resets the form for a new entry: clears the input boxes and the petty cash flag, and
        ' rebuilds the grid as a header row only.
        EntMode = 1
        ' Skipped on the very first call from Load because Newentry is still False then.
        If Newentry = True Then ERefNo = 0 : ERecIssNo = 0 : EYearControl = "" : ERDate = "" : EBillNo = ""
        Newentry = True
        TxtTotalLTR.Text = ""
        TxtPQty.Text = ""
        TxtHRS.Text = ""
        TxtAmount.Text = ""
        TxtRate.Text = ""
        TxtQty.Text = ""
        TxtRemarks.Text = ""
        ChkPettyCash.Checked = False
        ' Grid layout used by TxtHRS_KeyDown, calc and Save: col 0 serial number, col 1 hidden
        ' equipment code, col 2 equipment name, col 3 litres, col 4 hours. Row 0 is the header, so
        ' data rows start at 1.
        With MsfReport
            .Clear()
            .Rows.Count = 1
            .Row = .Rows.Count - 1
            .Cols.Count = 5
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
        End With

        TxtAmount.Text = ""

        ' With exactly one project, the project prompt is skipped. The cash counters are reloaded,
        ' limited to this Node_Id, and the first one is chosen. The cash counter handler is then
        ' called with E1 to carry on the field chain.
        If cboProject.Items.Count = 1 Then
            cboProject.Text = cboProject.Items(0)
            CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and isnull(Node_id,'')='" & Trim(Node_Id) & "'", MainCon, "")
            If CboCashCounter.Items.Count > 0 Then CboCashCounter.Text = CboCashCounter.Items(0)
            CboCashCounter_KeyDown(CboCashCounter, E1)
        Else
            ' With several projects the user must pick one. SendKeys {F4} opens the drop-down list
            ' of the focused combo.
            cboProject.Focus()
            SendKeys.Send("{F4}")
        End If

    End Sub

    Private Sub CboCashCounter_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' On Enter with a cash counter filled, makes sure a branch is set and then moves to the party
    ''' drop-down. An empty cash counter keeps focus here with the list opened.
    ''' </summary>
    Private Sub CboCashCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCashCounter.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboCashCounter.Text) <> "" Then
                ' For these two company codes, the allowed branches come from the MULTYBRANCHCODE
                ' parameter text, or from DefaultBranch when that text is blank. The method exits
                ' early so the user picks a branch first.
                If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR15" Then
                    If Trim(CboBranch.Text) <> "" Then
                        CboBranch_KeyDown(CboBranch, e)
                    ElseIf Trim(CboBranch.Text) = "" Then
                        ' The parameter text is placed directly inside IN(...), so it is expected
                        ' to be a comma-separated list of branch codes.
                        CboBranch = FillComboBox1(CboBranch, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "", 1)
                        CboBranch.Focus()
                        SendKeys.Send("{F4}")
                        Exit Sub
                    End If
                Else
                    ' Other companies see all active branches when DEFAULTBRANCHCODE is 0;
                    ' otherwise they see only that one branch.
                    If Trim(CboBranch.Text) = "" Then CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from Branch where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
                    ' More than one branch: the user chooses. Exactly one: it is selected and the
                    ' branch handler runs. None: saving cannot proceed without a branch, so the
                    ' method stops.
                    If CboBranch.Items.Count > 1 Then
                    ElseIf CboBranch.Items.Count = 1 Then
                        CboBranch.Text = CboBranch.Items(0)
                        CboBranch_KeyDown(CboBranch, E1)
                    Else
                        MsgBox("Please Create Branch")
                        Exit Sub
                    End If
                End If
                ' Reached for every company unless an earlier branch check exited, so a chosen
                ' branch always leads on to the party drop-down.
                CmbParty.Focus()
                SendKeys.Send("{F4}")
            Else
                MsgBox("Please Fill CashCounter")
                CboCashCounter.Focus()
                SendKeys.Send("{F4}")
            End If
        End If
    End Sub
    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "SELECT THE BRANCH"
    End Sub
    ''' <summary>
    ''' Enter moves to the date. F1 reloads the branch list.
    ''' </summary>
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR15" Then
                CboBranch = FillComboBox1(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' ", MainCon, "", 1)
                CboBranch.Focus()
                SendKeys.Send("{F4}")
            Else
                ' With a default branch set, the UNION gives that branch Rno 0 and all others Rno
                ' 1, so ordering by rno lists the default branch first.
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
    ''' Uses late binding on backcolor, so it works for any control passed in: Aqua marks the
    ''' focused field (Pattern 1) and White restores it.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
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
    ''' <summary>
    ''' F1 reloads projects under the same company-code rule as Load. Enter loads this node's cash
    ''' counters and passes on to the cash counter handler with E1.
    ''' </summary>
    Private Sub cboProject_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboProject.KeyDown
        If e.KeyCode = Keys.F1 Then
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Then
                cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N' and ProjectCode in(13) Order By ProjectCode", MainCon, "")
            Else
                cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N' Order By ProjectCode", MainCon, "")
            End If
            If cboProject.Items.Count > 0 Then cboProject.Text = cboProject.Items(0) Else MsgBox("Project Name Empty")
        ElseIf e.KeyCode = Keys.Enter Then
            CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and isnull(Node_id,'')='" & Trim(Node_Id) & "'", MainCon, "")
            If CboCashCounter.Items.Count > 0 Then CboCashCounter.Text = CboCashCounter.Items(0)
            CboCashCounter_KeyDown(CboCashCounter, E1)
        End If
    End Sub

    Private Sub DtpDate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpDate.Enter
        LblHelp.Text = "SELECT THE DATE"
    End Sub
    ''' <summary>
    ''' On Enter, strips the time and refuses dates later than MainForm.DtpServerDate before moving
    ''' on to the party field.
    ''' </summary>
    Private Sub DtpDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpDate.Value = Format(DtpDate.Value, "dd/MMM/yyyy")
            If DtpDate.Value > MainForm.DtpServerDate.Value Then MsgBox("Not Accept Future Date ") : DtpDate.Focus() : Exit Sub
            CmbParty.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Saves all grid rows at once. It needs a date no later than the server date, at least one
    ''' data row, a "Yes" answer and a non-zero CASHCODE parameter. Each grid row gives two inserts
    ''' and one update, all inside one transaction on a new TranStr connection.
    ''' </summary>
    Private Sub Save()
        If DtpDate.Value > MainForm.DtpServerDate.Value Then MsgBox("Not Accept Future Date ") : DtpDate.Focus() : Exit Sub


        ' Rows.Count 1 means only the header row, so there is nothing to save.
        If MsfReport.Rows.Count <= 1 Then MsgBox("Invalid Details Kindly ReTry") : Exit Sub
        Dim D As Integer
        Dim CshCode, SubCode, Equip, ResultSave, StrUpdate As String
        ' Fixed codes: SubCode (24) is written to the MeterialCode column of both rows, and Equip
        ' (28) to the SubCode column of the receipt row.
        SubCode = 24
        Equip = 28
        If EntMode = 1 Then ResultSave = MsgBox("Do You Want Add Record", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Lantalor Question?")
        If EntMode = 2 Then ResultSave = MsgBox("Do You Want Edit Record", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Lantalor Question?")
        If ResultSave = vbYes Then
            Dim SkRollBack As Integer = 0
            Dim SBNo As Long
            Dim RefNo As Double
            Dim RsT As SqlClient.SqlDataReader
            Dim SqlCom As SqlClient.SqlCommand
            Dim CmdStr As String = "", YearControl As String = ""
            ' The save stops if the CASHCODE parameter is missing, null or 0.
            CmdStr = "select * from paramcontrol where paramcode='CASHCODE'"
            RsT = SKDATA(CmdStr, MainCon)
            If RsT.Read Then
                If Not RsT("paramlong") Is DBNull.Value Then CshCode = RsT("ParamLong")
            End If
            If Val(CshCode) = 0 Then MsgBox("Please Fill ParamControl Set Cash Account Code") : Exit Sub
            YearControl = ""
            ' From here, any run-time error jumps to L1, where the user may retry the whole
            ' transaction or abandon it.
            On Error GoTo L1
' D records whether BeginTransaction has run, so L1 rolls back only a transaction that really
' exists. Each retry resets D and opens a new connection.
L0:         D = 0
            Dim SqlCon As New SqlClient.SqlConnection(TranStr)
            SqlCon.Open()
            SqlCom = New SqlClient.SqlCommand("Select * from sysobjects", SqlCon)
            ' Only one reader may be open on a SqlConnection, so this reader is closed before the
            ' transaction and commands use the connection.
            RsT = SqlCom.ExecuteReader
            If RsT.IsClosed = False Then RsT.Close()
            TRANS = SqlCon.BeginTransaction
            D = 1
            ' Counters are read through MainCon, outside the new transaction. Next numbers default
            ' to 1 when the BControl row or its values are missing. Example: TyreTransNo 41 and
            ' RefNo 900 give SBNo 42 and RefNo 901.
            RsT = SKDATA("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
            SBNo = 1
            RefNo = 1
            YearControl = ""
            If RsT.Read Then
                If Not RsT("TyreTransNo") Is DBNull.Value Then SBNo = RsT("TyreTransNo") + 1
                If Not RsT("RefNo") Is DBNull.Value Then RefNo = RsT("RefNo") + 1
                YearControl = IIf((RsT("YearControl") & "") = "", "", (RsT("YearControl")))
            End If
            If RsT.IsClosed = False Then RsT.Close()

            ' This initial select text is never executed; the command is re-pointed to the
            ' BControl update before it runs.
            SqlCom = New SqlClient.SqlCommand("select * from VehicleExpenses whre 1=2", SqlCon)
            SqlCom.Transaction = TRANS
            ' Stores the new numbers back inside the transaction, so a rollback also undoes the
            ' increment.
            SqlCom.CommandText = "Update Bcontrol set TyreTransNo=" & SBNo & ",RefNo=" & RefNo & ""
            SqlCom.ExecuteNonQuery()
            ' These parameters are added once and shared by every insert in the loop; each insert
            ' refers to @Remarks, @NodeId and @CashCounterCode.
            SqlCom.Parameters.AddWithValue("@Remarks", Trim(TxtRemarks.Text))
            SqlCom.Parameters.AddWithValue("@NodeId", Node_Id & "")
            SqlCom.Parameters.AddWithValue("@CashCounterCode", Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)))

            ' Each data row produces a receipt ('R') row, an issue ('I') row and an adjustment
            ' update. All of them share the same RefNo, RecIssNo and bill number.
            For r = 1 To MsfReport.Rows.Count - 1
                StrColumn = "DriverCode,"
                StrInsert = "0,"
                StrColumn += "CusCode,"
                ' Party code is the text after the backtick. For "FUEL EXP`57", InStr finds the
                ' backtick at position 9, Mid starts at 10 and Val gives 57.
                StrInsert = StrInsert & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                StrColumn += "CollCode,"
                StrInsert = StrInsert & "0,"
                StrColumn += "MaintainCode,"
                StrInsert = StrInsert & "0,"
                StrColumn += "CurrFixHrs,"
                ' Both CurrFixHrs and RunningHrs take the grid hours (col 4). NextFixHrs is 0 on
                ' the new rows.
                StrInsert = StrInsert & Val(MsfReport.Item(r, 4) & "") & ","
                StrColumn += "NextFixHrs,"
                StrInsert = StrInsert & "0,"
                StrColumn += "RunningHrs,"
                StrInsert = StrInsert & Val(MsfReport.Item(r, 4) & "") & ","
                StrColumn += "RDate,"
                StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn += "BillDate,"
                StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"

                StrColumn += "BillNo,"
                ' Bill number is "LI", the transfer number, "-", YearControl and the branch code.
                ' Example: SBNo 42, YearControl "Y1" and branch 3 give "LI42-Y13".
                StrInsert = StrInsert & "'LI" & Val(SBNo) & "-" & YearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                StrColumn += "SubCode,"
                ' The receipt row is filed under the fixed Equip code; the matching issue row
                ' below uses the equipment's own code from grid col 1.
                StrInsert = StrInsert & Val(Equip) & ","
                StrColumn += "MeterialCode,"
                StrInsert = StrInsert & Val(SubCode) & ","
                StrColumn += "EanCode,"
                StrInsert = StrInsert & "'',"

                StrColumn += "Pieces,"
                StrInsert = StrInsert & Val(MsfReport.Item(r, 3) & "") & ","
                StrColumn += "Rate,"
                ' Rate comes from TxtRate for every row. Amount is grid litres times that rate:
                ' 12.5 litres at 90 gives "1125.00".
                StrInsert = StrInsert & Format(Val(TxtRate.Text), "0.00") & ","
                StrColumn += "Amount,"
                StrInsert = StrInsert & Format((Val(MsfReport.Item(r, 3) & "") * Val(TxtRate.Text)), "0.00") & ","

                StrColumn += "RefNo,"
                StrInsert = StrInsert & RefNo & ","
                StrColumn += "RecIssNo,"
                StrInsert = StrInsert & Val(SBNo) & ","
                StrColumn += "YearControl,"
                StrInsert = StrInsert & "'" & YearControl & "',"
                StrColumn += "Remarks,"
                StrInsert = StrInsert & "@Remarks,"
                StrColumn += "Node_Id,"
                StrInsert = StrInsert & "@NodeId,"
                StrColumn += "CashCounterCode,"
                StrInsert = StrInsert & "@CashCounterCode,"
                StrColumn += "Branch,"
                StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                StrColumn += "ProjectCode,"
                ' ProjectCode is written as a fixed 26, whatever project is selected in
                ' cboProject.
                StrInsert = StrInsert & "26,"
                StrColumn += "updated,"
                StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn += "upstaff,"
                StrInsert = StrInsert & Val(Trim(MainForm.lblusercode.Text)) & ","
                StrColumn += "uptime,"
                ' Time is built without zero padding, so 9:05:07 is stored as "9:5:7".
                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn += "edi,"
                StrInsert = StrInsert & "'N',"
                StrColumn += "de,"
                StrInsert = StrInsert & "'N',"
                StrColumn += "RecPay,"
                StrInsert = StrInsert & "'LI',"
                StrColumn += "FullTank,"
                StrInsert = StrInsert & "'N',"
                StrColumn += "Flag,"
                StrInsert = StrInsert & "'',"

                StrColumn += "RecIss"
                StrInsert = StrInsert & "'R'"
                ' Columns and values are built as two parallel strings, so any column added to one
                ' list needs its value at the same position in the other.
                SqlCom.CommandText = "insert into VehicleExpenses(" & StrColumn & ") values (" & StrInsert & ")"
                SqlCom.ExecuteNonQuery()


                ' Issue row: the same values as the receipt row, except SubCode is the equipment
                ' code and RecIss is 'I'.
                StrColumn = "DriverCode,"
                StrInsert = "0,"
                StrColumn += "CusCode,"
                StrInsert = StrInsert & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                StrColumn += "CollCode,"
                StrInsert = StrInsert & "0,"
                StrColumn += "MaintainCode,"
                StrInsert = StrInsert & "0,"
                StrColumn += "CurrFixHrs,"
                StrInsert = StrInsert & Val(MsfReport.Item(r, 4) & "") & ","
                StrColumn += "NextFixHrs,"
                StrInsert = StrInsert & "0,"
                StrColumn += "RunningHrs,"
                StrInsert = StrInsert & Val(MsfReport.Item(r, 4) & "") & ","
                StrColumn += "RDate,"
                StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn += "BillDate,"
                StrInsert = StrInsert & "'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"

                StrColumn += "BillNo,"
                StrInsert = StrInsert & "'LI" & Val(SBNo) & "-" & YearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                StrColumn += "SubCode,"
                StrInsert = StrInsert & Val(MsfReport.Item(r, 1) & "") & ","
                StrColumn += "MeterialCode,"
                StrInsert = StrInsert & Val(SubCode) & ","
                StrColumn += "EanCode,"
                StrInsert = StrInsert & "'',"

                StrColumn += "Pieces,"
                StrInsert = StrInsert & Val(MsfReport.Item(r, 3) & "") & ","
                StrColumn += "Rate,"
                StrInsert = StrInsert & Format(Val(TxtRate.Text), "0.00") & ","
                StrColumn += "Amount,"
                StrInsert = StrInsert & Format((Val(MsfReport.Item(r, 3) & "") * Val(TxtRate.Text)), "0.00") & ","

                StrColumn += "RefNo,"
                StrInsert = StrInsert & RefNo & ","
                StrColumn += "RecIssNo,"
                StrInsert = StrInsert & Val(SBNo) & ","
                StrColumn += "YearControl,"
                StrInsert = StrInsert & "'" & YearControl & "',"
                StrColumn += "Remarks,"
                StrInsert = StrInsert & "@Remarks,"
                StrColumn += "Node_Id,"
                StrInsert = StrInsert & "@NodeId,"
                StrColumn += "CashCounterCode,"
                StrInsert = StrInsert & "@CashCounterCode,"
                StrColumn += "Branch,"
                StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                StrColumn += "ProjectCode,"
                StrInsert = StrInsert & "26,"
                StrColumn += "updated,"
                StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn += "upstaff,"
                StrInsert = StrInsert & Val(Trim(MainForm.lblusercode.Text)) & ","
                StrColumn += "uptime,"
                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn += "edi,"
                StrInsert = StrInsert & "'N',"
                StrColumn += "de,"
                StrInsert = StrInsert & "'N',"
                StrColumn += "RecPay,"
                StrInsert = StrInsert & "'LI',"
                StrColumn += "FullTank,"
                StrInsert = StrInsert & "'N',"
                StrColumn += "Flag,"
                StrInsert = StrInsert & "'',"
                StrColumn += "RecIss"
                StrInsert = StrInsert & "'I'"
                SqlCom.CommandText = "insert into VehicleExpenses(" & StrColumn & ") values (" & StrInsert & ")"
                SqlCom.ExecuteNonQuery()

                ' Closes earlier open issue rows for this equipment. It sets Adjt to 'Y', records
                ' the adjustment date, time and staff, and copies the new hours into NextFixHrs.
                StrColumn = "Update VehicleExpenses Set Adjt='Y',"
                StrColumn += "Transfered='',"
                StrColumn += "AdjtDate='" & Format(DtpDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn += "Adjttime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn += "Adjtstaff='" & Val(MainForm.lblUserCode.Text) & "',NextFixHrs=" & Val(MsfReport.Item(r, 4) & "") & ""
                ' RefNo<>the new RefNo keeps the issue row just inserted out of the update, so
                ' only older, non-deleted, unadjusted rows for this equipment are closed.
                StrColumn += " where SubCode=" & Val(MsfReport.Item(r, 1) & "") & " and RecIss='I' and MeterialCode=" & Val(SubCode) & " and isnull(de,'')<>'Y' and isnull(Adjt,'')<>'Y' and RefNo<>" & Val(RefNo) & ""
                SqlCom.CommandText = StrColumn
                SqlCom.ExecuteNonQuery()

            Next
' Reached both after an error and when the loop ends normally. An empty Err.Description tells the
' two cases apart.
L1:
            ' On an error the user is asked whether to continue. Yes rolls back, closes the
            ' connection and resumes at L0, which re-reads BControl and re-runs every row. No
            ' rolls back and leaves the grid as it is.
            If Trim(Err.Description) <> "" Then
                If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Err.Description = ""
                    If D = 1 Then TRANS.Rollback()
                    If SqlCon IsNot Nothing Then SqlCon.Close()
                    Resume L0
                Else
                    If D = 1 Then TRANS.Rollback()
                    If SqlCon IsNot Nothing Then SqlCon.Close()
                End If
            Else
                ' Success path: commit, close, then CmdAdd_Click clears the form for the next
                ' entry.
                TRANS.Commit()
                SqlCon.Close()
                CmdAdd_Click(CmdAdd, SKClick)
            End If
        End If
    End Sub


    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter accepts only a party whose code after the backtick is above 0, then moves to the bill
    ''' number. F1 reloads the expense-group accounts that are not deleted.
    ''' </summary>
    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) <= 0 Then MsgBox("Invalid Party") : Exit Sub
            TxtBillNo.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME NAME,A.CusCode CODE from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y'  AND ISNULL(A.AcGroup,'')='EXPENSES' Order By B.CusName", TranCon, "", 1)
        End If
    End Sub
    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged

    End Sub

    Private Sub TxtQty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtQty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtQty.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(TxtQty.Text) <= 0 Then MsgBox("Invalid LTR") : Exit Sub
            TxtRate.Focus()
        End If
    End Sub
    Private Sub TxtQty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtQty_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty.TextChanged

    End Sub
    Private Sub TxtRate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRate.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' The amount shown is quantity times rate, e.g. 20 x 95.5 gives "1910.00". Save does not read
    ''' TxtAmount; it recomputes each amount from grid litres and TxtRate.
    ''' </summary>
    Private Sub TxtRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRate.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(TxtRate.Text) <= 0 Then MsgBox("Invalid Rate") : Exit Sub
            TxtAmount.Text = Format((Val(TxtQty.Text) * Val(TxtRate.Text)), "0.00")
            TxtRemarks.Focus()
        End If
    End Sub
    Private Sub TxtRate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRate.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtRemarks_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtRemarks_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRemarks.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboSubProduct.Focus()
        End If
    End Sub
    Private Sub TxtRemarks_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboSubProduct_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProduct.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter requires an equipment code above 0 before moving to litres. F1 loads distinct active
    ''' sub-products with PdepartmentCode 3 and opens the list.
    ''' </summary>
    Private Sub CboSubProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSubProduct.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) <= 0 Then MsgBox("Invalid Equipment") : Exit Sub
            TxtPQty.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboSubProduct = FillComboBox1(CboSubProduct, "Select distinct SubProName Name,SubCode Code from SubProduct where PdepartmentCode=3 and isnull(active,'')<>'N' Order by Name", MainCon, "", 1)
            SendKeys.Send("{F4}")
        End If
    End Sub
    Private Sub CboSubProduct_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProduct.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboSubProduct_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProduct.SelectedIndexChanged
    End Sub
    Private Sub TxtPQty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPQty.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtPQty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPQty.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(TxtPQty.Text) <= 0 Then MsgBox("Invalid LTR") : Exit Sub
            TxtHRS.Focus()
        End If
    End Sub
    Private Sub TxtPQty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPQty.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtPQty_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPQty.TextChanged

    End Sub
    Private Sub TxtHRS_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHRS.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Adds one equipment row to the grid after checking the equipment code, hours and litres are
    ''' all above 0. The two quantity boxes are then cleared and focus returns to the equipment
    ''' combo for the next line.
    ''' </summary>
    Private Sub TxtHRS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHRS.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) <= 0 Then MsgBox("Invalid Equipment") : Exit Sub
            If Val(TxtHRS.Text) <= 0 Then MsgBox("Invalid HRS") : Exit Sub
            If Val(TxtPQty.Text) <= 0 Then MsgBox("Invalid LTR") : Exit Sub
            With MsfReport
                Dim r As Integer
                ' The loop does two jobs: it renumbers col 0 from 1 upward and rejects an
                ' equipment code that is already in the grid, reporting the line where it is.
                For r = 1 To .Rows.Count - 1
                    .Item(r, 0) = r
                    If Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) = Val(.Item(r, 1) & "") Then MsgBox("This Equipment Already Exist at Line " & r) : Exit Sub
                Next
                ' New rows always go at the end, and their serial number is their grid row index.
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = .Row
                .Item(.Row, 1) = Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1)))
                ' The name is the text before the backtick. Math.Max keeps the length at 0 when
                ' there is no backtick (InStr 0 minus 1 would be -1), so the name is then empty.
                .Item(.Row, 2) = UCase(Trim(Mid(CboSubProduct.Text, 1, Math.Max(InStr(Trim(CboSubProduct.Text), "`") - 1, 0))))
                .Item(.Row, 3) = Val(TxtPQty.Text)
                .Item(.Row, 4) = Val(TxtHRS.Text)
                TxtPQty.Text = ""
                TxtHRS.Text = ""
                Call calc()
                CboSubProduct.Focus()
            End With
        End If
    End Sub
    ''' <summary>
    ''' Recomputes TxtTotalLTR as the sum of grid col 3, e.g. rows of 10 and 5.5 give "15.5". With
    ''' no data rows the box stays empty.
    ''' </summary>
    Private Sub calc()
        Dim r As Integer
        TxtTotalLTR.Text = ""
        With MsfReport
            For r = 1 To .Rows.Count - 1
                TxtTotalLTR.Text = Val(TxtTotalLTR.Text) + Val(.Item(r, 3) & "")
            Next
        End With
    End Sub
    Private Sub TxtHRS_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHRS.Leave
        BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' Recalculates the total first so the check sees the current grid. A total of 0 or less blocks
    ''' Save, on top of Save's own row-count check.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Call calc()
        If Val(TxtTotalLTR.Text) <= 0 Then MsgBox("Invalid LTR") : Exit Sub
        Call Save()
    End Sub
    Private Sub TxtBillNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBillNo.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtBillNo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBillNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtQty.Focus()
        End If
    End Sub
    Private Sub TxtBillNo_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtBillNo.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub TxtBillNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBillNo.TextChanged

    End Sub

End Class
