' Sets up and drives the entry screen for diesel, oil and related vehicle expenses. Load sizes the
' form, fills the fixed choice lists and the database-backed combo boxes, and starts a timer that
' checks the main form's date range. Lookup items are held as "Name`Code", and handlers take the
' numeric code from the text after the backtick to query the vehicle, maintenance and travel bill
' tables. CmdAdd resets the grid header and the inputs for a new entry. Key handlers move focus
' from field to field, and focus handlers share BackColorSk to highlight the active control.
Imports System.Data.SqlClient
Partial Public Class DieselOilExpenses
    Inherits System.Windows.Forms.Form

    Private Sub DieselOilExpenses_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Width = 1020
        Me.Height = 685
        Me.Left = 0
        Me.Top = 0
        Me.KeyPreview = True
        With CboColl
            .Items.Clear()
            .Items.Add("CASH")
            .Items.Add("CHEQUE")
            .Items.Add("CREDIT")
            ' Selects the first fixed option so the payment mode is never blank; the same pattern
            ' sets DOP to NONE and tank to NO.
            .Text = .Items(0)
        End With

        With CboDOP
            .Items.Clear()
            .Items.Add("NONE")
            .Items.Add("DIESEL")
            .Items.Add("OIL")
            .Items.Add("PETROL")
            .Items.Add("GAS")
            .Text = .Items(0)
        End With

        With CboTank
            .Items.Clear()
            .Items.Add("NO")
            .Items.Add("FULL")
            .Text = .Items(0)
        End With

        CboSubProduct = FillComboBox1(CboSubProduct, "Select SubProName Name,SubCode Code from SubProduct where PDepartmentCode=2 and isnull(Active,'')<>'N' Order By Name", MainCon, "", 1)
        CboBank = FillComboBox1(CboBank, "Select BankName Name,BankAcCode code from BankMaster where isnull(Active,'')<>'N' and isnull(BankAcCode,0)<>0 order by BankName", MainCon, "", 1)
        ' The branch is limited to those owning this node's active cash counters.
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode in (select branchcode from cashcounter where node_id='" & Trim(Node_Id) & "' and isnull(active,'')<>'N')", MainCon, "")
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Trim(Node_Id) & "'", MainCon, "")
        ' If the branch or cash counter list comes back empty, Load exits early, so the party list
        ' is never filled and SkTimer is never started.
        If CboBranch.Items.Count > 0 Then
            CboBranch.Text = CboBranch.Items(0)
        Else
            MsgBox("Branch Name Empty")
            CboBranch.Focus()
            Exit Sub
        End If

        If CboCashCounter.Items.Count > 0 Then
            CboCashCounter.Text = CboCashCounter.Items(0)
        Else
            MsgBox("CashCounter Empty")
            CboCashCounter.Focus()
            Exit Sub
        End If

        With CmbParty
            .Items.Clear()
            MainForm.StrSql = New SqlCommand("select (select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) CusName,CusCode from AcHeadMaster a where isnull(de,'')<>'Y' Order By CusName", TranCon)
            ' A nonzero State, such as Open, closes the shared connection first so that the Open
            ' call below does not fail on an already open connection.
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            R = 0
            While MainForm.RSS.Read
                ' A row with a blank customer name adds an empty item; otherwise the item is
                ' "Name`Code", the same form that later handlers split on the backtick.
                .Items.Add(IIf(Trim(MainForm.RSS("CusName") & "") = "", "", Trim(MainForm.RSS("CusName") & "") & "`" & IIf(MainForm.RSS("CusCode") & "" = "", "", MainForm.RSS("CusCode") & "")))
                ' R counts every row read, including the blank items, so a list that holds only
                ' blank names still selects its first item instead of warning.
                R = R + 1
            End While
            If R > 0 Then
                .Text = .Items(0)
                .Focus()
            Else
                MsgBox("Party Name Empty")

            End If

        End With

        SkTimer.Enabled = True
    End Sub
    ''' <summary>
    ''' The MDI parent is set before Load runs, so the form opens inside MainForm.
    ''' </summary>
    Public Sub New()

        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub
    Private Sub CboSubProduct_Enter(sender As Object, e As EventArgs) Handles CboSubProduct.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboSubProduct_KeyDown(sender As Object, e As KeyEventArgs) Handles CboSubProduct.KeyDown
        If e.KeyCode = Keys.F1 Then
            CboSubProduct = FillComboBox1(CboSubProduct, "Select SubProName Name,SubCode Code from SubProduct where PDepartmentCode=2 and isnull(Active,'')<>'N' Order By Name", MainCon, "", 1)
        ElseIf e.KeyCode = Keys.Enter Then
            LblVehicleCategory.Text = ""
            LblVehicleCounter.Text = ""
            LblVehicleName.Text = ""
            Dim Rdr As SqlDataReader
            ' The vehicle code is the text after the backtick, for example "PUMP`12" gives InStr
            ' 5, Mid from 6, Val 12. With no backtick, InStr returns 0, Mid returns the whole
            ' text, and a non-numeric name gives Val 0, which matches no row and shows "Invalid
            ' Vehicle".
            Rdr = SKDATA("Select (select top 1 Category from Category where CategoryCode=S.Category) VehCategory,(select top 1 Counter from PCounter where CounterCode=S.PCounter) VehCounter,(select top 1 ProName from Product where Procode=S.ProCode) VehName,* from SubProduct s where SubCode=" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) & "", MainCon)
            If Rdr.Read Then
                LblVehicleCategory.Text = Trim(Rdr("VehCategory") & "")
                LblVehicleCounter.Text = Trim(Rdr("VehCounter") & "")
                LblVehicleName.Text = Trim(Rdr("VehName") & "")
            Else
                MsgBox("Invalid Vehicle")
                Exit Sub
            End If
            CboSubProName.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Once the main form's from-date passes its to-date, the timer stops itself before the message
    ''' so it does not fire again, and End then closes the whole application.
    ''' </summary>
    Private Sub SkTimer_Tick(sender As Object, e As EventArgs) Handles SkTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub
    ''' <summary>
    ''' The control is late bound, so any object with a BackColor property works. Pattern 1 gives
    ''' Aqua for Enter handlers; any other value gives White for Leave handlers.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Int32)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    Private Sub CboCashCounter_Enter(sender As Object, e As EventArgs) Handles CboCashCounter.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboCashCounter_KeyDown(sender As Object, e As KeyEventArgs) Handles CboCashCounter.KeyDown
        Dim StrSql As String
        If e.KeyCode = Keys.Enter Then
            CboBranch.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            StrSql = "select CashCounter Name,CashcounterCode Code,0 Sno from CashCounter where isnull(Active,'')<>'N' and node_id='" & Trim(Node_Id) & "'"
            ' Sno 0 marks this node's counters and Sno 1 all other active counters, so ordering by
            ' Sno lists the local counters first and the first item selected is a local one when
            ' any exist.
            StrSql = StrSql & " union select CashCounter Name,CashcounterCode Code,1 Sno from CashCounter where isnull(Active,'')<>'N' and isnull(node_id,'') <>'" & Trim(Node_Id) & "'  Order By Sno"
            CboCashCounter = FillComboBox(CboCashCounter, StrSql, MainCon, "")
            If CboCashCounter.Items.Count = 0 Then
                MsgBox("CASH COUNTER INVALID")
            Else
                CboCashCounter.Text = CboCashCounter.Items(0)
            End If
        End If
    End Sub

    Private Sub CmdAdd_Click(sender As Object, e As EventArgs) Handles CmdAdd.Click
        Msf.Visible = True
        LblVehicleCategory.Text = ""
        LblVehicleCounter.Text = ""
        LblVehicleName.Text = ""
        StrKM = ""
        With Msf
            .Clear()
            ' Resets the grid to the header row alone, with 21 columns. Columns 2, 4, 5, 10, 11,
            ' 13, 14 and 16 to 20 are hidden, and the visible ones are Sno, VehicleNo, Account,
            ' Rate, LTR, Amount, PartsName, KM and Remarks.
            .Rows.Count = 1
            .Cols.Count = 21
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Sno"
            .Cols(0).Width = 35
            .Item(.Row, 1) = "VehicleNo"
            .Cols(1).Width = 100
            .Item(.Row, 2) = "VehicleCode"
            .Cols(2).Visible = False
            .Item(.Row, 3) = "Account"
            .Cols(3).Width = 250
            .Item(.Row, 4) = "AccountCode"
            .Cols(4).Visible = False
            .Item(.Row, 5) = "DOP"
            .Cols(5).Visible = False
            .Item(.Row, 6) = "Rate"
            .Item(.Row, 7) = "LTR"
            .Item(.Row, 8) = "Amount"
            .Item(.Row, 9) = "PartsName"
            .Item(.Row, 10) = "Maintain"
            .Cols(10).Visible = False
            .Item(.Row, 11) = "SerialNo"
            .Cols(11).Visible = False
            .Item(.Row, 12) = "KM"
            .Item(.Row, 13) = "NextDue"
            .Cols(13).Visible = False
            .Item(.Row, 14) = "Tank"
            .Cols(14).Visible = False
            .Item(.Row, 15) = "Remarks"
            .Item(.Row, 16) = "Previous"
            .Cols(16).Visible = False
            .Item(.Row, 17) = "MaintainCode"
            .Cols(17).Visible = False
            .Item(.Row, 18) = "MaintainDKH"
            .Cols(18).Visible = False
            .Item(.Row, 19) = "NextDueDate"
            .Cols(19).Visible = False
            .Item(.Row, 20) = "SubCode"
            .Cols(20).Visible = False
        End With


        EntMode = 1
        TxtAmount.Text = ""
        TxtChqNo.Text = ""
        CboBank.Text = ""
        TxtRemarks.Text = ""
        CboDriver.Text = ""
        TxtTranAmount.Text = ""
        CboTranNo.Text = ""
        ' Assigning the dd/MMM/yyyy text gives a value with no time part, so both dates start at
        ' midnight today.
        DtpTranDate.Value = Now.ToString("dd/MMM/yyyy")
        DtpChqdate.Value = Now.ToString("dd/MMM/yyyy")
        cls()
        Me.Width = 1020
        Me.Height = 685
        Me.Left = 0
        Me.Top = 0
        Me.KeyPreview = True
        DataBal.DataSource = Nothing
        DataBal.Refresh()
        DataAll.DataSource = Nothing
        DataAll.Refresh()

        Dim CashCounterTip As New ToolTip()
        CashCounterTip.SetToolTip(CboCashCounter, "Cash Counter Name")

        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode in (select branchcode from cashcounter where node_id='" & Trim(Node_Id) & "' and isnull(active,'')<>'N')", MainCon, "")
        ' The cash counter list is reloaded only when none is chosen, so a counter picked earlier
        ' stays selected across repeated Add clicks.
        If CboCashCounter.Text = "" Then
            CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Trim(Node_Id) & "'", MainCon, "")
            If CboCashCounter.Items.Count > 0 Then
                CboCashCounter.Text = CboCashCounter.Items(0)
            Else
                MsgBox("Cash Counter Name Empty")
                Exit Sub
            End If
        End If
        If CboBranch.Items.Count > 0 Then
            CboBranch.Text = CboBranch.Items(0)
        Else
            MsgBox("Branch Name Empty")
            Exit Sub
        End If
        ' Calls the transaction-date key handler directly, so the entry sequence continues from
        ' that field once the reset is done.
        DtpTranDate_KeyDown(DtpTranDate, E1)
    End Sub

    Public Sub cls()
        TxtAmount.Text = ""
        TxtChqNo.Text = ""
    End Sub
    Private Sub TxtAmount_Enter(sender As Object, e As EventArgs) Handles TxtAmount.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtAmount_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtAmount.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Val turns blank, "0.00" or non-numeric text into 0, and any of these stops focus
            ' from moving on to CmbParty1.
            If Val(TxtAmount.Text) = 0 Then
                MsgBox("Invalid Amount")
                Exit Sub
            End If
            CmbParty1.Focus()
        End If
    End Sub

    Private Sub TxtAmount_Leave(sender As Object, e As EventArgs) Handles TxtAmount.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtAmount_TextChanged(sender As Object, e As EventArgs) Handles TxtAmount.TextChanged

    End Sub

    Private Sub CboMaintain_Enter(sender As Object, e As EventArgs) Handles CboMaintain.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboMaintain_KeyDown(sender As Object, e As KeyEventArgs) Handles CboMaintain.KeyDown
        Dim Rdr As SqlDataReader
        If e.KeyCode = Keys.Enter Then
            Dim Strf As String = "N"
            Intervel = 0
            ' A blank maintenance name skips the lookup, so Strf stays "N", Intervel stays 0 and
            ' Label5 keeps its previous text. If that text is still DATE, the next due date
            ' becomes the transaction date plus 0 months.
            If Trim(CboMaintain.Text) <> "" Then

                ' Single quotes are doubled so that names such as O'RING stay valid SQL string
                ' literals. A match needs the maintenance name, the vehicle code and the parts
                ' name from CboSubProName.
                Rdr = SKDATA("Select * from vehiclemaintain where maintainname='" & Replace(Trim(CboMaintain.Text), "'", "''") & "' and subcode=" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) & " and isnull(active,'')<>'N'  and PartsName='" & Replace(Trim(CboSubProName.Text), "'", "''") & "'", MainCon)
                If Rdr.Read Then
                    Label5.Text = Trim(Rdr("maintaintype") & "")
                    Intervel = Val(Trim(Rdr("intervel") & ""))
                    MaintainCode = Val(Trim(Rdr("Code") & ""))
                    Strf = Trim(Rdr("FixedDate") & "")
                    If UCase(Trim(Label5.Text)) = "DATE" Then
                        ' For date-based maintenance the previous date comes from the row's
                        ' NextDueDate, which the fixed-date case below adds the interval to.
                        DtpPrevious.Value = Format(Rdr("NextDueDate"), "dd/MMM/yyyy")
                    End If
                    Rdr = SKDATA("Select isnull(max(isnull(ToKM,0)),0) KM from TravelsBill where isnull(de,'')<>'Y' and SubCode=" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) & "", TranCon)
                    If Rdr.Read Then TxtKM.Text = Val(Trim(Rdr("KM") & ""))


                Else
                    MsgBox("Invalid Maintype")
                    Exit Sub
                End If


            End If
            ' The KM is the largest ToKM over non-deleted travel bills for this vehicle, and 0
            ' when none exist because of the outer isnull. A non-blank StrKM then replaces it;
            ' CmdAdd clears StrKM.
            Rdr = SKDATA("Select isnull(max(isnull(ToKM,0)),0) KM from TravelsBill where isnull(de,'')<>'Y' and SubCode=" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) & "", TranCon)
            If Rdr.Read Then TxtKM.Text = Val(Trim(Rdr("KM") & ""))
            If Trim(StrKM) <> "" Then TxtKM.Text = StrKM
            If UCase(Trim(Label5.Text)) = "DATE" Then
                If UCase(Trim(Strf)) = "Y" Then
                    ' With a fixed date the interval counts from the previous due date, otherwise
                    ' from the transaction date. For example, Intervel 3 and 15/Jan/2024 give
                    ' 15/Apr/2024.
                    DtpNextDueDate.Value = Format(DateAdd(DateInterval.Month, Val(Intervel), DtpPrevious.Value), "dd/MMM/yyyy")
                Else
                    DtpNextDueDate.Value = Format(DateAdd(DateInterval.Month, Val(Intervel), DtpTranDate.Value), "dd/MMM/yyyy")
                End If
                ' Date-based maintenance clears the serial number and moves focus to the due date;
                ' any other type goes to the serial number field.
                TxtSerialNo.Text = ""
                DtpNextDueDate.Focus()
            Else
                TxtSerialNo.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the names as distinct values from all VehicleMaintain rows, inactive ones
            ' included, while Enter accepts only active rows.
            CboMaintain = FillComboBoxNormal(CboMaintain, "Select distinct MaintainName Name from VehicleMaintain order by maintainname", MainCon, "")
        End If
    End Sub



    Private Sub TxtBillNo_Enter(sender As Object, e As EventArgs) Handles TxtBillNo.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves focus from bill number to bill date and then to remarks.
    ''' </summary>
    Private Sub TxtBillNo_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtBillNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpBillDate.Focus()
        End If
    End Sub

    Private Sub DtpBillDate_KeyDown(sender As Object, e As KeyEventArgs) Handles DtpBillDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtRemarks.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Only the background is restored on leaving the party list; it has no matching Enter handler
    ''' in this class.
    ''' </summary>
    Private Sub CmbParty_Leave(sender As Object, e As EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub
End Class
