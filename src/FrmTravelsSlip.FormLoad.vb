' Prepares the travel slip form for entry and steers keyboard focus through its first fields. On
' load it fixes the window size, fills fixed option lists and database-backed combo boxes, starts
' a timer and then calls the add handler to begin a blank entry. The add handler clears the text
' boxes, reloads open order numbers and sets the date pickers from the server clock. It then
' passes a stored key event to the cash counter handler, so cash counter, branch and order number
' can be passed through without typing when each has one choice. Focus handlers call BackColorSk
' with 1 on entry and 0 on exit, and the sub product handler loads the vehicle picture and narrows
' the product list.
Imports System.Data.SqlClient
Imports System.Management
Imports System.Drawing.Printing
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class FrmTravelsSlip
    Inherits System.Windows.Forms.Form

    Public WithEvents Label46 As System.Windows.Forms.Label
    Public WithEvents TxtHaltAmt As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Repeats the sizing done in Load so the form returns to the top-left corner at the same size
    ''' whenever it is activated again; KeyPreview lets the form see keys before the focused
    ''' control.
    ''' </summary>
    Private Sub FrmTravelsSlip_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1020
        Me.Height = 685
        Me.Left = 0
        Me.Top = 0
        KeyPreview = True
    End Sub
    Private Sub FrmTravelsSlip_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1020
        Me.Height = 685
        Me.Left = 0
        Me.Top = 0
        KeyPreview = True
        Travelsphone = "5550100200"
        ' Each fixed list is cleared before items are added so a second load does not duplicate
        ' entries, and Text is set to Items(0), making "NO" the default here.
        With CboAcNonAc
            .Items.Clear()
            .Items.Add("NO")
            .Items.Add("YES")
            .Text = .Items.Item(0)
        End With

        With CboAcNonAcE
            .Items.Clear()
            .Items.Add("NO")
            .Items.Add("YES")
            .Text = .Items.Item(0)
        End With

        ' The entry type defaults to "Order", the first item added.
        With CboType
            .Items.Clear()
            .Items.Add("Order")
            .Items.Add("Booking")
            .Items.Add("Start")
            .Items.Add("End")

            .Text = .Items.Item(0)
        End With
        ' The custom pattern shows the date with a 12-hour time, and the DateTimePicker uses it
        ' only when the picker's Format is Custom.
        DtpStartDate.CustomFormat = "dd/MMM/yyyy   hh : mm tt"

        DtpEndDate.CustomFormat = "dd/MMM/yyyy   hh : mm tt"

        ' The place lists take the UNION of start and end places from past orders, so a place used
        ' on either side can be picked for both, and UNION returns each name once.
        CboStartPlace = conset.FillComboBoxNormal(CboStartPlace, "Select distinct StartPlace Name from TravelsOrder union Select distinct EndPlace Name from TravelsOrder Order By Name", conset.TranCon, "")
        CboEndPlace = conset.FillComboBoxNormal(CboEndPlace, "Select distinct StartPlace Name from TravelsOrder union Select distinct EndPlace Name from TravelsOrder Order By Name", conset.TranCon, "")


        TxtPictPath.Text = conset.SKPARAMCONTROL("VEHICLEPICTPATH", "PARAMTEXT")
        ' isnull(de,'') counts a null flag as not deleted, so only rows marked 'Y' are left out;
        ' the same pattern filters the other lists.
        CmbParty = conset.FillComboBox1(CmbParty, "Select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' Order By Name", conset.MainCon, "", 1)
        ' Only active categories that contain an active product linked to project code 9 are
        ' listed.
        CboCategory = conset.FillComboBox1(CboCategory, "select CategoryName Name,CategoryCode Code from Category where isnull(Active,'')<>'N' and isnull(categorycode,'') in(select distinct category from Product where isnull(active,'')<>'N' and procode in(select Procode from Linkproduct where isnull(Projectcode,0)=9)) order by Name", conset.MainCon, "", 0)

        CboScheme = conset.FillComboBox1(CboScheme, "Select SchemeName Name,SchemeCode Code from VehicleScheme where isnull(active,'')<>'N' Order by SchemeOrder", conset.MainCon, "", 1)

        CboProduct = conset.FillComboBox1(CboProduct, "Select ProName Name,ProCode Code from Product where isnull(active,'')<>'N' " & _
                                " and procode in(select Procode from Linkproduct where isnull(Projectcode,0)=9) Order By Name", conset.MainCon, "", 1)
        ' The branch list is limited to the branch of the active cash counter tied to this
        ' machine's Node_Id, which is what lets CboCashCounter_KeyDown pick it automatically when
        ' one row comes back.
        CboBranch = conset.FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Trim(conset.Node_Id) & "' and isnull(active,'')<>'N')", conset.MainCon, "")

        CboCashCounter = conset.FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Trim(conset.Node_Id) & "'", conset.MainCon, "")
        CboDriver = conset.FillComboBox1(CboDriver, "select OperName Name,Oper_Code Code from Operator where isnull(Retd,'')<>'Y' and isnull(de,'')<>'Y' and isnull(OperType,'')='DRIVER' order by opername", conset.MainCon, "", 1)


        ' The timer is enabled before the first entry is started, so the date check in
        ' SkTimer_Tick runs for as long as the form is open.
        SkTimer.Enabled = True
        ' Called directly with conset.SKClick so the form opens already in add mode.
        CmdAdd_Click(CmdAdd, conset.SKClick)
    End Sub
    Private Sub LblExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LblExit.Click
        CmdExit_Click(CmdExit, e)
    End Sub
    ''' <summary>
    ''' The MDI parent is set right after the designer code and MainForm is shown, so this form
    ''' opens inside the main window.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.MdiParent = MainForm
        MainForm.Show()

    End Sub
    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' The timer is disabled before the message box so later ticks cannot raise another box
        ' while it is open; End then stops the whole application.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Private Sub TxtPassengers_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPassengers.Enter
        BackColorSk(sender, 1)
    End Sub


    ''' <summary>
    ''' With the KeyPress handler below, every key is marked handled, so the passenger box cannot be
    ''' edited by typing and its text changes only through code.
    ''' </summary>
    Private Sub TxtPassengers_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPassengers.KeyDown
        e.Handled = True
    End Sub


    Private Sub TxtPassengers_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPassengers.KeyPress
        e.Handled = True
    End Sub

    Private Sub LblAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LblAdd.Click
        CmdAdd_Click(CmdAdd, e)
    End Sub
    ''' <summary>
    ''' EntMode 1 marks add mode and RateCode is reset to 0 before any rate is chosen.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        Dim DRValue As SqlDataReader
        EntMode = 1
        FrameAdvance.Visible = False
        cls()
        RateCode = 0

        ' Only orders that are neither deleted nor delivered are offered, sorted by date, then
        ' receipt number, then order number.
        CboOrderNo = conset.FillComboBoxNormal(CboOrderNo, "Select Distinct OrderNo,RDate,RecIssNo from TravelsOrder where isnull(de,'')<>'Y' and isnull(delivered,'')<>'Y' order by RDate,RecIssNo,OrderNo", conset.TranCon, "")
        ' The local date is set first as a fallback; if the getdate() query returns a row, the
        ' order and transaction dates are replaced by the server date, while the start and end
        ' dates keep the local date.
        DtpOrderDate.Value = Now.ToString("dd/MMM/yyyy")
        DRValue = conset.SKDATA("select getdate() RDate", conset.MainCon)
        DtpTranDate.Value = Now.ToString("dd/MMM/yyyy")
        DtpStartDate.Value = Now.ToString("dd/MMM/yyyy")
        DtpEndDate.Value = Now.ToString("dd/MMM/yyyy")
        If DRValue.Read Then
            DtpOrderDate.Value = Format(DRValue("RDate"), "dd/MMM/yyyy")
            DtpTranDate.Value = Format(DRValue("RDate"), "dd/MMM/yyyy")
        End If

        ' One cash counter is selected automatically; if none is selected, the list is refilled
        ' and the user must choose, otherwise the stored key event conset.E1 is passed to
        ' CboCashCounter_KeyDown to move on.
        If CboCashCounter.Items.Count = 1 Then CboCashCounter.Text = CboCashCounter.Items.Item(0)
        If Trim(CboCashCounter.Text) = "" Then

            CboCashCounter = conset.FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Trim(conset.Node_Id) & "'", conset.MainCon, "")
            CboCashCounter.Focus()
        Else
            CboCashCounter_KeyDown(CboCashCounter, conset.E1)
        End If

    End Sub


    ''' <summary>
    ''' On Enter with a cash counter, an empty branch list is refilled first; with several branches
    ''' focus stays on the branch box unless it already has text, one branch is selected and passed
    ''' on, and none shows a message.
    ''' </summary>
    Private Sub CboCashCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCashCounter.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboCashCounter.Text) <> "" Then
                If Trim(CboBranch.Text) = "" Then CboBranch = conset.FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Trim(conset.Node_Id) & "' and isnull(active,'')<>'N')", conset.MainCon, "")
                If CboBranch.Items.Count > 1 Then
                    If CboBranch.Text = "" Then CboBranch.Focus() Else CboBranch_KeyDown(CboBranch, e)
                    Exit Sub
                ElseIf CboBranch.Items.Count = 1 Then
                    CboBranch.Text = CboBranch.Items.Item(0)
                    CboBranch_KeyDown(CboBranch, e)
                    Exit Sub
                Else
                    conset.MsgMessage = "Please Create Branch"
                    conset.MsgTitle = "J.Smith"
                    conset.MsgShow = "1"
                    FrmMsgBox.ShowDialog()
                End If
            Else
                conset.MsgMessage = "Please Fill CashCounter"
                conset.MsgTitle = "J.Smith"
                conset.MsgShow = "1"
                FrmMsgBox.ShowDialog()
                CboCashCounter.Focus()
            End If
        End If
    End Sub

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' A filled branch moves focus to the order number, the last step of the automatic focus chain.
    ''' </summary>
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboBranch.Text) <> "" Then
                CboOrderNo.Focus()
            End If
        End If
    End Sub
    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub CboCashCounter_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboCashCounter_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Only text boxes are cleared; combo boxes and date pickers keep their values.
    ''' </summary>
    Private Sub cls()
        TxtAdvance.Text = ""
        TxtAmount.Text = ""
        TxtBalance.Text = ""
        TxtDriverBata.Text = ""
        TxtDriverMsg1.Text = ""
        TxtDriverMsg2.Text = ""
        TxtDriverMsg3.Text = ""
        TxtExAmtHrs.Text = ""
        TxtExAmtKM.Text = ""
        TxtFreeHrs.Text = ""
        TxtKM.Text = ""
        TxtOilKM.Text = ""
        TxtPassengers.Text = ""
        TxtRateKM.Text = ""
        TxtStartAmt.Text = ""
        TxtTime.Text = ""
        TxtTotal.Text = ""
        TxtHaltAmt.Text = ""
        TxtVehCode.Text = ""
        TxtWaitAmtHrs.Text = ""
    End Sub


    ''' <summary>
    ''' Enter moves focus from the waiting amount to the start amount.
    ''' </summary>
    Private Sub TxtWaitAmtHrs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWaitAmtHrs.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtStartAmt.Focus()
        End If
    End Sub


    Private Sub CboSubProduct_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProduct.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' F1 reloads the sub product list; Enter reads the code after the backtick in the text, so
    ''' "Van `12" gives 12, while text without a backtick is read from its start by Val and gives 0
    ''' unless it begins with digits.
    ''' </summary>
    Private Sub CboSubProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSubProduct.KeyDown
        Dim RSSUB As SqlDataReader
        Dim VehPictPath As String
        If e.KeyCode = Keys.F1 Then
            CboSubProduct = conset.FillComboBox1(CboSubProduct, "Select SubProName Name,SubCode Code from SubProduct where isnull(active,'')<>'N' " & _
                              " and procode in(select Procode from Linkproduct where isnull(Projectcode,0)=9) Order By Name", conset.MainCon, "", 1)
        ElseIf e.KeyCode = Keys.Enter Then
            VehPictPath = conset.SKPARAMCONTROL("VEHICLEPICTPATH", "PARAMTEXT")
            RSSUB = conset.SKDATA("Select (select top 1 VehiclePictPath from vehiclemaster where subcode=s.subcode) VehiclePictPath,* from SubProduct s where SubCode=" & Val(Trim(Mid(Trim(CboSubProduct.Text), InStr(Trim(CboSubProduct.Text), "`") + 1))) & "", conset.MainCon)
            ' A code with no SubProduct row stops here, leaving the picture and product list
            ' unchanged.
            If Not RSSUB.Read Then
                MsgBox("Invalid Vehicle")
                Exit Sub
            End If
            ' The picture name comes from the first vehicle with this sub code; if it is empty or
            ' Dir finds no such file in the picture folder, sksun.jpg from SKCurDir is shown.
            PictSavname = Trim(RSSUB("VehiclePictPath") & "")
            If PictSavname <> "" AndAlso Dir(VehPictPath & "\" & PictSavname) <> "" Then
                PhotoPicture.Load(VehPictPath & "\" & PictSavname)
            Else
                PhotoPicture.Load(IO.Path.Combine(conset.SKCurDir, "sksun.jpg"))
            End If

            ' The product list is cut down to products owning the chosen sub product, its first
            ' entry is selected and focus goes to the order date.
            CboProduct = conset.FillComboBox1(CboProduct, "select ProName Name,ProCode Code from Product where isnull(Active,'')<>'N' " & _
                                                   " and procode in(select Procode from Linkproduct where isnull(Projectcode,0)=9) and procode in(select procode from SubProduct where subcode=" & Val(Trim(Mid(Trim(CboSubProduct.Text), InStr(Trim(CboSubProduct.Text), "`") + 1))) & ") order by Name", conset.MainCon, "", 1)
            If CboProduct.Items.Count > 0 Then CboProduct.Text = CboProduct.Items.Item(0)
            DtpOrderDate.Focus()
        End If
    End Sub

    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' Sending F4 opens the drop-down list as soon as the party box gets focus.
    ''' </summary>
    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
        SendKeys.Send("{F4}")
    End Sub
End Class
