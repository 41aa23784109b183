' Sets up the voucher entry form and ties it back to the main form. On load it sizes and places
' the window, then checks the head office connection. If that passes, it fills the voucher,
' branch, cash counter and project combo boxes from the database through FillComboBox and
' FillComboBox1. The add button reads the stored voucher code from the Code table to propose the
' next one. Closing clears the VFrmVoucher flag, while exiting only minimizes the form; both show
' the main form's picture again.
Imports WeighmentLink.SkClass
Imports System.Data.SqlClient
Imports System
Imports System.IO.StreamReader
Imports System.IO.StreamWriter

Partial Public Class FrmVoucher
    Inherits System.Windows.Forms.Form

    Public WithEvents cmdRun As System.Windows.Forms.Button

    ''' <summary>
    ''' Re-applies the 1024x768 size at the top-left corner each time the form is activated, so a
    ''' moved or resized window snaps back.
    ''' </summary>
    Private Sub FrmVoucher_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1024
        Me.Height = 768
        Me.Left = 0
        Me.Top = 0
        Me.KeyPreview = True
    End Sub
    ''' <summary>
    ''' Clears VFrmVoucher and shows the main form's picture again before calling ViewSet on the
    ''' main form.
    ''' </summary>
    Private Sub FrmVoucher_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        My.Forms.MainForm.Picture1.Visible = True
        VFrmVoucher = False
        My.Forms.MainForm.ViewSet()
    End Sub
    ''' <summary>
    ''' KeyPreview is set on load and on activation, so Ctrl+M reaches this handler from any focused
    ''' control and acts like the exit button. Modifiers must equal Control exactly, so Ctrl+Shift+M
    ''' does nothing.
    ''' </summary>
    Private Sub FrmVoucher_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.M AndAlso e.Modifiers = Keys.Control Then
            CmdExit_Click(CmdExit, SKClick)
        End If
    End Sub
    Private Sub FrmVoucher_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1024
        Me.Height = 768
        Me.Left = 0
        Me.Top = 0
        Me.KeyPreview = True
        Call HoConChk()
        ' If HoConChk leaves HoCon False, the form closes without filling any list.
        If HoCon = False Then
            MsgBox("Head Office Not Set")
            Me.Close()
        Else
            SkTimer.Enabled = True
            cboVoucher = FillComboBox1(cboVoucher, "Select BankName Name,code code from BankMaster where isnull(Active,'')<>'N' and isnull(code,0)<>0 and isnull(flag,'') in('VO') order by BankName", HeadMainCon, "", 1)
            If cboVoucher.Items.Count > 0 Then cboVoucher.Text = cboVoucher.Items.Item(0)

            CboBranch = FillComboBox1(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' Order by Branch", HeadMainCon, "", 1)
            ' The node id is trimmed and its single quotes are doubled before it goes into the SQL
            ' text, so a quote in the id cannot end the string literal early.
            CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(conset.Node_Id), "'", "''") & "'", conset.HeadMainCon, "")
            ' An empty branch list stops the load here. The second voucher list, both project
            ' lists and the cash counter selection are then left unfilled.
            If CboBranch.Items.Count > 0 Then
                CboBranch.Text = CboBranch.Items.Item(0)
            Else
                MsgBox("Branch Name Empty")
                CboBranch.Focus()
                Exit Sub
            End If

            CboVoucherNameV = FillComboBox1(CboVoucherNameV, "Select BankName Name,code code from BankMaster where isnull(Active,'')<>'N' and isnull(code,0)<>0 and isnull(flag,'') in('VO') order by BankName", HeadMainCon, "", 1)
            If CboVoucherNameV.Items.Count > 0 Then CboVoucherNameV.Text = CboVoucherNameV.Items.Item(0)

            cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N'  Order By ProjectCode", HeadMainCon, "")
            If cboProject.Items.Count > 0 Then
                cboProject.Text = cboProject.Items.Item(0)
            Else
                MsgBox("Project Name Empty")
            End If


            CboProjectV = FillComboBox(CboProjectV, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N'  Order By ProjectCode", HeadMainCon, "")
            If CboProjectV.Items.Count > 0 Then CboProjectV.Text = CboProjectV.Items.Item(0)

            Dim SKM As New ToolTip
            SKM.SetToolTip(CboCashCounter, "Cash Counter Name")

            If CboCashCounter.Items.Count > 0 Then
                CboCashCounter.Text = CboCashCounter.Items.Item(0)
            Else
                MsgBox("CashCounter Empty")
                CboCashCounter.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Pattern 1 paints the control aqua, and any other value, not only 2, resets it to white. Str
    ''' is late bound, so the object passed in must have a BackColor property.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        'Pattern 1 For Backcolor Enter
        'Pattern 2 For Backcolor Leave
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub
    ''' <summary>
    ''' Exit minimizes the form instead of closing it, so FormClosed does not run and VFrmVoucher
    ''' keeps its value.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        My.Forms.MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        My.Forms.MainForm.ViewSet()
    End Sub
    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        Dim SKDR As SqlDataReader

        ' With no row in Code, the new voucher code stays 1. Otherwise it is the stored
        ' VoucherCode plus one, so 41 gives 42. A blank value reads as 0 through Val, which also
        ' gives 1.
        VoucherCode = 1
        SKDR = SKDATA("Select * from Code", HeadMainCon)
        If SKDR.Read Then
            VoucherCode = Val(SKDR.Item("VoucherCode") & "") + 1
        End If
        SKDR.Close()
        DtpTranDate.Focus()
    End Sub
    Private Sub cboProject_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProject.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub cboProject_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboProject.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtAmount.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the project list from the database, while Enter moves focus on to the
            ' amount.
            cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N'  Order By ProjectCode", HeadMainCon, "")
        End If
    End Sub

End Class
