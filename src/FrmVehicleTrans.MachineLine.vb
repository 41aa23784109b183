' Handles the two remark boxes of a machine-hours entry. Entering or leaving either box changes
' its highlight through BackColorSk, and Enter in the first box moves to the second. Enter in the
' second box checks the hours and the operator, asks about an operator already booked on another
' machine, and inserts one EstProductionTran row. Combo values are read as the number after the
' first backtick in their text. After a successful insert, DataLoad and then save are called.
Imports System.Data.SqlClient
Partial Public Class FrmVehicleTrans
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Written into the YearControl column of each inserted row; this code never assigns it.
    ''' </summary>
    Dim YearNo As String
    ''' <summary>
    ''' Matching column and value lists, rebuilt on every save. The Nth column name pairs with the
    ''' Nth value, so any added column needs its value at the same point.
    ''' </summary>
    Dim StrColumn As String, StrInsert As String
    Private Sub TxtRemark1_Enter(sender As Object, e As System.EventArgs) Handles TxtRemark1.Enter
        ' Flag 1 highlights the box on entry; the Leave handlers pass 0.
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtRemark1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtRemark1.KeyDown
        ' Enter only moves focus here; the save runs from the second remark box.
        If e.KeyCode = Keys.Enter Then
            TxtRemark2.Focus()
        End If
    End Sub
    Private Sub TxtRemark1_Leave(sender As Object, e As System.EventArgs) Handles TxtRemark1.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtRemark2_Enter(sender As Object, e As System.EventArgs) Handles TxtRemark2.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Any Exit Sub before the insert leaves the table unchanged.
    ''' </summary>
    Private Sub TxtRemark2_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtRemark2.KeyDown
        Dim iLineSet As Integer
        If e.KeyCode = Keys.Enter Then
            ' Val turns blank or non-numeric text into 0, so only hours above 24, such as 24.5,
            ' stop the save.
            If Val(TxtHrs.Text) > 24 Then
                MsgBox("Invalid Machine Hours")
                Exit Sub
            End If
            Dim RsTemp As SqlDataReader
            ' Text such as "Crusher`12" gives code 12. Without a backtick, InStr returns 0 and Mid
            ' starts at 1, so Val reads the whole text. That gives 0 unless the text begins with
            ' digits.
            RsTemp = SKDATA("select * from Production where Rdate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and machineCode =" & Val(Mid(CboMachine.Text, InStr(CboMachine.Text, "`") + 1)) & " and Shifts='" & Val(Mid(CboShift.Text, InStr(CboShift.Text, "`") + 1)) & "'", TranCon)
            If RsTemp.Read Then
                RsTemp.Close()
                MsgBox("This Shift Already Exist in this Machine")
            End If
            RsTemp.Close()
            ' The operator must exist and must not be flagged "Y" in de, or the save stops with
            ' "Invalid Operator".
            RsTemp = SKDATA("Select * from Operator where Oper_code=" & Val(Mid(Trim(CboOperator.Text), InStr(Trim(CboOperator.Text), "`") + 1)) & " and isnull(de,'')<>'Y'", MainCon)
            If RsTemp.Read() = True Then
                RsTemp.Close()
                ' Finds a row with the same bill, date, node, shift and operator but a different
                ' machine. A match triggers a Yes/No prompt with No as the default, and No
                ' cancels.
                RsTemp = SKDATA("Select * from EstProductionTran E where RecIssNo=" & Val(TxtBillNo.Text) & " and RDate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "' and Node_Id='" & Trim(Node_Id) & "' and isnull(de,'')<>'Y'   and Shifts='" & Val(Mid(CboShift.Text, InStr(CboShift.Text, "`") + 1)) & "' and Oper_Code =" & Val(Mid(CboOperator.Text, InStr(CboOperator.Text, "`") + 1)) & " and MachineCode<>" & Val(Mid(CboMachine.Text, InStr(CboMachine.Text, "`") + 1)) & "", BackCon)
                If RsTemp.Read Then
                    Dim iReply As MsgBoxResult
                    ' The vehicle code is read from the previous reader before it is closed and
                    ' RsTemp is reassigned.
                    Dim dVehicleCode As Double = Val(RsTemp.Item("VehicleCode") & "")
                    RsTemp.Close()
                    ' The prompt names the vehicle when its SubProduct row exists, and falls back
                    ' to a generic message otherwise.
                    RsTemp = SKDATA("Select SubProName from SubProduct where SubCode=" & dVehicleCode & " ", MainCon)
                    If RsTemp.Read Then
                        iReply = MsgBox("This Operator Already Found This Vehicle " & Trim(RsTemp.Item("SubProName") & ""), MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Production Desk")
                        RsTemp.Close()
                        If iReply = vbNo Then
                            Exit Sub
                        End If
                    Else
                        RsTemp.Close()
                        iReply = MsgBox("This Operator Already Found Another Vehicle", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Production Desk")
                        If iReply = vbNo Then
                            Exit Sub
                        End If
                    End If
                Else
                    RsTemp.Close()
                End If
            Else
                RsTemp.Close()
                MsgBox("Invalid Operator")
                Exit Sub
            End If

            ' A machine line leaves vehicle, driver, km, trip, tonnage and rate fields at 0; only
            ' the hour fields carry entered values.
            StrColumn = "MachineCode,"
            StrInsert = Val(Mid(CboMachine.Text, InStr(CboMachine.Text, "`") + 1)) & ","

            StrColumn = StrColumn & "Meterials,"
            StrInsert = StrInsert & "'NONE',"

            StrColumn = StrColumn & "RDate,"
            StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"

            StrColumn = StrColumn & "RecIssNo,"
            StrInsert = StrInsert & "'" & Val(TxtBillNo.Text) & "',"

            StrColumn = StrColumn & "VehicleCode,"
            StrInsert = StrInsert & "0,"

            StrColumn = StrColumn & "Driver_Code,"
            StrInsert = StrInsert & "0,"

            StrColumn = StrColumn & "Oper_Code,"
            StrInsert = StrInsert & Val(Mid(CboOperator.Text, InStr(CboOperator.Text, "`") + 1)) & ","

            StrColumn = StrColumn & "PSuperVisor,"
            StrInsert = StrInsert & "0,"

            StrColumn = StrColumn & "PManager,"
            StrInsert = StrInsert & "0,"

            StrColumn = StrColumn & "PHelper,"
            StrInsert = StrInsert & "0,"

            StrColumn = StrColumn & "PRoadMaintainer,"
            StrInsert = StrInsert & "0,"

            StrColumn = StrColumn & "StartKm,"
            StrInsert = StrInsert & "0,"

            StrColumn = StrColumn & "EndKm,"
            StrInsert = StrInsert & "0,"

            StrColumn = StrColumn & "Km,"
            StrInsert = StrInsert & "0,"

            StrColumn = StrColumn & "StartHrs,"
            ' Hours go to two decimals, so "7.5" is stored as 7.50 and blank text as 0.00.
            StrInsert = StrInsert & Format(Val(TxtStartHrs.Text), "0.00") & ","

            StrColumn = StrColumn & "EndHrs,"
            StrInsert = StrInsert & Format(Val(TxtEndHrs.Text), "0.00") & ","

            StrColumn = StrColumn & "Hrs,"
            StrInsert = StrInsert & Format(Val(TxtHrs.Text), "0.00") & ","

            StrColumn = StrColumn & "Trips,"
            StrInsert = StrInsert & "0,"

            StrColumn = StrColumn & "TotTon,"
            StrInsert = StrInsert & "0,"

            StrColumn = StrColumn & "Rate,"
            StrInsert = StrInsert & "0,"

            StrColumn = StrColumn & "Amount,"
            StrInsert = StrInsert & "0,"

            StrColumn = StrColumn & "MacRate,"
            StrInsert = StrInsert & "0,"

            StrColumn = StrColumn & "MacAmount,"
            StrInsert = StrInsert & "0,"

            StrColumn = StrColumn & "VehRate,"
            StrInsert = StrInsert & "0,"

            StrColumn = StrColumn & "VehAmount,"
            StrInsert = StrInsert & "0,"

            StrColumn = StrColumn & "Shifts,"
            ' Shift is quoted as text, matching the quoted comparison used in the duplicate checks
            ' above.
            StrInsert = StrInsert & "'" & Val(Mid(CboShift.Text, InStr(CboShift.Text, "`") + 1)) & "',"

            StrColumn = StrColumn & "PitCode,"
            StrInsert = StrInsert & "0,"

            StrColumn = StrColumn & "Branch,"
            StrInsert = StrInsert & Val(Mid(CboBranch.Text, InStr(CboBranch.Text, "`") + 1)) & ","

            StrColumn = StrColumn & "RefNo,"
            StrInsert = StrInsert & "0,"

            StrColumn = StrColumn & "YearControl,"
            StrInsert = StrInsert & "'" & YearNo & "',"

            StrColumn = StrColumn & "Node_Id,"
            StrInsert = StrInsert & "'" & Node_Id & "',"

            StrColumn = StrColumn & "Remarks,"
            ' Single quotes in remarks are doubled so the text stays inside its SQL string
            ' literal.
            StrInsert = StrInsert & "'" & Replace(Trim(TxtRemark1.Text), "'", "''") & "',"

            StrColumn = StrColumn & "Remarks1,"
            StrInsert = StrInsert & "'" & Replace(Trim(TxtRemark2.Text), "'", "''") & "',"


            StrColumn = StrColumn & "CashCounterCode,"
            StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"

            StrColumn = StrColumn & "updated,"
            StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"

            StrColumn = StrColumn & "uptime,"
            ' Time parts are not zero-padded, so 9:05:03 is written as "9:5:3".
            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

            StrColumn = StrColumn & "upstaff,"
            StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","

            StrColumn = StrColumn & "edi,"
            StrInsert = StrInsert & "'N',"

            StrColumn = StrColumn & "de,"
            StrInsert = StrInsert & "'N',"



            ' The line number continues within the same bill, date and node. With an existing
            ' maximum of 3, the new row gets 4. With no rows, Max is NULL, Val gives 0, and the
            ' first line is 1. This query ignores de, so rows flagged as deleted still count.
            RsTemp = SKDATA("Select Max(Intlineset) Intlineset from EstProductionTran E where RecIssNo=" & Val(TxtBillNo.Text) & " and RDate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "' and Node_Id='" & Trim(Node_Id) & "'", BackCon)
            If RsTemp.Read Then iLineSet = CInt(Val(Trim(RsTemp.Item("intlineset") & "")))
            RsTemp.Close()
            iLineSet = iLineSet + 1

            StrColumn = StrColumn & "IntLineSet,"
            StrInsert = StrInsert & Val(iLineSet) & ","

            ' RecIss is the last pair and has no trailing comma, which closes both lists for the
            ' INSERT.
            StrColumn = StrColumn & "RecIss"
            StrInsert = StrInsert & "'I'"

            ' When SKCREATE reports False, only a message appears, and neither DataLoad nor save
            ' runs.
            If SKCREATE("insert into EstProductionTran(" & StrColumn & ") values (" & StrInsert & ")", BackCon) = False Then
                MsgBox("Failed Kindly Retry")
            Else
                DataLoad()
                save()
            End If
        End If
    End Sub

    Private Sub TxtRemark2_Leave(sender As Object, e As System.EventArgs) Handles TxtRemark2.Leave
        BackColorSk(sender, 0)
    End Sub

End Class
