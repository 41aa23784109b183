' Turns one saved estimate into production records. The estimate is the set of live
' EstProductionTran rows for the bill number in TxtBillNo, the chosen date and this Node_Id, read
' through BackCon. Each estimate row is copied to ProductionTran, and grouped machine ("LOADS")
' and vehicle ("TRANS") totals go to Production. VehicleExpenses running figures are updated, and
' StaffAttnd rows are replaced for every operator, driver, supervisor, manager, helper and road
' maintainer named. Writes run on two new connections, each with its own transaction, and both are
' stamped with the next RefNo and ProductionNo drawn from BControl. Both transactions commit
' together, or both roll back and the user may retry. After a commit a small print file is written
' and the form is reset.
Imports System.Data.SqlClient
Partial Public Class FrmVehicleTrans
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The work happens in a fixed order: the shift check, the confirmation, numbering, the detail
    ''' copy, the machine totals, the vehicle totals, the four staff-role loops, and the estimate
    ''' RefNo stamp. Errors from the numbering step onward go to SAVEERROR. With one grid row or
    ''' none, the sub returns at once, with no prompt and no message.
    ''' </summary>
    Private Sub save()
        If DataProduct.RowCount <= 1 Then Exit Sub
        Dim sSql As String
        ' Combo texts carry their code after a backtick. For example "ABC`12": InStr gives 4, Mid
        ' from 5 gives "12", and Val gives 12. With no backtick, InStr gives 0, Mid returns the
        ' whole text, and Val of a name is 0, so the shift check is skipped when no operator code
        ' is chosen.
        If Val(Mid(CboOperator.Text, InStr(CboOperator.Text, "`") + 1)) > 0 Then
            ' Looks for a live Production row (de not 'Y') for the same date, machine code and
            ' shift number. The shift is compared as a quoted number, the same form the totals
            ' loops write into Shifts.
            sSql = "select * from " & _
            "Production where Rdate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and " & _
            "machineCode =" & Val(Mid(CboMachine.Text, InStr(CboMachine.Text, "`") + 1)) & " and Shifts='" & Val(Mid(CboShift.Text, InStr(CboShift.Text, "`") + 1)) & "'"
            Dim DroDup As SqlDataReader = SKDATA(sSql, TranCon)
            ' A match only produces a message box; the flow then continues to the confirmation
            ' prompt below.
            If DroDup.Read = True Then
                DroDup.Close()
                MsgBox("This Shift Already Exist in this Machine")
            End If
            DroDup.Close()
        End If
        ' The dialog's answer is read back through MsgReturn once FrmMsgBox closes. Any answer
        ' other than "Yes" writes nothing, shows "No Record Save" and returns focus to CboVehicle.
        SKMsgBox("Do You Want Save?", "", "1", "2", "No", "M.Sample")
        FrmMsgBox.ShowDialog()
        If MsgReturn <> "Yes" Then
            SKMsgBox("No Record Save", "", "", "1", "", "M.Sample")
            FrmMsgBox.ShowDialog()
            CboVehicle.Focus()
            Exit Sub
        End If
' Resume TRY_AGAIN in the rollback path re-enters here, so a retry redoes everything from
' numbering onward with fresh connections and fresh BControl numbers.
TRY_AGAIN:
        Dim Srno As Integer
        Dim SaveProductionNo As Long
        Dim SaveRefNo As Double
        Dim SRefNo As String
        ' From here on, any runtime error, including the Throw after the estimate update, jumps to
        ' SAVEERROR.
        On Error GoTo SAVEERROR
        ' Srno stays 0 until both transactions exist. The handler uses it to decide whether there
        ' is anything to roll back.
        Srno = 0
        ' These defaults apply when BControl has no row. Numbering then starts
        ' at 1 and YearControl is blank.
        SaveProductionNo = 1
        SaveRefNo = 1
        SRefNo = ""
        ' YearControl is read on TranCon, before any transaction is begun.
        Dim DroBCon As SqlDataReader = SKDATA("Select * from BControl", TranCon)
        If DroBCon.Read Then
            ' Appending "" turns a DBNull YearControl into an empty string, so a null column
            ' leaves SRefNo blank rather than failing. IIf evaluates both branches, which is
            ' harmless here.
            SRefNo = IIf(DroBCon("YearControl") & "" = "", "", DroBCon("YearControl"))
        End If
        If DroBCon.IsClosed = False Then DroBCon.Close()
        ' These are new connections, separate from the shared TranCon, MainCon and BackCon. All
        ' transactional writes in this sub go through them.
        Dim MainConnect As New SqlConnection(MainStr)
        Dim TranConnect As New SqlConnection(TranStr)
        MainConnect.Open()
        TranConnect.Open()
        ' Each connection first runs a throwaway select whose reader is closed at once. A
        ' connection with a reader still open cannot run another command unless multiple active
        ' result sets are enabled, so the close must come before the transactions start.
        Dim TranCmd As New SqlCommand("Select * from sysobjects", MainConnect)
        Dim DroTranSel As SqlDataReader = TranCmd.ExecuteReader
        If DroTranSel.IsClosed = False Then DroTranSel.Close()
        Dim TranCmd1 As New SqlCommand("select * from sysobjects", TranConnect)
        Dim DroTranSel1 As SqlDataReader = TranCmd1.ExecuteReader
        If DroTranSel1.IsClosed = False Then DroTranSel1.Close()
        ' TranMaintrans, on MainConnect, carries only the StaffAttnd writes made through TranCmd.
        ' TranMain, on TranConnect, carries BControl, ProductionTran, Production and
        ' VehicleExpenses through TranCmd1.
        Dim TranMaintrans As SqlTransaction = MainConnect.BeginTransaction
        Dim TranMain As SqlTransaction = TranConnect.BeginTransaction
        ' Setting Srno to 1 only after both BeginTransaction calls succeed means an error while
        ' opening connections leads to closing the connections without calling Rollback on
        ' transactions that do not exist.
        Srno = 1
        ' Commands on a connection with an open transaction must be enlisted in it, or SqlClient
        ' refuses to execute them.
        TranCmd.Transaction = TranMaintrans
        TranCmd1.Transaction = TranMain
        ' BControl holds the last RefNo and ProductionNo used. This save takes the next of each,
        ' e.g. stored RefNo 41 gives 42: the counters are incremented and read back inside
        ' TranMain, so a save running at the same time waits on the row and takes the next
        ' numbers. A rollback restores BControl.
        TranCmd1.CommandText = "Update Bcontrol set RefNo=isnull(RefNo,0)+1,ProductionNo=isnull(ProductionNo,0)+1; Select RefNo,ProductionNo from Bcontrol"
        ' The batch returns one result set, from the select, so the first Read gets the new
        ' counters. If BControl has no row, the update changes nothing, Read is False and the
        ' defaults set above remain.
        Dim DroNewNo As SqlDataReader = TranCmd1.ExecuteReader
        If DroNewNo.Read Then
            SaveRefNo = DroNewNo("RefNo")
            SaveProductionNo = DroNewNo("ProductionNo")
        End If
        DroNewNo.Close()

        ' The detail query takes every live estimate line in entry order (intlineset, then Rno).
        ' It runs on BackCon, so the reader stays open while TranCmd1 executes on TranConnect.
        sSql = "Select * from EstProductionTran D where RecIssno=" & Val(TxtBillNo.Text) & " and RDate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and Node_Id='" & Trim(Node_Id) & "' order by intlineset,Rno"
        Dim DroEstProduction As SqlDataReader = SKDATA(sSql, BackCon)
        Do While DroEstProduction.Read = True
            ' The same parameter names are added for every row. Clearing first keeps the command
            ' from carrying a second parameter of the same name from the previous row.
            TranCmd1.Parameters.Clear()
            ' StrColumn and StrInsert are built in step, one column name and one value per pair,
            ' so they must stay in the same order and count. Text fields go in as parameters.
            ' Numeric fields go through Val, so an empty or non-numeric value becomes 0.
            StrColumn = "MachineCode,"
            StrInsert = Val(Trim(DroEstProduction("MachineCode") & "")) & ","
            StrColumn = StrColumn & "Meterials,"
            StrInsert = StrInsert & "" & "@Meterials,"
            TranCmd1.Parameters.AddWithValue("@Meterials", Trim(DroEstProduction("Meterials") & ""))
            StrColumn = StrColumn & "RDate,"
            StrInsert = StrInsert & "" & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "VehicleCode,"
            StrInsert = StrInsert & "" & Val(Trim(DroEstProduction("VehicleCode") & "")) & ","
            StrColumn = StrColumn & "Driver_Code,"
            StrInsert = StrInsert & "" & Val(Trim(DroEstProduction("Driver_Code") & "")) & ","
            StrColumn = StrColumn & "Oper_Code,"
            StrInsert = StrInsert & "" & Val(Trim(DroEstProduction("Oper_Code") & "")) & ","
            StrColumn = StrColumn & "PSuperVisor,"
            StrInsert = StrInsert & "" & Val(Trim(DroEstProduction("PSuperVisor") & "")) & ","
            StrColumn = StrColumn & "PManager,"
            StrInsert = StrInsert & "" & Val(Trim(DroEstProduction("PManager") & "")) & ","
            StrColumn = StrColumn & "PHelper,"
            StrInsert = StrInsert & "" & Val(Trim(DroEstProduction("PHelper") & "")) & ","
            StrColumn = StrColumn & "PRoadMaintainer,"
            StrInsert = StrInsert & "" & Val(Trim(DroEstProduction("PRoadMaintainer") & "")) & ","
            StrColumn = StrColumn & "StartKm,"
            ' Format(Val(x), "0.00") gives two decimals. For example "12.5" becomes 12.50, and an
            ' empty field becomes 0.00. TotTon below uses three decimals instead.
            StrInsert = StrInsert & "" & Format(Val(DroEstProduction("StartKM") & ""), "0.00") & ","
            StrColumn = StrColumn & "EndKm,"
            StrInsert = StrInsert & "" & Format(Val(DroEstProduction("EndKM") & ""), "0.00") & ","
            StrColumn = StrColumn & "Km,"
            StrInsert = StrInsert & "" & Format(Val(DroEstProduction("KM") & ""), "0.00") & ","
            StrColumn = StrColumn & "StartHrs,"
            StrInsert = StrInsert & "" & Format(Val(DroEstProduction("StartHrs") & ""), "0.00") & ","
            StrColumn = StrColumn & "EndHrs,"
            StrInsert = StrInsert & "" & Format(Val(DroEstProduction("EndHrs") & ""), "0.00") & ","
            StrColumn = StrColumn & "Hrs,"
            StrInsert = StrInsert & "" & Format(Val(DroEstProduction("Hrs") & ""), "0.00") & ","
            StrColumn = StrColumn & "Trips,"
            StrInsert = StrInsert & "" & Val(DroEstProduction("Trips") & "") & ","
            StrColumn = StrColumn & "TotTon,"
            StrInsert = StrInsert & "" & Format(Val(DroEstProduction("TotTon") & ""), "0.000") & ","
            StrColumn = StrColumn & "Rate,"
            StrInsert = StrInsert & "" & Format(Val(DroEstProduction("Rate") & ""), "0.00") & ","
            StrColumn = StrColumn & "Amount,"
            StrInsert = StrInsert & "" & Format(Val(DroEstProduction("Amount") & ""), "0.00") & ","
            StrColumn = StrColumn & "MacRate,"
            StrInsert = StrInsert & "" & Format(Val(DroEstProduction("MacRate") & ""), "0.00") & ","
            StrColumn = StrColumn & "MacAmount,"
            StrInsert = StrInsert & "" & Format(Val(DroEstProduction("MacAmount") & ""), "0.00") & ","
            StrColumn = StrColumn & "VehRate,"
            StrInsert = StrInsert & "" & Format(Val(DroEstProduction("VehRate") & ""), "0.00") & ","
            StrColumn = StrColumn & "VehAmount,"
            StrInsert = StrInsert & "" & Format(Val(DroEstProduction("VehAmount") & ""), "0.00") & ","
            StrColumn = StrColumn & "Shifts,"
            StrInsert = StrInsert & "" & "@Shifts,"
            ' In the detail table, Shifts keeps the estimate's trimmed text as a parameter. The
            ' totals and attendance inserts instead write the Val of it in quotes.
            TranCmd1.Parameters.AddWithValue("@Shifts", Trim(DroEstProduction("shifts") & ""))
            StrColumn = StrColumn & "PitCode,"
            StrInsert = StrInsert & "" & Val(DroEstProduction("PitCode") & "") & ","
            StrColumn = StrColumn & "SUBPitCode,"
            StrInsert = StrInsert & "" & Val(DroEstProduction("SUBPitCode") & "") & ","
            StrColumn = StrColumn & "Remarks,"
            StrInsert = StrInsert & "" & "@Remarks,"
            TranCmd1.Parameters.AddWithValue("@Remarks", Trim(DroEstProduction("Remarks") & ""))

            StrColumn = StrColumn & "Remarks1,"
            StrInsert = StrInsert & "" & "@Remarks1,"
            TranCmd1.Parameters.AddWithValue("@Remarks1", Trim(DroEstProduction("Remarks1") & ""))


            StrColumn = StrColumn & "EstDate,"
            ' EstDate keeps the estimate's own RDate, while RDate above is the date chosen on the
            ' form, so the two can differ.
            StrInsert = StrInsert & "" & "'" & Format(DroEstProduction("RDate"), "dd/MMM/yyyy") & "',"

            StrColumn = StrColumn & "SEstNo,"
            ' SEstNo records which estimate number the line came from, so a production line can be
            ' traced back to its estimate.
            StrInsert = StrInsert & "" & "'" & Val(DroEstProduction("RecIssNo")) & "',"

            StrColumn = StrColumn & "RefNo,"
            ' Every row of this save, in ProductionTran and in both Production loops, carries the
            ' same RefNo and RecIssNo. That shared pair is what ties the rows of one save
            ' together.
            StrInsert = StrInsert & "" & SaveRefNo & ","

            StrColumn = StrColumn & "RecIssNo,"
            StrInsert = StrInsert & "" & Val(SaveProductionNo) & ","

            StrColumn = StrColumn & "YearControl,"
            StrInsert = StrInsert & "@YearControl,"
            TranCmd1.Parameters.AddWithValue("@YearControl", SRefNo & "")
            StrColumn = StrColumn & "Node_Id,"
            StrInsert = StrInsert & "@Node_Id,"
            TranCmd1.Parameters.AddWithValue("@Node_Id", Node_Id & "")


            StrColumn = StrColumn & "CashCounterCode,"
            StrInsert = StrInsert & "" & "@CashCounterCode,"
            TranCmd1.Parameters.AddWithValue("@CashCounterCode", Trim(DroEstProduction("cashcountercode") & ""))

            StrColumn = StrColumn & "Branch,"
            StrInsert = StrInsert & "" & Val(DroEstProduction("branch")) & ","

            StrColumn = StrColumn & "updated,"
            ' updated holds today's date. uptime is built from unpadded parts, so 9:05:07 is
            ' stored as "9:5:7".
            StrInsert = StrInsert & "" & "'" & Now.ToString("dd/MMM/yyyy") & "',"

            StrColumn = StrColumn & "upstaff,"
            StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","

            StrColumn = StrColumn & "uptime,"
            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

            ' New rows get edi and de set to 'N'. The queries in this sub treat any row whose de
            ' is 'Y' as deleted.
            StrColumn = StrColumn & "edi,"
            StrInsert = StrInsert & "'" & "N" & "',"

            StrColumn = StrColumn & "de,"
            StrInsert = StrInsert & "" & "'" & "N" & "',"

            StrColumn = StrColumn & "IntLineSet,"
            StrInsert = StrInsert & "" & Val(DroEstProduction("IntLineSet") & "") & ","


            ' RecIss is the last column, so neither list gets a trailing comma here.
            StrColumn = StrColumn & "RecIss"
            StrInsert = StrInsert & "@RecIss"
            TranCmd1.Parameters.AddWithValue("@RecIss", Trim(DroEstProduction("RecIss") & ""))

            TranCmd1.CommandText = "insert into ProductionTran(" & StrColumn & ") values (" & StrInsert & ")"
            TranCmd1.ExecuteNonQuery()

            ' Sets the vehicle's RunningHrs to the line's EndKM, keyed by SubCode = vehicle code.
            ' With several lines for one vehicle, the last line in entry order wins. A line with
            ' vehicle code 0 targets SubCode 0.
            TranCmd1.CommandText = "Update VehicleExpenses Set RunningHrs=" & Format(Val(DroEstProduction("EndKM") & ""), "0.00") & " where SubCode=" & Val(Trim(DroEstProduction("VehicleCode") & ""))
            TranCmd1.ExecuteNonQuery()

        Loop
        ' Machine totals: live estimate lines with a non-zero machine code, one row per pit,
        ' branch, cash counter, material, machine, shift and operator. Trips, machine amount
        ' (MacAmount) and tons are summed, StartHrs and EndHrs take the maximum, and Remarks and
        ' Remarks1 take some non-empty value from the same group.
        sSql = "Select Oper_Code,Shifts,Max(StartHrs) StartHrs,Max(EndHrs) EndHrs,Meterials,PitCode,Branch,CashCounterCode,isnull(sum(isnull(Trips,0)),0) Trips,isnull(sum(isnull(MacAmount,0)),0) Amount,isnull(sum(isnull(TotTon,0)),0) TotTon,MachineCode,(Select Top 1 Remarks from EstProductionTran where RecIssno=" & Val(TxtBillNo.Text) & " and RDate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and Node_Id='" & Trim(Node_Id) & "' and isnull(Remarks,'')<>'' and PitCode=d.pitcode and branch=d.Branch and cashcountercode=d.CashCounterCode and Meterials=d.meterials and MachineCode=d.machinecode and Shifts=d.shifts and Oper_Code=d.oper_code) Remarks,(Select Top 1 Remarks1 from EstProductionTran where RecIssno=" & Val(TxtBillNo.Text) & " and RDate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and Node_Id='" & Trim(Node_Id) & "' and isnull(Remarks1,'')<>'' and PitCode=d.pitcode and branch=d.Branch and cashcountercode=d.CashCounterCode and Meterials=d.meterials and MachineCode=d.machinecode and Shifts=d.shifts and Oper_Code=d.oper_code) Remarks1 from EstProductionTran D where RecIssno=" & Val(TxtBillNo.Text) & " and RDate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and Node_Id='" & Trim(Node_Id) & "'  and isnull(machinecode,0)<>0 group by PitCode,Branch,CashCounterCode,Meterials,MachineCode,Shifts,Oper_Code Order By Branch"

        Dim DroEstProductionTot As SqlDataReader = SKDATA(sSql, BackCon)
        Do While DroEstProductionTot.Read = True
            TranCmd1.Parameters.Clear()
            StrColumn = "MachineCode,"
            ' The "LOADS" category marks these as machine totals, set apart from the "TRANS"
            ' vehicle totals written later into the same table.
            StrInsert = Val(Trim(DroEstProductionTot("MachineCode") & "")) & ","
            StrColumn = StrColumn & "CategoryCode,"
            StrInsert = StrInsert & "" & "'" & "LOADS" & "',"
            StrColumn = StrColumn & "Meterials,"
            StrInsert = StrInsert & "" & "@Meterials,"
            TranCmd1.Parameters.AddWithValue("@Meterials", Trim(DroEstProductionTot("Meterials") & ""))
            StrColumn = StrColumn & "RDate,"
            StrInsert = StrInsert & "" & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"

            StrColumn = StrColumn & "Oper_Code,"
            StrInsert = StrInsert & "" & Val(Trim(DroEstProductionTot("Oper_Code") & "")) & ","
            StrColumn = StrColumn & "StartHrs,"
            StrInsert = StrInsert & "" & Format(Val(Trim(DroEstProductionTot("StartHrs") & "")), "0.00") & ","
            StrColumn = StrColumn & "EndHrs,"
            StrInsert = StrInsert & "" & Format(Val(Trim(DroEstProductionTot("EndHrs") & "")), "0.00") & ","
            StrColumn = StrColumn & "Hrs,"
            StrInsert = StrInsert & "" & Format(Val(Trim(DroEstProductionTot("EndHrs") & "")) - Val(Trim(DroEstProductionTot("StartHrs") & "")), "0.00") & ","
            StrColumn = StrColumn & "Trips,"
            StrInsert = StrInsert & "" & Val(DroEstProductionTot("Trips") & "") & ","
            StrColumn = StrColumn & "TotTon,"
            StrInsert = StrInsert & "" & Format(Val(DroEstProductionTot("TotTon") & ""), "0.000") & ","
            StrColumn = StrColumn & "Rate,"
            ' Totals rows carry Rate 0. Only the summed Amount is kept.
            StrInsert = StrInsert & "" & 0 & ","
            StrColumn = StrColumn & "Amount,"
            StrInsert = StrInsert & "" & Format(Val(DroEstProductionTot("Amount") & ""), "0.00") & ","

            StrColumn = StrColumn & "Shifts,"
            StrInsert = StrInsert & "" & "'" & Val(Trim(DroEstProductionTot("Shifts") & "")) & "',"
            StrColumn = StrColumn & "PitCode,"
            StrInsert = StrInsert & "" & Val(DroEstProductionTot("PitCode") & "") & ","
            StrColumn = StrColumn & "Branch,"
            StrInsert = StrInsert & "" & Val(DroEstProductionTot("Branch") & "") & ","
            StrColumn = StrColumn & "RefNo,"
            StrInsert = StrInsert & "" & SaveRefNo & ","
            StrColumn = StrColumn & "RecIssNo,"
            StrInsert = StrInsert & "" & Val(SaveProductionNo) & ","
            StrColumn = StrColumn & "YearControl,"
            StrInsert = StrInsert & "@YearControl,"
            TranCmd1.Parameters.AddWithValue("@YearControl", SRefNo & "")
            StrColumn = StrColumn & "Node_Id,"
            StrInsert = StrInsert & "@Node_Id,"
            TranCmd1.Parameters.AddWithValue("@Node_Id", Node_Id & "")
            StrColumn = StrColumn & "Remarks,"
            StrInsert = StrInsert & "" & "@Remarks,"
            TranCmd1.Parameters.AddWithValue("@Remarks", Trim(DroEstProductionTot("Remarks") & ""))
            StrColumn = StrColumn & "Remarks1,"
            StrInsert = StrInsert & "" & "@Remarks1,"
            TranCmd1.Parameters.AddWithValue("@Remarks1", Trim(DroEstProductionTot("Remarks1") & ""))
            StrColumn = StrColumn & "CashCounterCode,"
            StrInsert = StrInsert & "" & "@CashCounterCode,"
            TranCmd1.Parameters.AddWithValue("@CashCounterCode", Trim(DroEstProductionTot("CashCountercode") & ""))
            StrColumn = StrColumn & "updated,"
            StrInsert = StrInsert & "" & "'" & Now.ToString("dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "uptime,"
            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
            StrColumn = StrColumn & "upstaff,"
            StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
            StrColumn = StrColumn & "edi,"
            StrInsert = StrInsert & "'" & "N" & "',"
            StrColumn = StrColumn & "de,"
            StrInsert = StrInsert & "'" & "N" & "',"
            StrColumn = StrColumn & "RecIss"
            StrInsert = StrInsert & "'" & "I" & "'"

            TranCmd1.CommandText = "insert into Production(" & StrColumn & ") values (" & StrInsert & ")"
            TranCmd1.ExecuteNonQuery()
            ' Machine RunningHrs is set to the group's highest EndHrs, keyed by machine code as
            ' SubCode, in the same VehicleExpenses table the detail loop updated by vehicle code.
            TranCmd1.CommandText = "Update VehicleExpenses Set RunningHrs=" & Format(Val(Trim(DroEstProductionTot("EndHrs") & "")), "0.00") & " where SubCode=" & Val(Trim(DroEstProductionTot("MachineCode") & ""))
            TranCmd1.ExecuteNonQuery()

            ' Marks this operator's live attendance for the shift and date as deleted, with
            ' DelReason set to "operator`machine", for example "7`15". This runs inside
            ' TranMaintrans.
            TranCmd.CommandText = "UpDate StaffAttnd Set Transfered='',De='Y',DelReason='" & Val(Trim(DroEstProductionTot("Oper_Code") & "")) & "`" & Val(Trim(DroEstProductionTot("MachineCode") & "")) & "' where Oper_Code=" & Val(Trim(DroEstProductionTot("Oper_Code") & "")) & " and Shifts=" & Val(Trim(DroEstProductionTot("Shifts") & "")) & " and isnull(de,'')<>'Y' and ADate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "'"
            TranCmd.ExecuteNonQuery()

            ' Counts the operator's remaining live attendance rows for the date across all shifts.
            ' The nolock hint reads without waiting on locks and can see uncommitted changes from
            ' open transactions.
            sSql = "Select COUNT(*) cnt from StaffAttnd  with (nolock) where Oper_Code=" & Val(Trim(DroEstProductionTot("Oper_Code") & "")) & " and isnull(de,'')<>'Y' and ADate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "'"
            Dim DroStaffAttn As SqlDataReader = SKDATA(sSql, MainCon)
            If DroStaffAttn.Read = True Then
                ' Three or more live rows for the day means no new attendance row is added. For
                ' example, with live rows left in three other shifts, the count is 3 and the loop
                ' moves to the next group. With a count of 2, the row is inserted.
                If Val(DroStaffAttn("cnt") & "") >= 3 Then
                    Continue Do
                End If
            End If

            ' StrColumn and StrInsert are reused for the attendance row. TranCmd carries no
            ' parameters, so every value here is literal text.
            StrColumn = "Oper_Code,"
            StrInsert = Val(Trim(DroEstProductionTot("Oper_Code") & "")) & ","
            StrColumn = StrColumn & "DesignationCode,"
            StrInsert = StrInsert & "" & 0 & ","
            StrColumn = StrColumn & "SUBCode,"
            ' SUBCode records the machine worked. StartHrs and EndHrs copy the group's maximum
            ' hours, and AInOut is 'I'.
            StrInsert = StrInsert & "" & Val(Trim(DroEstProductionTot("MachineCode") & "")) & ","
            StrColumn = StrColumn & "StartHrs,"
            StrInsert = StrInsert & "" & Format(Val(Trim(DroEstProductionTot("StartHrs") & "")), "0.00") & ","
            StrColumn = StrColumn & "EndHrs,"
            StrInsert = StrInsert & "" & Format(Val(Trim(DroEstProductionTot("EndHrs") & "")), "0.00") & ","
            StrColumn = StrColumn & "Shifts,"
            StrInsert = StrInsert & "" & "'" & Val(Trim(DroEstProductionTot("Shifts") & "")) & "',"
            StrColumn = StrColumn & "AInOut,"
            StrInsert = StrInsert & "" & "'" & "I" & "',"
            StrColumn = StrColumn & "ADate,"
            StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "ATime,"
            ' ATime receives the formatted date string, the same value as ADate.
            StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"

            StrColumn = StrColumn & "updated,"
            StrInsert = StrInsert & "" & "'" & Now.ToString("dd/MMM/yyyy") & "',"

            StrColumn = StrColumn & "uptime,"
            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

            StrColumn = StrColumn & "upstaff,"
            StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","

            StrColumn = StrColumn & "edi,"
            StrInsert = StrInsert & "'" & "N" & "',"

            StrColumn = StrColumn & "de"
            StrInsert = StrInsert & "'" & "N" & "'"

            TranCmd.CommandText = "insert into StaffAttnd(" & StrColumn & ") values (" & StrInsert & ")"
            TranCmd.ExecuteNonQuery()


        Loop

        ' Vehicle totals: live estimate lines with a non-zero vehicle code, grouped by pit,
        ' branch, cash counter, material, vehicle, driver and shift. Trips, vehicle amount
        ' (VehAmount) and tons are summed, and StartKM, EndKM and KM take the maximum.
        sSql = "Select Shifts,Driver_Code,VehicleCode,max(StartKM) StartKM,max(EndKM) EndKM,Max(KM) KM, Meterials,PitCode,Branch,CashCounterCode,isnull(sum(isnull(Trips,0)),0) Trips,isnull(sum(isnull(VehAmount,0)),0) Amount,isnull(sum(isnull(TotTon,0)),0) TotTon,(Select Top 1 Remarks from EstProductionTran where RecIssno=" & Val(TxtBillNo.Text) & " and RDate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and Node_Id='" & Trim(Node_Id) & "' and isnull(Remarks,'')<>'' and PitCode=d.pitcode and branch=d.Branch and cashcountercode=d.CashCounterCode and Meterials=d.meterials and VehicleCode=d.VehicleCode and Shifts=d.shifts and Driver_Code=d.Driver_code) Remarks,(Select Top 1 Remarks1 from EstProductionTran where RecIssno=" & Val(TxtBillNo.Text) & " and RDate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and Node_Id='" & Trim(Node_Id) & "' and isnull(Remarks1,'')<>'' and PitCode=d.pitcode and branch=d.Branch and cashcountercode=d.CashCounterCode and Meterials=d.meterials and VehicleCode=d.VehicleCode and Shifts=d.shifts and Driver_Code=d.Driver_code) Remarks1 from EstProductionTran D where RecIssno=" & Val(TxtBillNo.Text) & " and RDate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and Node_Id='" & Trim(Node_Id) & "' and isnull(vehiclecode,0)<>0 group by PitCode,Branch,CashCounterCode,Meterials,VehicleCode,Driver_Code,Shifts Order By Branch"
        Dim DroEstProductionTot1 As SqlDataReader = SKDATA(sSql, BackCon)
        Do While DroEstProductionTot1.Read = True
            TranCmd1.Parameters.Clear()
            StrColumn = "MachineCode,"
            ' The vehicle code is stored in MachineCode and the driver in Oper_Code. The "TRANS"
            ' category is what tells these rows apart from the machine rows.
            StrInsert = Val(Trim(DroEstProductionTot1("VehicleCode") & "")) & ","
            StrColumn = StrColumn & "CategoryCode,"
            StrInsert = StrInsert & "" & "'" & "TRANS" & "',"
            StrColumn = StrColumn & "Meterials,"
            StrInsert = StrInsert & "" & "@Meterials,"
            TranCmd1.Parameters.AddWithValue("@Meterials", Trim(DroEstProductionTot1("Meterials") & ""))
            StrColumn = StrColumn & "RDate,"
            StrInsert = StrInsert & "" & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"

            StrColumn = StrColumn & "Oper_Code,"
            StrInsert = StrInsert & "" & Val(Trim(DroEstProductionTot1("Driver_Code") & "")) & ","
            StrColumn = StrColumn & "StartHrs,"
            ' Kilometre values go into the hours columns. Hrs takes the largest single-line KM,
            ' not EndKM minus StartKM.
            StrInsert = StrInsert & "" & Format(Val(Trim(DroEstProductionTot1("StartKM") & "")), "0.00") & ","
            StrColumn = StrColumn & "EndHrs,"
            StrInsert = StrInsert & "" & Format(Val(Trim(DroEstProductionTot1("EndKM") & "")), "0.00") & ","
            StrColumn = StrColumn & "Hrs,"
            StrInsert = StrInsert & "" & Format(Val(Trim(DroEstProductionTot1("KM") & "")), "0.00") & ","
            StrColumn = StrColumn & "Trips,"
            StrInsert = StrInsert & "" & Val(DroEstProductionTot1("Trips") & "") & ","
            StrColumn = StrColumn & "TotTon,"
            StrInsert = StrInsert & "" & Format(Val(DroEstProductionTot1("TotTon") & ""), "0.000") & ","
            StrColumn = StrColumn & "Rate,"
            StrInsert = StrInsert & "" & 0 & ","
            StrColumn = StrColumn & "Amount,"
            StrInsert = StrInsert & "" & Format(Val(DroEstProductionTot1("Amount") & ""), "0.00") & ","
            StrColumn = StrColumn & "Shifts,"
            StrInsert = StrInsert & "" & "'" & Val(Trim(DroEstProductionTot1("Shifts") & "")) & "',"
            StrColumn = StrColumn & "PitCode,"
            StrInsert = StrInsert & "" & Val(DroEstProductionTot1("PitCode") & "") & ","
            StrColumn = StrColumn & "Branch,"
            StrInsert = StrInsert & "" & Val(DroEstProductionTot1("Branch") & "") & ","
            StrColumn = StrColumn & "RefNo,"
            StrInsert = StrInsert & "" & SaveRefNo & ","
            StrColumn = StrColumn & "RecIssNo,"
            StrInsert = StrInsert & "" & Val(SaveProductionNo) & ","
            StrColumn = StrColumn & "YearControl,"
            StrInsert = StrInsert & "@YearControl,"
            TranCmd1.Parameters.AddWithValue("@YearControl", SRefNo & "")
            StrColumn = StrColumn & "Node_Id,"
            StrInsert = StrInsert & "@Node_Id,"
            TranCmd1.Parameters.AddWithValue("@Node_Id", Node_Id & "")
            StrColumn = StrColumn & "Remarks,"
            StrInsert = StrInsert & "" & "@Remarks,"
            TranCmd1.Parameters.AddWithValue("@Remarks", Trim(DroEstProductionTot1("Remarks") & ""))
            StrColumn = StrColumn & "Remarks1,"
            StrInsert = StrInsert & "" & "@Remarks1,"
            TranCmd1.Parameters.AddWithValue("@Remarks1", Trim(DroEstProductionTot1("Remarks1") & ""))
            StrColumn = StrColumn & "CashCounterCode,"
            StrInsert = StrInsert & "" & "@CashCounterCode,"
            TranCmd1.Parameters.AddWithValue("@CashCounterCode", Trim(DroEstProductionTot1("CashCountercode") & ""))
            StrColumn = StrColumn & "updated,"
            StrInsert = StrInsert & "" & "'" & Now.ToString("dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "uptime,"
            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
            StrColumn = StrColumn & "upstaff,"
            StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
            StrColumn = StrColumn & "edi,"
            StrInsert = StrInsert & "'" & "N" & "',"
            StrColumn = StrColumn & "de,"
            StrInsert = StrInsert & "'" & "N" & "',"
            StrColumn = StrColumn & "RecIss"
            StrInsert = StrInsert & "'" & "I" & "'"

            TranCmd1.CommandText = "insert into Production(" & StrColumn & ") values (" & StrInsert & ")"
            TranCmd1.ExecuteNonQuery()
            ' The vehicle's RunningHrs becomes the group's highest EndKM, overwriting what the
            ' detail loop wrote for the same SubCode.
            TranCmd1.CommandText = "Update VehicleExpenses Set RunningHrs=" & Format(Val(Trim(DroEstProductionTot1("EndKM") & "")), "0.00") & " where SubCode=" & Val(Trim(DroEstProductionTot1("VehicleCode") & ""))
            TranCmd1.ExecuteNonQuery()

            ' Driver attendance follows the same replace-then-count steps as operators, with
            ' DelReason set to "driver`vehicle".
            TranCmd.CommandText = "UpDate StaffAttnd Set Transfered='',De='Y',DelReason='" & Val(Trim(DroEstProductionTot1("Driver_Code") & "")) & "`" & Val(Trim(DroEstProductionTot1("VehicleCode") & "")) & "' where Oper_Code=" & Val(Trim(DroEstProductionTot1("Driver_Code") & "")) & " and Shifts=" & Val(Trim(DroEstProductionTot1("Shifts") & "")) & " and isnull(de,'')<>'Y' and ADate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "'"
            TranCmd.ExecuteNonQuery()

            sSql = "Select COUNT(*) cnt from StaffAttnd  with (nolock) where Oper_Code=" & Val(Trim(DroEstProductionTot1("Driver_Code") & "")) & " and isnull(de,'')<>'Y' and ADate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "'"
            ' Same three-row limit as for operators, counted over all shifts of the date for this
            ' driver.
            Dim DroStaffAttn As SqlDataReader = SKDATA(sSql, MainCon)
            If DroStaffAttn.Read = True Then
                If Val(DroStaffAttn("cnt") & "") >= 3 Then
                    Continue Do
                End If
            End If

            StrColumn = "Oper_Code,"
            StrInsert = Val(Trim(DroEstProductionTot1("Driver_Code") & "")) & ","
            StrColumn = StrColumn & "DesignationCode,"
            StrInsert = StrInsert & "" & 0 & ","
            StrColumn = StrColumn & "SUBCode,"
            ' SUBCode holds the vehicle. The driver's attendance hours are the kilometre maxima.
            StrInsert = StrInsert & "" & Val(Trim(DroEstProductionTot1("VehicleCode") & "")) & ","
            StrColumn = StrColumn & "StartHrs,"
            StrInsert = StrInsert & "" & Format(Val(Trim(DroEstProductionTot1("StartKM") & "")), "0.00") & ","
            StrColumn = StrColumn & "EndHrs,"
            StrInsert = StrInsert & "" & Format(Val(Trim(DroEstProductionTot1("EndKM") & "")), "0.00") & ","
            StrColumn = StrColumn & "Shifts,"
            StrInsert = StrInsert & "" & "'" & Val(Trim(DroEstProductionTot1("Shifts") & "")) & "',"
            StrColumn = StrColumn & "AInOut,"
            StrInsert = StrInsert & "" & "'" & "I" & "',"
            StrColumn = StrColumn & "ADate,"
            StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "ATime,"
            StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"

            StrColumn = StrColumn & "updated,"
            StrInsert = StrInsert & "" & "'" & Now.ToString("dd/MMM/yyyy") & "',"

            StrColumn = StrColumn & "uptime,"
            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

            StrColumn = StrColumn & "upstaff,"
            StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","

            StrColumn = StrColumn & "edi,"
            StrInsert = StrInsert & "'" & "N" & "',"

            StrColumn = StrColumn & "de"
            StrInsert = StrInsert & "'" & "N" & "'"

            TranCmd.CommandText = "insert into StaffAttnd(" & StrColumn & ") values (" & StrInsert & ")"
            TranCmd.ExecuteNonQuery()

        Loop

        ' The four staff-role loops that follow share one pattern. There is one group per staff
        ' code and shift, and only non-zero codes are taken. Existing live attendance for that
        ' shift is marked deleted, and a new row is inserted unless three live rows already exist
        ' for the date.
        sSql = "Select Shifts,PSupervisor from EstProductionTran D where RecIssno=" & Val(TxtBillNo.Text) & " and RDate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and Node_Id='" & Trim(Node_Id) & "' and isnull(PSupervisor,0) <>0 group by PSupervisor,Shifts Order By PSupervisor"
        Dim DroAttnPsup As SqlDataReader = SKDATA(sSql, BackCon)
        Do While DroAttnPsup.Read = True
            ' For these roles, DelReason is just the staff code, with no backtick part.
            TranCmd.CommandText = "UpDate StaffAttnd Set Transfered='',De='Y',DelReason='" & Val(Trim(DroAttnPsup("PSupervisor") & "")) & "' where Oper_Code=" & Val(Trim(DroAttnPsup("PSupervisor") & "")) & " and Shifts=" & Val(Trim(DroAttnPsup("Shifts") & "")) & " and isnull(de,'')<>'Y' and ADate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "'"
            TranCmd.ExecuteNonQuery()

            sSql = "Select COUNT(*) cnt from StaffAttnd  with (nolock) where Oper_Code=" & Val(Trim(DroAttnPsup("PSupervisor") & "")) & " and isnull(de,'')<>'Y' and ADate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "'"
            ' The counting reader runs on MainCon, not on the transaction's own connection.
            Dim DroStaffAttn As SqlDataReader = SKDATA(sSql, MainCon)
            If DroStaffAttn.Read = True Then
                If Val(DroStaffAttn("cnt") & "") >= 3 Then
                    Continue Do
                End If
            End If

            ' Supervisor rows carry no machine and no hours: DesignationCode, SUBCode, StartHrs
            ' and EndHrs are all 0.
            StrColumn = "Oper_Code,"
            StrInsert = Val(Trim(DroAttnPsup("PSupervisor") & "")) & ","
            StrColumn = StrColumn & "DesignationCode,"
            StrInsert = StrInsert & "" & 0 & ","
            StrColumn = StrColumn & "SUBCode,"
            StrInsert = StrInsert & "" & 0 & ","
            StrColumn = StrColumn & "StartHrs,"
            StrInsert = StrInsert & "" & 0 & ","
            StrColumn = StrColumn & "EndHrs,"
            StrInsert = StrInsert & "" & 0 & ","
            StrColumn = StrColumn & "Shifts,"
            StrInsert = StrInsert & "" & "'" & Val(Trim(DroAttnPsup("Shifts") & "")) & "',"
            StrColumn = StrColumn & "AInOut,"
            StrInsert = StrInsert & "" & "'" & "I" & "',"
            StrColumn = StrColumn & "ADate,"
            StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "ATime,"
            StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"

            StrColumn = StrColumn & "updated,"
            StrInsert = StrInsert & "" & "'" & Now.ToString("dd/MMM/yyyy") & "',"

            StrColumn = StrColumn & "uptime,"
            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

            StrColumn = StrColumn & "upstaff,"
            StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","

            StrColumn = StrColumn & "edi,"
            StrInsert = StrInsert & "'" & "N" & "',"

            StrColumn = StrColumn & "de"
            StrInsert = StrInsert & "'" & "N" & "'"

            TranCmd.CommandText = "insert into StaffAttnd(" & StrColumn & ") values (" & StrInsert & ")"
            TranCmd.ExecuteNonQuery()

        Loop

        ' Managers use the same pattern as supervisors, keyed on PManager.
        sSql = "Select Shifts,PManager from EstProductionTran D where RecIssno=" & Val(TxtBillNo.Text) & " and RDate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and Node_Id='" & Trim(Node_Id) & "' and isnull(PManager,0) <>0 group by PManager,Shifts Order By PManager"
        Dim DroAttnPMan As SqlDataReader = SKDATA(sSql, BackCon)
        Do While DroAttnPMan.Read = True
            ' Marks the manager's live rows for this shift and date as deleted before the count.
            TranCmd.CommandText = "UpDate StaffAttnd Set Transfered='',De='Y',DelReason='" & Val(Trim(DroAttnPMan("PManager") & "")) & "' where Oper_Code=" & Val(Trim(DroAttnPMan("PManager") & "")) & " and Shifts=" & Val(Trim(DroAttnPMan("Shifts") & "")) & " and isnull(de,'')<>'Y' and ADate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "'"
            TranCmd.ExecuteNonQuery()

            sSql = "Select COUNT(*) cnt from StaffAttnd  with (nolock) where Oper_Code=" & Val(Trim(DroAttnPMan("PManager") & "")) & " and isnull(de,'')<>'Y' and ADate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "'"
            Dim DroStaffAttn As SqlDataReader = SKDATA(sSql, MainCon)
            If DroStaffAttn.Read = True Then
                ' A manager who already has three live rows for the date gets no new row.
                If Val(DroStaffAttn("cnt") & "") >= 3 Then
                    Continue Do
                End If
            End If

            StrColumn = "Oper_Code,"
            StrInsert = Val(Trim(DroAttnPMan("PManager") & "")) & ","
            StrColumn = StrColumn & "DesignationCode,"
            StrInsert = StrInsert & "" & 0 & ","
            StrColumn = StrColumn & "SUBCode,"
            StrInsert = StrInsert & "" & 0 & ","
            StrColumn = StrColumn & "StartHrs,"
            StrInsert = StrInsert & "" & 0 & ","
            StrColumn = StrColumn & "EndHrs,"
            StrInsert = StrInsert & "" & 0 & ","
            StrColumn = StrColumn & "Shifts,"
            StrInsert = StrInsert & "" & "'" & Val(Trim(DroAttnPMan("Shifts") & "")) & "',"
            StrColumn = StrColumn & "AInOut,"
            StrInsert = StrInsert & "" & "'" & "I" & "',"
            StrColumn = StrColumn & "ADate,"
            StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "ATime,"
            StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"

            StrColumn = StrColumn & "updated,"
            StrInsert = StrInsert & "" & "'" & Now.ToString("dd/MMM/yyyy") & "',"

            StrColumn = StrColumn & "uptime,"
            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

            StrColumn = StrColumn & "upstaff,"
            StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","

            StrColumn = StrColumn & "edi,"
            StrInsert = StrInsert & "'" & "N" & "',"

            StrColumn = StrColumn & "de"
            StrInsert = StrInsert & "'" & "N" & "'"

            TranCmd.CommandText = "insert into StaffAttnd(" & StrColumn & ") values (" & StrInsert & ")"
            TranCmd.ExecuteNonQuery()
        Loop

        ' Helpers use the same pattern, keyed on PHelper.
        sSql = "Select Shifts,PHelper from EstProductionTran D where RecIssno=" & Val(TxtBillNo.Text) & " and RDate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and Node_Id='" & Trim(Node_Id) & "' and isnull(PHelper,0) <>0 group by PHelper,Shifts Order By PHelper"
        Dim DroAttnPhel As SqlDataReader = SKDATA(sSql, BackCon)
        Do While DroAttnPhel.Read = True
            TranCmd.CommandText = "UpDate StaffAttnd Set Transfered='',De='Y',DelReason='" & Val(Trim(DroAttnPhel("PHelper") & "")) & "' where Oper_Code=" & Val(Trim(DroAttnPhel("PHelper") & "")) & " and Shifts=" & Val(Trim(DroAttnPhel("Shifts") & "")) & " and isnull(de,'')<>'Y' and ADate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "'"
            TranCmd.ExecuteNonQuery()
            sSql = "Select COUNT(*) cnt from StaffAttnd  with (nolock) where Oper_Code=" & Val(Trim(DroAttnPhel("PHelper") & "")) & " and isnull(de,'')<>'Y' and ADate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "'"
            Dim DroStaffAttn As SqlDataReader = SKDATA(sSql, MainCon)
            If DroStaffAttn.Read = True Then
                ' The same three-row limit applies to helpers.
                If Val(DroStaffAttn("cnt") & "") >= 3 Then
                    Continue Do
                End If
            End If

            StrColumn = "Oper_Code,"
            StrInsert = Val(Trim(DroAttnPhel("PHelper") & "")) & ","
            StrColumn = StrColumn & "DesignationCode,"
            StrInsert = StrInsert & "" & 0 & ","
            StrColumn = StrColumn & "SUBCode,"
            StrInsert = StrInsert & "" & 0 & ","
            StrColumn = StrColumn & "StartHrs,"
            StrInsert = StrInsert & "" & 0 & ","
            StrColumn = StrColumn & "EndHrs,"
            StrInsert = StrInsert & "" & 0 & ","
            StrColumn = StrColumn & "Shifts,"
            StrInsert = StrInsert & "" & "'" & Val(Trim(DroAttnPhel("Shifts") & "")) & "',"
            StrColumn = StrColumn & "AInOut,"
            StrInsert = StrInsert & "" & "'" & "I" & "',"
            StrColumn = StrColumn & "ADate,"
            StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "ATime,"
            StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"

            StrColumn = StrColumn & "updated,"
            StrInsert = StrInsert & "" & "'" & Now.ToString("dd/MMM/yyyy") & "',"

            StrColumn = StrColumn & "uptime,"
            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

            StrColumn = StrColumn & "upstaff,"
            StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","

            StrColumn = StrColumn & "edi,"
            StrInsert = StrInsert & "'" & "N" & "',"

            StrColumn = StrColumn & "de"
            StrInsert = StrInsert & "'" & "N" & "'"

            TranCmd.CommandText = "insert into StaffAttnd(" & StrColumn & ") values (" & StrInsert & ")"
            TranCmd.ExecuteNonQuery()
        Loop

        ' Road maintainers use the same pattern, keyed on PRoadMaintainer.
        sSql = "Select Shifts,PRoadMaintainer from EstProductionTran D where RecIssno=" & Val(TxtBillNo.Text) & " and RDate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and Node_Id='" & Trim(Node_Id) & "' and isnull(PRoadMaintainer,0) <>0 group by PRoadMaintainer,Shifts Order By PRoadMaintainer"
        Dim DroAttnPRMan As SqlDataReader = SKDATA(sSql, BackCon)
        Do While DroAttnPRMan.Read = True
            TranCmd.CommandText = "UpDate StaffAttnd Set Transfered='',De='Y',DelReason='" & Val(Trim(DroAttnPRMan("PRoadMaintainer") & "")) & "' where Oper_Code=" & Val(Trim(DroAttnPRMan("PRoadMaintainer") & "")) & " and Shifts=" & Val(Trim(DroAttnPRMan("Shifts") & "")) & " and isnull(de,'')<>'Y' and ADate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "'"
            TranCmd.ExecuteNonQuery()

            sSql = "Select COUNT(*) cnt from StaffAttnd  with (nolock) where Oper_Code=" & Val(Trim(DroAttnPRMan("PRoadMaintainer") & "")) & " and isnull(de,'')<>'Y' and ADate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "'"
            Dim DroStaffAttn As SqlDataReader = SKDATA(sSql, MainCon)
            If DroStaffAttn.Read = True Then
                ' The same three-row limit applies to road maintainers.
                If Val(DroStaffAttn("cnt") & "") >= 3 Then
                    Continue Do
                End If
            End If

            StrColumn = "Oper_Code,"
            StrInsert = Val(Trim(DroAttnPRMan("PRoadMaintainer") & "")) & ","
            StrColumn = StrColumn & "DesignationCode,"
            StrInsert = StrInsert & "" & 0 & ","
            StrColumn = StrColumn & "SUBCode,"
            StrInsert = StrInsert & "" & 0 & ","
            StrColumn = StrColumn & "StartHrs,"
            StrInsert = StrInsert & "" & 0 & ","
            StrColumn = StrColumn & "EndHrs,"
            StrInsert = StrInsert & "" & 0 & ","
            StrColumn = StrColumn & "Shifts,"
            StrInsert = StrInsert & "" & "'" & Val(Trim(DroAttnPRMan("Shifts") & "")) & "',"
            StrColumn = StrColumn & "AInOut,"
            StrInsert = StrInsert & "" & "'" & "I" & "',"
            StrColumn = StrColumn & "ADate,"
            StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "ATime,"
            StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"

            StrColumn = StrColumn & "updated,"
            StrInsert = StrInsert & "" & "'" & Now.ToString("dd/MMM/yyyy") & "',"

            StrColumn = StrColumn & "uptime,"
            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

            StrColumn = StrColumn & "upstaff,"
            StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","

            StrColumn = StrColumn & "edi,"
            StrInsert = StrInsert & "'" & "N" & "',"

            StrColumn = StrColumn & "de"
            StrInsert = StrInsert & "'" & "N" & "'"

            TranCmd.CommandText = "insert into StaffAttnd(" & StrColumn & ") values (" & StrInsert & ")"
            TranCmd.ExecuteNonQuery()
        Loop
        ' This runs through SKCREATE on BackCon, so it belongs to neither transaction. A False
        ' result raises an error that goes to SAVEERROR, where the user chooses between retrying
        ' the whole save and abandoning it.
        sSql = "Update EstProductionTran set RefNo=" & SaveRefNo & " where RecIssno=" & Val(TxtBillNo.Text) & " and RDate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and Node_Id='" & Trim(Node_Id) & "' "
        If SKCREATE(sSql, BackCon) = False Then Throw New Exception("Estimate Not Updated.")
' Normal completion also falls through into this label with no error set.
SAVEERROR:
        ' An empty Err.Description is what separates normal completion from a trapped error. A
        ' successful pass goes straight to commit.
        If Trim(Err.Description) = "" Then GoTo SAVESUCESS
        ' MsgReturn is preset to "No", so the save is abandoned unless the dialog sets it to
        ' "Yes". The error text, such as "Estimate Not Updated.", is shown with the continue
        ' question appended.
        MsgReturn = "No"
        MsgMessage = Err.Description & " Are You Continue ?"
        MsgTitle = "M.Sample"
        MsgShow = "2"
        MsgFocus = "2"
        FrmMsgBox.ShowDialog()
        If MsgReturn <> "Yes" Then
            ' Both transactions are rolled back only when they were begun. Rolling back TranMain
            ' also restores the BControl counters.
            If Srno = 1 Then
                TranMain.Rollback()
                TranMaintrans.Rollback()
            End If
            ' The Nothing checks cover an error raised before the connections were created.
            If MainConnect IsNot Nothing Then MainConnect.Close()
            If TranConnect IsNot Nothing Then TranConnect.Close()
            Err.Description = ""
            Exit Sub
        End If
' Answering "Yes" reaches this point: both transactions are undone and the connections closed
' before the retry.
SAVEROLLBACK:
        If Srno = 1 Then
            TranMain.Rollback()
            TranMaintrans.Rollback()
        ElseIf Srno = 2 Then
            TranMain.Rollback()
            TranMaintrans.Rollback()
        End If
        If MainConnect IsNot Nothing Then MainConnect.Close()
        If TranConnect IsNot Nothing Then TranConnect.Close()
        ' Blanking the description means the next pass's fall-through into SAVEERROR is read as
        ' success.
        Err.Description = ""
        ' Resume clears the error state and continues at TRY_AGAIN, which draws new numbers and
        ' rebuilds every row from the estimate.
        Resume TRY_AGAIN
SAVESUCESS:
        ' From here on errors are no longer trapped, so a failure while committing or writing the
        ' file goes up to the caller instead of offering a retry.
        On Error GoTo 0
        ' The two transactions are committed one after the other, TranConnect's first. Each commit
        ' is separate.
        TranMain.Commit()
        TranMaintrans.Commit()
        MainConnect.Close()
        TranConnect.Close()

        ' Output mode creates the file, or replaces an existing one, under file number 1 in
        ' SKCurDir.
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
        ' The labels are padded to twelve characters so the colons line up: "RefNo" has 5 letters
        ' plus 7 spaces, and "YearControl" has 11 plus 1.
        PrintLine(1, "RefNo" & Space(7) & ":" & Val(SaveRefNo))
        PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(SaveProductionNo))
        PrintLine(1, "BillType" & Space(4) & ":" & "I")
        PrintLine(1, "YearControl" & Space(1) & ":" & Trim(SRefNo))
        PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpTranDate.Value, "dd/MMM/yyyy"))
        FileClose(1)
        ' The form is reset through cls, then TxtBillNo is emptied, then DataLoad runs, and
        ' finally the Add button's click handler runs with SKClick.
        cls()
        TxtBillNo.Text = ""
        DataLoad()
        CmdAdd_Click(CmdAdd, SKClick)
    End Sub
End Class
