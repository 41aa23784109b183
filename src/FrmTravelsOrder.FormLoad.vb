' Runs the travel-order entry form: loading it sizes the form, fills fixed choice lists and
' database-backed combo boxes, starts a timer, and then calls the Add handler so the form opens on
' a fresh entry. Add clears the text fields and sets dates from the server clock. It then moves
' focus through cash counter, branch and product by calling their KeyDown handlers directly rather
' than waiting for the user. The sub-product box has three keys: F1 reloads its list, F3 shows the
' vehicle's free time gaps in the Msf grid, and Enter loads the vehicle picture and narrows the
' product list. The Enter and Leave handlers share BackColorSk to highlight the focused control.
Imports System.Data.SqlClient
Partial Public Class FrmTravelsOrder
    Inherits System.Windows.Forms.Form

    Public WithEvents Label39 As System.Windows.Forms.Label
    Public WithEvents TxtHaltAmt As System.Windows.Forms.TextBox
    Public WithEvents Label35 As System.Windows.Forms.Label

    ''' <summary>
    ''' Repeats the size, position and KeyPreview settings from Load, so the form snaps back to the
    ''' top-left corner at 1020x685 each time it becomes active.
    ''' </summary>
    Private Sub FrmTravelsOrder_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1020
        Me.Height = 685
        Me.Left = 0
        Me.Top = 0
        Me.KeyPreview = True
    End Sub

    Private Sub FrmTravelsOrder_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Travelsphone = "5550001234"
        Me.Width = 1020
        Me.Height = 685
        Me.Left = 0
        Me.Top = 0
        Me.KeyPreview = True
        ' Both AC combo boxes offer only NO and YES and start on NO, which is item 0.
        With CboAcNonAc
            .Items.Clear()
            .Items.Add("NO")
            .Items.Add("YES")
            .Text = .Items(0)
        End With
        With CboAcNonAcE
            .Items.Clear()
            .Items.Add("NO")
            .Items.Add("YES")
            .Text = .Items(0)
        End With
        With CboType
            .Items.Clear()
            .Items.Add("Order")
            .Items.Add("Booking")
            .Items.Add("Start")
            .Items.Add("End")
            .Text = .Items(0)
        End With
        ' Both pickers show day, abbreviated month, four-digit year, then hour, minute and AM/PM.
        DtpStartDate.CustomFormat = "dd/MMM/yyyy   hh : mm tt"
        DtpEndDate.CustomFormat = "dd/MMM/yyyy   hh : mm tt"
        ' Both place boxes use the same UNION over StartPlace and EndPlace, so any place used at
        ' either end is offered at both, listed once.
        CboStartPlace = FillComboBoxNormal(CboStartPlace, "Select distinct StartPlace Name from TravelsOrder union Select distinct EndPlace Name from TravelsOrder Order By Name", TranCon, "")
        CboEndPlace = FillComboBoxNormal(CboEndPlace, "Select distinct StartPlace Name from TravelsOrder union Select distinct EndPlace Name from TravelsOrder Order By Name", TranCon, "")
        StrToolTip.SetToolTip(CboSubProduct, "[F3] FREE TIME SHOW")
        TxtPictPath.Text = SKPARAMCONTROL("VEHICLEPICTPATH", "PARAMTEXT")
        ' Party, category, scheme and product come from MainCon, while places come from TranCon.
        ' Category and product are limited to active products linked to project code 9.
        CmbParty = FillComboBox1(CmbParty, "Select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' Order By Name", MainCon, "", 1)
        CboCategory = FillComboBox1(CboCategory, "select CategoryName Name,CategoryCode Code from Category where isnull(Active,'')<>'N' and isnull(categorycode,'') in(select distinct category from Product where isnull(active,'')<>'N' and procode in(select Procode from Linkproduct where isnull(Projectcode,0)=9)) order by Name", MainCon, "", 0)
        CboScheme = FillComboBox1(CboScheme, "Select SchemeName Name,SchemeCode Code from VehicleScheme where isnull(active,'')<>'N' Order by SchemeOrder", MainCon, "", 1)
        CboProduct = FillComboBox1(CboProduct, "Select ProName Name,ProCode Code from Product where isnull(active,'')<>'N'  and procode in(select Procode from Linkproduct where isnull(Projectcode,0)=9) Order By Name", MainCon, "", 1)
        ' Branch and cash counter are filtered by the current Node_Id. Its single quotes are
        ' doubled so the value stays inside the SQL string literal.
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Replace(Trim(Node_Id), "'", "''") & "' and isnull(active,'')<>'N')", MainCon, "")
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_Id), "'", "''") & "'", MainCon, "")

        SkTimer.Enabled = True
        ' Enabling the timer first means the date check also covers the automatic Add that starts
        ' the first entry.
        CmdAdd_Click(CmdAdd, SKClick)
    End Sub

    Private Sub LblExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LblExit.Click
        CmdExit_Click(CmdExit, e)
    End Sub

    ''' <summary>
    ''' The form becomes an MDI child of MainForm, and the main form is shown so the child has a
    ''' visible container.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    ''' <summary>
    ''' Each tick compares the main form's two date pickers. When From is later than To, the timer
    ''' is stopped first so the message appears only once, and End then terminates the whole
    ''' application.
    ''' </summary>
    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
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
    ''' TxtPassengers swallows every key in both KeyDown and KeyPress, so it cannot be edited from
    ''' the keyboard.
    ''' </summary>
    Private Sub TxtPassengers_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPassengers.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtPassengers_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPassengers.KeyPress
        e.Handled = True
    End Sub

	Private Sub LblAdd_Click( sender As Object,  e As EventArgs) Handles LblAdd.Click
		CmdAdd_Click(CmdAdd, e)
	End Sub

    Private Sub CmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        ' cls clears only text boxes; combo boxes and date pickers keep their values, so Add
        ' resets RateCode and the dates itself.
        cls()
        RateCode = 0
		' The local date is set first as a fallback. The "dd/MMM/yyyy" string converts back to a
		' Date at midnight, dropping the time. Order and transaction dates are then replaced by
		' the server's getdate() when a row is read; start and end dates keep the local date.
		DtpOrderDate.Value = Now.ToString("dd/MMM/yyyy")
        Dim DRDATE As SqlDataReader : DRDATE = SKDATA("select getdate() RDate", MainCon)
		DtpTranDate.Value = Now.ToString("dd/MMM/yyyy")
		DtpStartDate.Value = Now.ToString("dd/MMM/yyyy")
		DtpEndDate.Value = Now.ToString("dd/MMM/yyyy")
		If DRDATE.Read Then
			DtpOrderDate.Value = Format(DRDATE("RDate"), "dd/MMM/yyyy")
			DtpTranDate.Value = Format(DRDATE("RDate"), "dd/MMM/yyyy")
		End If
		' A single cash counter is picked automatically. If the box is still blank, the list is
		' reloaded and the user must choose one; otherwise the chain continues into the cash
		' counter's KeyDown handler.
		If CboCashCounter.Items.Count = 1 Then CboCashCounter.Text = CboCashCounter.Items(0)
		If Trim(CboCashCounter.Text) = "" Then
			CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_Id), "'", "''") & "'", MainCon, "")
			CboCashCounter.Focus()
		Else
			CboCashCounter_KeyDown(CboCashCounter, E1)
		End If
	End Sub

	''' <summary>
	''' On Enter with a cash counter chosen, the branch list is reloaded if blank. Several branches
	''' with none chosen puts focus on the branch box. Exactly one branch is selected automatically
	''' and the chain continues. No branch shows FrmMsgBox, which reads the shared MsgMessage,
	''' MsgTitle and MsgShow values set just before ShowDialog.
	''' </summary>
	Private Sub CboCashCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
	Handles CboCashCounter.KeyDown
		If e.KeyCode = Keys.Enter Then
			If Trim(CboCashCounter.Text) <> "" Then
				If Trim(CboBranch.Text) = "" Then CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Replace(Trim(Node_Id), "'", "''") & "' and isnull(active,'')<>'N')", MainCon, "")
				If CboBranch.Items.Count > 1 Then
					If CboBranch.Text = "" Then
						CboBranch.Focus()
					Else
						' The same key arguments are passed on, so the Enter test in the branch
						' handler also passes.
						CboBranch_KeyDown(CboBranch, e)
					End If
				ElseIf CboBranch.Items.Count = 1 Then
					CboBranch.Text = CboBranch.Items(0)
					CboBranch_KeyDown(CboBranch, e)
				Else
					MsgMessage = "Please Create Branch" : MsgTitle = "S.Solsatro" : MsgShow = "1"
					FrmMsgBox.ShowDialog()
				End If
			Else
				MsgMessage = "Please Fill CashCounter" : MsgTitle = "S.Solsatro" : MsgShow = "1"
				FrmMsgBox.ShowDialog()
				CboCashCounter.Focus()
			End If
		End If
	End Sub

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        ' Enter with a branch chosen moves focus to the product box.
        If e.KeyCode = Keys.Enter Then
            If Trim(CboBranch.Text) <> "" Then
                CboProduct.Focus()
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

    Private Sub CboSubProduct_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProduct.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboSubProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSubProduct.KeyDown
        If e.KeyCode = Keys.F1 Then
			CboSubProduct = FillComboBox1(CboSubProduct, "Select SubProName Name,SubCode Code from SubProduct where isnull(active,'')<>'N'  and procode in(select Procode from Linkproduct where isnull(Projectcode,0)=9) Order By Name", MainCon, "", 1)
        ElseIf e.KeyCode = Keys.F3 Then
            ' F3 fills the grid with free intervals between this vehicle's bookings, starting from
            ' midnight of the order date.
            With Msf
                .Visible = True
                .Clear()
                .Rows.Count = 1
                .Cols.Count = 2
                .Cols(0).Width = 225
                .Cols(1).Width = 225
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "Free Time From"
                .Item(.Row, 1) = "Free Time To"
                Dim ST As String : ST = ""
                ' ST1 holds the end of the previous booking, formatted like the query's dd/mm/yyyy
                ' h:mmAM text, so a booking starting exactly at midnight adds no gap row.
                Dim ST1 As String : ST1 = Format(DtpOrderDate.Value, "dd\/MM\/yyyy") & " 12:00AM"
                Dim ST2 As String : ST2 = ""
                Dim DR As SqlDataReader
                ' The sub code is the number after the backtick in the box text; for example,
                ' "Van`12" gives 12. Only bookings that are not deleted and start on or after the
                ' order date are read, in start order.
                DR = SKDATA("Select CONVERT(VARCHAR(10), StartTime, 103) +  ' ' +  LTrim(Right(CONVERT(VARCHAR(20), StartTime, 100),7))StartTime1,CONVERT(VARCHAR(10), EndTime, 103) +  ' ' +  LTrim(Right(CONVERT(VARCHAR(20), EndTime, 100),7)) EndTime,StartTime from TravelsOrder where isnull(de,'')<>'Y' and SubCode=" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) & " and StartTime>='" & Format(DtpOrderDate.Value, "dd/MMM/yyyy") & "' Order by StartTime", TranCon)
                While DR.Read
                    ST = Trim(DR.Item("starttime1") & "")
                    ' A row is added only when the previous end differs from this start. For
                    ' example, bookings 10:00AM–12:00PM and 12:00PM–5:00PM give one row,
                    ' 12:00AM–10:00AM, because the second booking starts exactly when the first
                    ' ends.
                    If Trim(ST1) <> Trim(ST) And Trim(ST1) <> "" Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = Trim(ST1)
                        .Item(.Row, 1) = Trim(ST)
                    End If
                    ST1 = Trim(DR.Item("endtime") & "")
                End While
                ' The last row runs from the final booking's end with a blank To, meaning free
                ' from then onward; with no bookings it starts at midnight.
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = Trim(ST1)
                .Item(.Row, 1) = ""
            End With
        ElseIf e.KeyCode = Keys.Enter Then
            ' Enter hides the grid and reads the sub-product together with the picture path of its
            ' first vehicle.
            Msf.Visible = False
            Dim TmpPictPath As String : TmpPictPath = SKPARAMCONTROL("VEHICLEPICTPATH", "PARAMTEXT")
            Dim DR As SqlDataReader : DR = SKDATA("Select (select top 1 VehiclePictPath from vehiclemaster where subcode=s.subcode) VehiclePictPath,* from SubProduct s where SubCode=" & Val(Trim(Mid(Trim(CboSubProduct.Text), InStr(Trim(CboSubProduct.Text), "`") + 1))) & "", MainCon)

            ' An unknown sub code shows a message and stops, leaving the picture and product
            ' unchanged.
            If DR.Read = False Then MsgBox("Invalid Vehicle") : Exit Sub
            PictSavname = Trim(DR.Item("VehiclePictPath") & "")
            ' The vehicle picture is loaded from the parameter folder only if a name is set and
            ' Dir finds the file. Otherwise sksun.jpg from SKCurDir is shown.
            If PictSavname <> "" AndAlso Dir(TmpPictPath & "\" & PictSavname) <> "" Then
                PhotoPicture.Load(TmpPictPath & "\" & PictSavname)
            Else
                PhotoPicture.Load(IO.Path.Combine(SKCurDir, "sksun.jpg"))
            End If
            ' The product list is narrowed to the product that owns this sub-product, and its
            ' first entry is selected.
            CboProduct = FillComboBox1(CboProduct, "select ProName Name,ProCode Code from Product where isnull(Active,'')<>'N'  and procode in(select Procode from Linkproduct where isnull(Projectcode,0)=9) and procode in(select procode from SubProduct where subcode=" & Val(Trim(Mid(Trim(CboSubProduct.Text), InStr(Trim(CboSubProduct.Text), "`") + 1))) & ")" & " order by Name", MainCon, "", 1)
            If CboProduct.Items.Count > 0 Then CboProduct.Text = CboProduct.Items(0)
                DtpOrderDate.Focus()
                ' The chain continues into the order date's KeyDown handler.
                DtpOrderDate_KeyDown(DtpOrderDate, E1)
        End If
    End Sub

    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
        ' Sending F4 drops down the party list as soon as the box gains focus.
        SendKeys.Send("{F4}")
    End Sub
End Class
