Imports System.Data.SqlClient
Partial Public Class FrmVehicleTrans
    Inherits System.Windows.Forms.Form

    Private Sub CboShift_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboShift.Enter
        ' Each Enter handler in this form calls BackColorSk with 1; the only matching call with 0
        ' is in CboSubPit_Leave.
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter checks that the shift is not already used on this machine and date, then moves to the
    ''' vehicle box. F1 reloads the shift list from Shifts and drops it open.
    ''' </summary>
    Private Sub CboShift_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboShift.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Only blank text is rejected here. A shift typed without a backtick still passes:
            ' InStr gives 0, Mid then returns the whole text, and Val("Morning") reads as code 0.
            If (Trim(CboShift.Text) = "") Then
                MsgBox("Shift is not Proper")
                Exit Sub
            End If
            ' The machine and shift codes are the numbers after the backtick, e.g. "Day`2" gives
            ' 2. Shifts is compared as quoted text and the date as dd/MMM/yyyy. Any non-deleted
            ' Production row that matches blocks the shift.
            Dim RdChk As SqlDataReader = SKDATA("select * from Production where Rdate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and machineCode =" & Val(Mid(CboMachine.Text, InStr(CboMachine.Text, "`") + 1)) & " and Shifts='" & Val(Mid(CboShift.Text, InStr(CboShift.Text, "`") + 1)) & "'", TranCon)
            If RdChk.Read = True Then
                RdChk.Close()
                MsgBox("This Shift Already Exist in this Machine")
                Exit Sub
            End If
            ' The reader is closed on both paths before focus moves, so TranCon is free for the
            ' next query.
            RdChk.Close()
            CboVehicle.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' FillComboBox1 returns the combo, and that result is assigned back. The first item is
            ' picked only when the list is not empty, and F4 opens the drop-down.
            CboShift = FillComboBox1(CboShift, "Select ShiftName Name,ShiftCode Code from Shifts Order by ShiftCode", MainCon, "", 1)
            If CboShift.Items.Count > 0 Then CboShift.Text = CboShift.Items(0)
            SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub CboOperator_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboOperator.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter only requires a backtick, which means a Name`Code entry. Unlike the driver box,
    ''' nothing is checked against the database before focus moves to the shift.
    ''' </summary>
    Private Sub CboOperator_Keydown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboOperator.KeyDown
        If e.KeyCode = Keys.Enter Then
            If (InStr(Trim(CboOperator.Text), "`") <= 0) Then
                MsgBox("Invalid Operator")
                Exit Sub
            End If
            CboShift.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Retired, deleted and non-DRIVER operators are always left out. For one company code
            ' every driver is listed. Otherwise only drivers with a non-deleted OperDepartMent row
            ' in DefaultBranch and an empty EndDate are listed.
            If UCase(Trim(compcode)) = "EARTH" Then
                CboOperator = FillComboBox1(CboOperator, "select OperName Name,Oper_Code Code from Operator where isnull(Retd,'')<>'Y' and isnull(de,'')<>'Y' and isnull(OperType,'')='DRIVER' order by opername", MainCon, "", 1)
            Else
                CboOperator = FillComboBox1(CboOperator, "select OperName Name,Oper_Code Code from Operator where isnull(Retd,'')<>'Y' and isnull(de,'')<>'Y' and isnull(OperType,'')='DRIVER' and Oper_Code in(Select Oper_Code from OperDepartMent where Branch in(" & Val(DefaultBranch) & ")  and isnull(EndDate,'')='' and isnull(De,'')<>'Y') order by opername", MainCon, "", 1)
            End If

            SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub TxtStartHrs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStartHrs.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Escape clears both the operator and the start hours and returns to the vehicle box, so those
    ''' two must be entered again.
    ''' </summary>
    Private Sub TxtStartHrs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStartHrs.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtEndHrs.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            CboOperator.Text = ""
            TxtStartHrs.Text = ""
            CboVehicle.Focus()
        End If
    End Sub

    Private Sub TxtEndHrs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtEndHrs.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtEndHrs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtEndHrs.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The end hours must be non-zero and not below the start hours. For example, 8.5 and
            ' 17 give "8.50". Over 24 is rejected, but TxtHrs already holds the value.
            If Val(TxtEndHrs.Text) = 0 Then MsgBox("Invalid End Hours") : Exit Sub
            If Val(TxtEndHrs.Text) < Val(TxtStartHrs.Text) Then MsgBox("Invalid Hours") : Exit Sub
            TxtHrs.Text = Format(Val(TxtEndHrs.Text) - Val(TxtStartHrs.Text), "0.00")
            If Val(TxtHrs.Text) > 24 Then MsgBox("Invalid Hours") : Exit Sub
            TxtHrs.Focus()
        End If
    End Sub

    Private Sub CboDriver_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDriver.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboDriver_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDriver.KeyDown
        ' KeyCode 13 is the Enter key.
        If e.KeyCode = 13 Then
            If InStr(Trim(CboDriver.Text), "`") <= 0 Then MsgBox("Invalid Driver") : Exit Sub
            ' The driver code is compared with the machine operator's code after the backtick.
            ' "A`15" against "B`15" is refused because both give 15.
            If Val(Mid(Trim(CboOperator.Text), InStr(Trim(CboOperator.Text), "`") + 1)) = Val(Mid(Trim(CboDriver.Text), InStr(Trim(CboDriver.Text), "`") + 1)) Then MsgBox("This Driver Already Found in Machine Operator") : Exit Sub
            ' The driver must exist as a non-deleted operator; otherwise the final Else reports
            ' "Invalid Driver".
            Dim rd As SqlDataReader = SKDATA("Select * from Operator where Oper_code=" & Val(Mid(Trim(CboDriver.Text), InStr(Trim(CboDriver.Text), "`") + 1)) & " and isnull(de,'')<>'Y'", MainCon)
            If rd.Read = True Then
                rd.Close()
                ' This query looks for a non-deleted EstProductionTran row with the same bill
                ' number, date, node, shift and driver but a different vehicle. It runs on
                ' BackCon.
                rd = SKDATA("Select * from EstProductionTran E where RecIssNo=" & Val(TxtBillNo.Text) & " and RDate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "' and Node_Id='" & Trim(Node_Id) & "'" & _
                " and isnull(de,'')<>'Y' " & _
                " and Shifts='" & Val(Mid(CboShift.Text, InStr(CboShift.Text, "`") + 1)) & "'" & _
                " and Driver_Code =" & Val(Mid(CboDriver.Text, InStr(CboDriver.Text, "`") + 1)) & _
                " and VehicleCode<>" & Val(Mid(CboVehicle.Text, InStr(CboVehicle.Text, "`") + 1)) & "", BackCon)
                If rd.Read = True Then
                    ' The clashing vehicle code is read before the reader is closed. The code is
                    ' then looked up in SubProduct to show a name.
                    Dim ClashVehCode As Double = Val(rd.Item("VehicleCode") & "")
                    rd.Close()
                    rd = SKDATA("Select SubProName from SubProduct where SubCode=" & ClashVehCode & " ", MainCon)
                    If rd.Read = True Then
                        Dim ClashVehName As String = Trim(rd.Item("SubProName") & "")
                        rd.Close()
                        ' DefaultButton2 makes No the default. No stops here, and Yes lets the
                        ' clash stand and moves on.
                        If MsgBox("This Driver Already Found this Vehicle " & ClashVehName, MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "J.Doe") = MsgBoxResult.No Then Exit Sub
                    Else
                        rd.Close()
                        If MsgBox("This Driver Already Found Another Vehicle ", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "J.Doe") = MsgBoxResult.No Then Exit Sub
                    End If
                Else
                    rd.Close()
                End If

                ' When start KM is disabled, entry skips straight to end KM.
                If TxtStartKM.Enabled = True Then
                    TxtStartKM.Focus()
                Else
                    TxtEndKM.Focus()
                End If
            Else
                rd.Close()
                MsgBox("Invalid Driver")
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            If UCase(Trim(compcode)) = "EARTH" Then
                CboDriver = FillComboBox1(CboDriver, "select OperName Name,Oper_Code Code from Operator where isnull(Retd,'')<>'Y' and isnull(de,'')<>'Y' and isnull(OperType,'')='DRIVER' order by opername", MainCon, "", 1)
            Else
                CboDriver = FillComboBox1(CboDriver, "select OperName Name,Oper_Code Code from Operator where isnull(Retd,'')<>'Y' and isnull(de,'')<>'Y' and isnull(OperType,'')='DRIVER' and Oper_Code in(Select Oper_Code from OperDepartMent where Branch in(" & Val(DefaultBranch) & ")  and isnull(EndDate,'')='' and isnull(De,'')<>'Y') order by opername", MainCon, "", 1)
            End If

            SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub TxtStartKM_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStartKM.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Changing the start KM clears the end KM, so the distance is always worked out from a freshly
    ''' entered end reading.
    ''' </summary>
    Private Sub TxtStartKM_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStartKM.KeyDown
        If e.KeyCode = 13 Then
            TxtEndKM.Text = ""
            TxtEndKM.Focus()
        End If
    End Sub

    Private Sub TxtEndKM_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtEndKM.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtEndKM_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtEndKM.KeyDown
        If e.KeyCode = 13 Then
            ' An end reading below the start leaves focus where it is and shows no message.
            ' Otherwise the distance is shown with two decimals, e.g. 120 and 150.5 give "30.50".
            If Val(TxtEndKM.Text) < Val(TxtStartKM.Text) Then Exit Sub
            TxtKM.Text = Format(Val(TxtEndKM.Text) - Val(TxtStartKM.Text), "0.00")
            If Val(TxtKM.Text) > 24 Then MsgBox("Invalid Hours") : Exit Sub
            TxtTrips.Focus()
        End If
    End Sub

    Private Sub TxtTon_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTon.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Amounts are worked out only when the rate is positive: rate times tons, e.g. 50 and 12.5
    ''' give "625.00". The machine and vehicle amounts use their own rates with the same tonnage.
    ''' With a rate of zero, focus stays on tons.
    ''' </summary>
    Private Sub TxtTon_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTon.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(TxtRate.Text) > 0 Then
                TxtAmount.Text = Format(Val(TxtRate.Text) * Val(TxtTon.Text), "0.00")
                TxtMacAmt.Text = Format(Val(TxtMacRate.Text) * Val(TxtTon.Text), "0.00")
                TxtVehAmt.Text = Format(Val(TxtVehRate.Text) * Val(TxtTon.Text), "0.00")
            End If
            If Val(TxtRate.Text) > 0 Then
                TxtRemarks.Focus()
            Else
                TxtTon.Focus()
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            ' The same key event is passed on, so Escape here reaches CboPit_KeyDown's Escape
            ' branch and moves focus to the vehicle box.
            Me.CboPit_KeyDown(CboPit, e)
        End If
    End Sub

    Private Sub CboPit_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPit.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboPit_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboPit.KeyDown
        If e.KeyCode = Keys.Enter Then
            If InStr(Trim(CboPit.Text), "`") <= 0 Then MsgBox("Invalid PitName") : Exit Sub
            ' The sub-pit list is refilled for the chosen pit, and only active sub-pits are
            ' listed.
            CboSubPit = FillComboBox1(CboSubPit, "Select SubPitName Name, SubPitCode Code from SubPitMaster where isnull(active,'')<>'N' and PitCode=" & Val(Mid(Trim(CboPit.Text), InStr(Trim(CboPit.Text), "`") + 1)) & " order by SubPitName", MainCon, "", 1)
            Dim Rd As SqlDataReader
            ' The pit is accepted only if PitRateMaster has an active rate for this pit and for
            ' the category of the machine's SubProduct.
            Rd = SKDATA("Select * from PitRateMaster where category=(select top 1 Category from SubProduct where subcode=" & Val(Trim(Mid(Trim(CboMachine.Text), InStr(Trim(CboMachine.Text), "`") + 1))) & ") and  PitCode=" & Val(Mid(Trim(CboPit.Text), InStr(Trim(CboPit.Text), "`") + 1)) & " and isnull(Active,'')<>'N' ", MainCon)
            If Rd.Read = True Then
                Rd.Close()
                ' The manager list is filled only while the box is empty, so a manager already
                ' chosen is kept.
                If Trim(CboManager.Text) = "" Then
                    Dim strManager As String
                    strManager = Trim(SKPARAMCONTROL("PRODUCTIONMANAGER", "ParamText"))
                    ' An empty PRODUCTIONMANAGER parameter is replaced by a fixed number, so the
                    ' IN list is never empty. The parameter text is placed into the SQL as it
                    ' stands.
                    If Trim(strManager) = "" Then strManager = "999999.999"
                    CboManager = FillComboBox1(CboManager, "select OperName Name,Oper_Code Code from Operator where isnull(Retd,'')<>'Y' and isnull(de,'')<>'Y' and Oper_Code in(" & strManager & ") and Oper_Code in(Select Oper_Code from OperDepartMent where Branch in(" & Val(DefaultBranch) & ")  and isnull(EndDate,'')='' and isnull(De,'')<>'Y') order by opername", MainCon, "NONE", 1)
                    SendKeys.Send("{F4}")
                End If
                CboManager.Focus()
            Else
                Rd.Close()
                MsgBox("Invalid PitName") : Exit Sub
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            CboVehicle.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 lists active pits by name and opens the drop-down.
            CboPit = FillComboBox1(CboPit, "Select PitName Name, PitCode Code from PitMaster where isnull(active,'')<>'N' order by PitName", MainCon, "", 1)
            SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub TxtRemarks_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Enter
        BackColorSk(sender, 1)
        ' The whole remark is selected on entry, so typing replaces it.
        TxtRemarks.SelectionStart = 0
        TxtRemarks.SelectionLength = Len(TxtRemarks.Text)
    End Sub

End Class
