' Drives a data-entry form for vehicle and machine trips, filling its lookup combos from the main
' database and seeding start hours and start kilometres from earlier records before the user keys
' in a trip. Most combo items carry their record code after a backtick, and each query reads that
' code back with Val(Mid(text, InStr(text, "`") + 1)). For example, "Loader A`12" yields 12, while
' text with no backtick yields 0. Enter moves focus from field to field, F1 reloads a list and
' opens its drop-down, and Escape on the vehicle combo calls save. A timer shuts the whole program
' down once the main form's date range is reversed.
Imports System.Data.SqlClient
imports System.Windows.Forms.KeysConverter
Imports System.Net.Mail


Partial Public Class FrmVehicleTrans
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label

    Dim mail As New MailMessage()
    ''' <summary>
    ''' Set to 1 whenever Add starts a new entry.
    ''' </summary>
    Dim EntMode As Integer
    Private components As System.ComponentModel.IContainer
    Dim TRANS As SqlTransaction
    ''' <summary>
    ''' Releases the designer components before the base form is disposed.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Re-applies the fixed 1024x768 size at the screen's top-left on every activation, because
    ''' Exit only minimizes the form and it is later restored.
    ''' </summary>
    Private Sub FrmVehicleTrans_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1024
        Me.Height = 768
        Me.Left = 0
        Me.Top = 0
        Me.KeyPreview = True
    End Sub

    ''' <summary>
    ''' Restores the main form's picture and clears the open flag, so the main form can show this
    ''' form again.
    ''' </summary>
    Private Sub FrmVehicleTrans_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        ''Flag Setting
        VFrmVehicleTrans = False
        MainForm.ViewSet()

    End Sub

    ''' <summary>
    ''' Default button is No, so pressing Enter keeps the form open; only Yes lets the close go
    ''' ahead.
    ''' </summary>
    Private Sub FrmVehicleTrans_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If MsgBox("Confirm Exit With Out Save", vbYesNo + vbDefaultButton2, "J.Doe") = vbNo Then
            e.Cancel = True
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Loads the lookup lists, and only starts the timer once a branch and a cash counter both
    ''' exist; either early exit leaves the timer off.
    ''' </summary>
    Private Sub FrmVehicleTrans_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1024
        Me.Height = 768
        Me.Left = 0
        Me.Top = 0
        Me.KeyPreview = True
        ' The branch list is limited to the branch that owns this node's active cash counter;
        ' quotes in Node_Id are doubled so the SQL literal stays intact.
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Replace(Trim(Node_Id), "'", "''") & "' and isnull(active,'')<>'N')", MainCon, "")
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_Id), "'", "''") & "'", MainCon, "")

        ' The driver and operator lists run the same query: active drivers posted to DefaultBranch
        ' with no end date.
        CboDriver = FillComboBox1(CboDriver, "select OperName Name,Oper_Code Code from Operator where isnull(Retd,'')<>'Y' and isnull(de,'')<>'Y' and isnull(OperType,'')='DRIVER' and Oper_Code in(Select Oper_Code from OperDepartMent where Branch in(" & Val(DefaultBranch) & ")  and isnull(EndDate,'')='' and isnull(De,'')<>'Y') order by opername", MainCon, "", 1)
        CboOperator = FillComboBox1(CboOperator, "select OperName Name,Oper_Code Code from Operator where isnull(Retd,'')<>'Y' and isnull(de,'')<>'Y' and isnull(OperType,'')='DRIVER' and Oper_Code in(Select Oper_Code from OperDepartMent where Branch in(" & Val(DefaultBranch) & ")  and isnull(EndDate,'')='' and isnull(De,'')<>'Y') order by opername", MainCon, "", 1)

        If CboBranch.Items.Count > 0 Then
            CboBranch.Text = CboBranch.Items.Item(0)
        Else
            MsgBox("Branch Name Empty")
            CboBranch.Focus()
            Exit Sub
        End If
        If CboCashCounter.Items.Count > 0 Then
            CboCashCounter.Text = CboCashCounter.Items.Item(0)
        Else
            MsgBox("CashCounter Empty")
            CboCashCounter.Focus()
            Exit Sub
        End If
        CboShift = FillComboBox1(CboShift, "Select ShiftName Name,ShiftCode Code from Shifts Order by ShiftCode", MainCon, "", 1)
        If CboShift.Items.Count > 0 Then CboShift.Text = CboShift.Items.Item(0)
        SkTimer.Enabled = True
    End Sub

    ''' <summary>
    ''' F1 widens the list to every active cash counter, not only this node's.
    ''' </summary>
    Private Sub CboCashCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCashCounter.KeyDown
        Dim StrSql As String
        If e.KeyCode = Keys.Enter Then
            CboBranch.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            StrSql = "select CashCounter Name,CashcounterCode Code,0 Sno from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_Id), "'", "''") & "'"
            ' Sno is 0 for this node's counters and 1 for the rest, so ordering by Sno puts the
            ' local counters first and item 0 is a local one when any exists.
            StrSql = StrSql & " union select CashCounter Name,CashcounterCode Code,1 Sno from CashCounter where isnull(Active,'')<>'N' and isnull(node_id,'') <>'" & Replace(Trim(Node_Id), "'", "''") & "'  Order By Sno"

            CboCashCounter = FillComboBox(CboCashCounter, StrSql, MainCon, "")
            If CboCashCounter.Items.Count = 0 Then
                MsgBox("CASH COUNTER INVALID")
            Else
                CboCashCounter.Text = CboCashCounter.Items.Item(0)
                ' Sending F4 opens the drop-down so the user can pick from the reloaded list.
                SendKeys.Send("{F4}")
            End If
        End If
    End Sub

    Public Sub New()

        '' This call is required by the Windows Form Designer.
        InitializeComponent()

        '' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Minimizes instead of closing, so FormClosing and its prompt are not raised here.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    Private Sub LblExit_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        CmdExit_Click(CmdExit, e)
    End Sub

    ''' <summary>
    ''' Once the main form's from-date is later than its to-date, the timer stops itself and End
    ''' terminates the whole application.
    ''' </summary>
    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            Me.SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Private Sub CboMachine_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboMachine.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' F1 reloads the machines in the LOADS category; Enter checks the machine exists and then
    ''' proposes its start hours.
    ''' </summary>
    Private Sub CboGroup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMachine.KeyDown
        Dim DRR As SqlDataReader
        Dim Bkm As Double
        If e.KeyCode = Keys.F1 Then
            CboMachine = FillComboBox1(CboMachine, "select SubProName Name,SubCode Code from SubProduct where isnull(active,'')<>'N' and category='LOADS' order by Name", MainCon, "", 1)
            If CboMachine.Items.Count > 0 Then CboMachine.Text = CboMachine.Items.Item(0)
            SendKeys.Send("{F4}")
        ElseIf e.KeyCode = Keys.Enter Then
            ''Checking Start Hrs
            DRR = SKDATA("select * from SubProduct where SubCode =" & Val(Mid(CboMachine.Text, InStr(CboMachine.Text, "`") + 1)), MainCon)
            If DRR.Read = False Then
                DRR.Close()
                MsgBox("Invalid Machine")
                Exit Sub
            End If
            DRR.Close()

            ' Rows are grouped by date and sorted newest first, so the first row read holds the
            ' highest EndHrs on the latest production date.
            DRR = SKDATA("select max(EndHrs) Hrs,RDate from Production where isnull(de,'')<>'Y' and machineCode =" & Val(Mid(CboMachine.Text, InStr(CboMachine.Text, "`") + 1)) & " group by RDate order By RDate desc", TranCon)
            If DRR.Read Then
                TxtStartHrs.Text = Val(DRR("Hrs") & "")
                ' A zero or missing reading leaves the start-hours box enabled for manual entry.
                If Val(TxtStartHrs.Text) > 0 Then
                Else
                    TxtStartHrs.Enabled = True
                End If
            Else
                TxtStartHrs.Enabled = True
            End If
            DRR.Close()

            ''Attendance Check
            Bkm = 0
            ' Reads the latest attendance end hours for the same machine code from the main
            ' database.
            DRR = SKDATA("select max(EndHrs) Hrs,ADate from StaffAttnd where isnull(de,'')<>'Y' and subcode =" & Val(Mid(CboMachine.Text, InStr(CboMachine.Text, "`") + 1)) & " group by Adate order by Adate desc", MainCon)
            If DRR.Read Then
                Bkm = Val(DRR("Hrs") & "")
            End If
            DRR.Close()
            ' The larger of the two readings wins; for example, production 1200 and attendance
            ' 1250 set start hours to 1250.
            If Val(Bkm) > Val(TxtStartHrs.Text) Then TxtStartHrs.Text = Val(Bkm)

            ''Attendance Check
            CboOperator.Focus()

        End If
    End Sub

    Private Sub CboMachine_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboMachine.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboGroup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboMachine.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Starts a new entry by clearing the inputs, reloading the machine and vehicle lists, and
    ''' routing focus by how many branches exist.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        DataView.Visible = False
        EntMode = 1

        TxtTotTon.Text = "" : TxtTotTrips.Text = ""
        TxtStartHrs.Text = "" : TxtEndHrs.Text = "" : TxtRemark1.Text = "" : TxtRemark2.Text = ""
        TxtHrs.Text = ""
        ' Formatting Now as a day string drops the time of day before the value is converted back
        ' to a date.
        DtpTranDate.Value = Now.ToString("dd/MMM/yyyy")

        cls()

        CboMachine = FillComboBox1(CboMachine, "select SubProName Name,SubCode Code from SubProduct where isnull(active,'')<>'N' and category='LOADS' order by Name", MainCon, "", 1)
        If CboMachine.Items.Count > 0 Then CboMachine.Text = CboMachine.Items.Item(0)


        CboVehicle = FillComboBox1(CboVehicle, "select SubProName Name,SubCode Code from SubProduct where isnull(active,'')<>'N' and subcode in(select subcode from vehiclemaster where isnull(de,'')<>'Y' and isnull(active,'')<>'N') order by Name", MainCon, "", 1)
        If CboVehicle.Items.Count > 0 Then CboVehicle.Text = CboVehicle.Items.Item(0)

        EntMode = 1
        DtpTranDate.Value = Now.ToString("dd/MMM/yyyy")


        Dim TTT1 As New ToolTip()
        TTT1.SetToolTip(Me.CboCashCounter, "Cash Counter Name")

        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Replace(Trim(Node_Id), "'", "''") & "' and isnull(active,'')<>'N')", MainCon, "")

        ' The cash counter is reloaded only when none is selected, so a counter picked earlier is
        ' kept.
        If CboCashCounter.Text = "" Then
            CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_Id), "'", "''") & "'", MainCon, "")
            If CboCashCounter.Items.Count > 0 Then
                CboCashCounter.Text = CboCashCounter.Items.Item(0)
            Else
                MsgBox("Cash Counter Name Empty")
                Exit Sub
            End If
        End If

        ' With several branches the user must choose one, so the method stops there; with exactly
        ' one, the branch Enter handling runs directly.
        If CboBranch.Items.Count > 1 Then
            CboBranch.Text = CboBranch.Items.Item(0)
            CboBranch.Focus()
            Exit Sub
        ElseIf CboBranch.Items.Count = 1 Then
            CboBranch.Text = CboBranch.Items.Item(0)
            CboBranch_KeyDown(CboBranch, E1)
        Else
            MsgBox("Branch Name Empty")
            Exit Sub
        End If
        ' Reached only on the single-branch path.
        DtpTranDate.Focus()
    End Sub

    ''' <summary>
    ''' Clears the per-trip kilometre, rate, tonnage, amount and remark boxes.
    ''' </summary>
    Private Sub cls()
        TxtAmount.Text = "" : TxtEndKM.Text = "" : TxtKM.Text = ""
        TxtRate.Text = "" : TxtRemarks.Text = "" : TxtStartKM.Text = "" : TxtTon.Text = ""
    End Sub

    Private Sub CboVehicle_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboVehicle.Enter
        BackColorSk(sender, 1)
    End Sub


    ''' <summary>
    ''' Enter checks the date and shift for duplicates, then proposes the vehicle's start
    ''' kilometres.
    ''' </summary>
    Private Sub CboVehicle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboVehicle.KeyDown
        Dim Bkm As Double
        If e.KeyCode = Keys.F1 Then
            CboVehicle = FillComboBox1(CboVehicle, "select SubProName Name,SubCode Code from SubProduct where isnull(active,'')<>'N' and subcode in(select subcode from vehiclemaster where isnull(de,'')<>'Y' and isnull(active,'')<>'N') order by Name", MainCon, "", 1)
            If CboVehicle.Items.Count > 0 Then CboVehicle.Text = CboVehicle.Items.Item(0)
            SendKeys.Send("{F4}")
        ElseIf e.KeyCode = Keys.Enter Then

            Dim DR As SqlDataReader
            ' A match on the same date, shift and machine only shows a warning; it does not stop
            ' the entry.
            DR = SKDATA("select * from Production where Rdate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and machineCode =" & Val(Mid(CboMachine.Text, InStr(CboMachine.Text, "`") + 1)) & " and Shifts='" & Val(Mid(CboShift.Text, InStr(CboShift.Text, "`") + 1)) & "'", TranCon)
            If DR.Read = True Then
                DR.Close()
                MsgBox("This Shift Already Exist in this Machine")
            End If
            DR.Close()

            ' A match for the vehicle lets the user abort with No.
            DR = SKDATA("select * from Production where Rdate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and machineCode =" & Val(Mid(CboVehicle.Text, InStr(CboVehicle.Text, "`") + 1)) & " and Shifts='" & Val(Mid(CboShift.Text, InStr(CboShift.Text, "`") + 1)) & "'", TranCon)
            If DR.Read = True Then
                DR.Close()
                If MsgBox("This Shift Already Exist in this Vehicle Are You Allow", vbYesNo + vbDefaultButton2, "J.Doe") = vbNo Then Exit Sub
            End If
            DR.Close()
            ' MAX with no GROUP BY always returns one row, NULL when nothing matches, so a missing
            ' reading reaches the fallback through the zero check, not through the Else branch.
            DR = SKDATA("Select max(EndKM) KM from EstProductionTran E where RecIssNo=" & Val(TxtBillNo.Text) & " and RDate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "' and Node_Id='" & Replace(Trim(Node_Id), "'", "''") & "' and isnull(de,'')<>'Y'  and VehicleCode =" & Val(Mid(CboVehicle.Text, InStr(CboVehicle.Text, "`") + 1)) & "", BackCon)
            If DR.Read = True Then
                TxtStartKM.Text = Val(DR("KM") & "")
                If Val(TxtStartKM.Text) > 0 Then
                Else
                    TxtStartKM.Enabled = True
                    ' Jumps to the fallback that reads the latest dated reading from
                    ' ProductionTran when this bill has no kilometre reading yet.
                    GoTo LDrivar11
                End If
            Else
LDrivar11:
                DR.Close()
                DR = SKDATA("select max(EndKM) KM,RDate from ProductionTran where isnull(de,'')<>'Y' and VehicleCode =" & Val(Mid(CboVehicle.Text, InStr(CboVehicle.Text, "`") + 1)) & "  group by RDate order By RDate desc", TranCon)
                If DR.Read Then
                    TxtStartKM.Text = Val(DR("KM") & "")
                    If Val(TxtStartKM.Text) > 0 Then
                    Else
                        TxtStartKM.Enabled = True
                    End If
                Else
                    TxtStartKM.Enabled = True
                End If
            End If


            ''Attendance Check
            DR.Close()
            Bkm = 0
            ' Attendance end hours for the vehicle also compete with the start reading.
            DR = SKDATA("select max(EndHrs) Hrs,ADate from StaffAttnd where isnull(de,'')<>'Y' and subcode =" & Val(Mid(CboVehicle.Text, InStr(CboVehicle.Text, "`") + 1)) & "  group by ADate order By ADate desc", MainCon)
            If DR.Read Then
                Bkm = Val(DR("Hrs") & "")
            End If
            DR.Close()
            ' The larger value is kept; for example, a start reading of 5400 and attendance 5450
            ' give 5450.
            If Val(Bkm) > Val(TxtStartKM.Text) Then
                TxtStartKM.Text = Val(Bkm)
            End If
            ''Attendance Check

            DR.Close()
            CboDriver.Focus()

        ElseIf e.KeyCode = Keys.Escape Then
            ' Saving only happens when the grid holds more than one row.
            If DataProduct.RowCount <= 1 Then Exit Sub
            save()

        End If
    End Sub

End Class
