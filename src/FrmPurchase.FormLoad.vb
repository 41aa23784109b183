' Sets up the purchase entry form on load and drives keyboard navigation between its fields: Enter
' on one control calls the next control's KeyDown handler, so the date leads to the branch and the
' project leads to the cash counter. Load fills the DR/CR, cash counter, project and sub-product
' lists, and shows some controls only for certain values of compcode. It ends by running CmdAdd's
' click handler. Calc adds up the debit and credit columns of LstAdd into the totals, and Save
' hands off to ChkPettyCash's KeyDown handler.
Partial Public Class FrmPurchase
    Inherits System.Windows.Forms.Form

    Private Sub FrmPurchase_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Today's date is turned into day/month/year text before it is assigned, so the value
        ' carries no time of day.
        DtpDate.Value = Now.ToString("dd/MMM/yyyy")
        '--------------------------------------------------------------------------------------------------
        With CboDrCr
            .Items.Clear()
            .Items.Add("DR")
            .Items.Add("CR")
            ' DR is the default choice.
            .Text = .Items.Item(0)
        End With
        '--------------------------------------------------------------------------------------------------
        If UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "YERCD" Then
            ChkPettyCash.Visible = True
        Else
            ' The box is unchecked before it is hidden, so for other companies the petty-cash
            ' option is always off.
            ChkPettyCash.Checked = False
            ChkPettyCash.Visible = False
        End If
        ' CboReverse is enabled only for these four codes; for any other code it keeps its
        ' designer setting.
        If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR10" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRR15" Then CboReverse.Enabled = True
        ' On load every active cash counter is listed; pressing Enter on the project later narrows
        ' the list to the current Node_Id.
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' ", MainCon, "")
        Me.Width = 1014 : Me.Height = 500 : Me.KeyPreview = True
        ' This list of company codes must match the one in cboProject_KeyDown, which reloads
        ' projects on F1 with the same two queries; for these codes only project code 13 is
        ' offered.
        If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Then
            cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N' and ProjectCode in(13) Order By ProjectCode", MainCon, "")
        Else
            cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N' Order By ProjectCode", MainCon, "")
        End If
        ' If the list has any projects, the first one is selected; an empty list shows a message.
        If cboProject.Items.Count > 0 Then
            cboProject.Text = cboProject.Items(0)
        ElseIf cboProject.Items.Count = 1 Then
            cboProject.Text = cboProject.Items(0)
            cboProject_KeyDown(cboProject, E1)
        Else
            MsgBox("Project Name Empty")
        End If
        CmdAdd.Focus()
        ' This runs after the lists above are filled, so CmdAdd's handler sees them loaded.
        CmdAdd.PerformClick()
        '--------------------------------------------------------------------------------------------------
        CboSubProduct = FillComboBoxNormal(CboSubProduct, "select SubProName Name,Sorder from SubProduct where isnull(Active,'')<>'N' AND ISNULL(Sales,'')='Y' Order By SOrder,Name", MainCon, "")
        SkTimer.Enabled = True
    End Sub
    Public Sub New()

        InitializeComponent()


    End Sub

    Private Sub cboProject_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProject.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "SELECT THE PROJECT"
    End Sub

    Private Sub cboProject_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProject.GotFocus
    End Sub

    ''' <summary>
    ''' F1 reloads the project list. Enter loads this node's cash counters and passes straight on to
    ''' the cash counter's KeyDown handler.
    ''' </summary>
    Private Sub cboProject_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboProject.KeyDown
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

            CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and isnull(Node_id,'')='" & Trim(Node_Id) & "'", MainCon, "")
            If CboCashCounter.Items.Count > 0 Then CboCashCounter.Text = CboCashCounter.Items(0)
            CboCashCounter_KeyDown(CboCashCounter, E1)
        End If
    End Sub

    Private Sub DtpDate_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpDate.Enter
        LblHelp.Text = "SELECT THE DATE"
    End Sub

    Private Sub DtpDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Reformatting drops any time of day before the date is checked against MainForm's
            ' server date.
            DtpDate.Value = Format(DtpDate.Value, "dd/MMM/yyyy")
            ' Dates after the server date are refused and focus stays on the picker; earlier dates
            ' are allowed.
            If DtpDate.Value > MainForm.DtpServerDate.Value Then
                MsgBox("Not Accept Future Date ") : DtpDate.Focus() : Exit Sub
            End If
            CboBranch.Focus()
            ' The same Enter event is passed on, so the branch field carries on the chain at once.
            CboBranch_KeyDown(CboBranch, e)
        End If
    End Sub

    Private Sub TxtTotal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotal.Enter
        BackColorSk(sender, 1)

    End Sub

    Private Sub TxtTotal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotal.KeyDown
        ' Every key is marked handled, so the total cannot be typed into; Calc is what sets it.
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Column 3 of each LstAdd row is added up as debit and column 4 as credit, and Val turns blank
    ''' or non-numeric cells into 0. Example: credit 500 and debit 200 give 500.00 and 200.00, and
    ''' TxtTotal 300 with TxtRemain 300.00.
    ''' </summary>
    Sub Calc()
        With LstAdd
            TxtTotDAmt.Text = 0 : TxtTotCAmt.Text = 0 : TxtTotal.Text = 0
            For I As Integer = 0 To .Items.Count - 1
                TxtTotCAmt.Text = Val(TxtTotCAmt.Text) + Val(.Items(I).SubItems(4).Text)
                TxtTotDAmt.Text = Val(TxtTotDAmt.Text) + Val(.Items(I).SubItems(3).Text)
            Next
            ' A zero total is shown blank, and Val of a blank is 0, so the difference below still
            ' works.
            TxtTotCAmt.Text = IIf(Val(TxtTotCAmt.Text) = 0, "", Format(Val(TxtTotCAmt.Text), "0.00"))
            TxtTotDAmt.Text = IIf(Val(TxtTotDAmt.Text) = 0, "", Format(Val(TxtTotDAmt.Text), "0.00"))


            TxtTotal.Text = Val(TxtTotCAmt.Text) - Val(TxtTotDAmt.Text)
            TxtRemain.Text = Format(Val(TxtTotal.Text), "0.00")
        End With
    End Sub

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        ' Saving is done by calling the petty-cash checkbox's KeyDown handler with E1.
        ChkPettyCash_KeyDown(ChkPettyCash, E1)
    End Sub


End Class
