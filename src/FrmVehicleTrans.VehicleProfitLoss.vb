' Builds a monthly profit-and-loss report for each vehicle, covering the month that contains
' DtpTranDate, and shows it in the grid Msf1. Rows from vehicle expenses, production and staff
' attendance are first staged into a work table named with conset.Node_Id. A day-by-day calendar
' table then adds HALT rows for days on which a vehicle earned nothing. One summarising query
' turns the staged rows into report lines whose Sno value (0 header, 1 closing, 2 detail, 3
' current period, 6 grand total) drives both the sort order and the row colour. DtpFrDate and
' DtpToDate are overwritten as shared state, and ChkOpening decides whether the closing and
' grand-total figures cover only the month or everything up to its last day.
Imports System.Data.SqlClient
Partial Public Class FrmVehicleTrans
    Inherits Form
#Region "VehPL"
    Private Sub VehPL()
        Me.Cursor = Cursors.WaitCursor
        ' Tran is used only by the final Fill; every staging statement below runs through
        ' conset.TranCon instead.
        Dim Tran As SqlConnection = New SqlConnection
        Tran.ConnectionString = conset.TranStr
        Tran.Open()
        Try

        ' Builds the 1st of the selected month as text and parses it back, so the report period
        ' always starts on day 1 whatever day DtpTranDate shows.
        DtpFrDate.Value = CDate("01/" & Format(DtpTranDate.Value, "MMM") & "/" & Year(DtpTranDate.Value))
        DtpFrDate.Value = CDate(Format(DtpFrDate.Value, "dd/MMM/yyyy"))
        ' Adding one month to the 1st and then stepping back one day lands on the month's last day
        ' whatever its length: starting from the 1st of a 30-day month, it gives the 30th.
        DtpToDate.Value = DateAdd(DateInterval.Month, 1, DtpFrDate.Value)
        DtpToDate.Value = CDate(Format(DateAdd(DateInterval.Day, -1, DtpToDate.Value), "dd/MMM/yyyy"))

        Dim ST As String = ""
        ' The INTO on this first branch creates SKVehProLoss from the whole UNION ALL, so the
        ' column names come from here. Sno 2 marks per-day detail rows. RecIss 'R' amounts count
        ' as income and 'I' amounts as expenses, and rows whose de is 'Y' are left out (a null de
        ' is kept). Grouping by subcode, date and material gives one row per vehicle, day and
        ' material.
        ST = "select 2 Sno,0.000 Hrs,RDate,(select Top 1 SubProName from " & conset.MAINDB & ".Dbo.subproduct where subcode=d.subcode) VehicleNo,"
        ST = ST & "(select Top 1 PartsName from " & conset.MAINDB & ".Dbo.Meterial where meterialcode=d.meterialcode) AcName,"
        ST = ST & "sum(case when RecIss='R' then amount else 0 End) InCome,sum(case when RecIss='I' then amount else 0 End) Expenses,SubCode into SKVehProLoss" & Trim(conset.Node_Id) & " from vehicleexpenses d where isnull(de,'')<>'Y' and Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
        ST = ST & " group by subcode,RDate,meterialcode "

        ST = ST & " union all "
        ' Production adds income only. The summed TotTon is carried in the Hrs column so it can
        ' later be appended to the line's name, and MachineCode fills the SubCode position.
        ST = ST & " select 2 Sno,sum(TotTon) Hrs,RDate,(select Top 1 SubProName from " & conset.MAINDB & ".Dbo.subproduct where subcode=d.MachineCode) VehicleNo,'PRODUCTION '+ Meterials + ' ' + (select top 1 PitName from " & conset.MAINDB & ".Dbo.PitMaster where Pitcode=D.Pitcode) AcName,sum(isnull(Amount,0)) InCome,0 Expenses,Machinecode from Production d where isnull(de,'')<>'Y'  and Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
        ST = ST & " group by Rdate,machinecode,Meterials,pitcode "

        ST = ST & " union all "
        ' Each attendance row on shift 1 becomes one allowance expense, taken from FirstShift of
        ' the active VehSalaryMaster row that matches the operator and the vehicle's product code,
        ' or 0 if no such row exists. The next four branches repeat this for shifts 2 to 5 using
        ' SecondShift, WorkShop, WorkShop2 and Halt.
        ST = ST & " select 2 Sno,0.000 Hrs,ADate RDate,(select Top 1 SubProName from " & conset.MAINDB & ".Dbo.subproduct where subcode=d.subcode) VehicleNo,'BATA [' + (select Top 1 ShiftName from " & conset.MAINDB & ".Dbo.Shifts where Shiftcode=D.Shifts) + ']' AcName,0 InCome,isnull((Select Top 1 FirstShift from " & conset.MAINDB & ".Dbo.VehSalaryMaster where isnull(de,'')<>'Y' and isnull(active,'')<>'N' and Oper_code=D.Oper_Code and ProCode=(select Top 1 Procode From " & conset.MAINDB & ".Dbo.SubProduct where Subcode=D.subCode)),0) Expenses,SubCode MachineCode from " & conset.MAINDB & ".Dbo.StaffAttnd d where isnull(de,'')<>'Y'  and Adate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and Shifts=1 "

        ST = ST & " union all "
        ST = ST & " select 2 Sno,0.000 Hrs,ADate RDate,(select Top 1 SubProName from " & conset.MAINDB & ".Dbo.subproduct where subcode=d.subcode) VehicleNo,'BATA [' + (select Top 1 ShiftName from " & conset.MAINDB & ".Dbo.Shifts where Shiftcode=D.Shifts) + ']' AcName,0 InCome,isnull((Select Top 1 SecondShift from " & conset.MAINDB & ".Dbo.VehSalaryMaster where isnull(de,'')<>'Y' and isnull(active,'')<>'N' and Oper_code=D.Oper_Code and ProCode=(select Top 1 Procode From " & conset.MAINDB & ".Dbo.SubProduct where Subcode=D.subCode)),0) Expenses,SubCode MachineCode from " & conset.MAINDB & ".Dbo.StaffAttnd d where isnull(de,'')<>'Y'  and Adate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and Shifts=2 "

        ST = ST & " union all "
        ST = ST & " select 2 Sno,0.000 Hrs,ADate RDate,(select Top 1 SubProName from " & conset.MAINDB & ".Dbo.subproduct where subcode=d.subcode) VehicleNo,'BATA [' + (select Top 1 ShiftName from " & conset.MAINDB & ".Dbo.Shifts where Shiftcode=D.Shifts) + ']' AcName,0 InCome,isnull((Select Top 1 WorkShop from " & conset.MAINDB & ".Dbo.VehSalaryMaster where isnull(de,'')<>'Y' and isnull(active,'')<>'N' and Oper_code=D.Oper_Code and ProCode=(select Top 1 Procode From " & conset.MAINDB & ".Dbo.SubProduct where Subcode=D.subCode)),0) Expenses,SubCode MachineCode from " & conset.MAINDB & ".Dbo.StaffAttnd d where isnull(de,'')<>'Y'  and Adate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and Shifts=3 "

        ST = ST & " union all "
        ST = ST & " select 2 Sno,0.000 Hrs,ADate RDate,(select Top 1 SubProName from " & conset.MAINDB & ".Dbo.subproduct where subcode=d.subcode) VehicleNo,'BATA [' + (select Top 1 ShiftName from " & conset.MAINDB & ".Dbo.Shifts where Shiftcode=D.Shifts) + ']' AcName,0 InCome,isnull((Select Top 1 WorkShop2 from " & conset.MAINDB & ".Dbo.VehSalaryMaster where isnull(de,'')<>'Y' and isnull(active,'')<>'N' and Oper_code=D.Oper_Code and ProCode=(select Top 1 Procode From " & conset.MAINDB & ".Dbo.SubProduct where Subcode=D.subCode)),0) Expenses,SubCode MachineCode from " & conset.MAINDB & ".Dbo.StaffAttnd d where isnull(de,'')<>'Y'  and Adate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and Shifts=4 "

        ST = ST & " union all "
        ST = ST & " select 2 Sno,0.000 Hrs,ADate RDate,(select Top 1 SubProName from " & conset.MAINDB & ".Dbo.subproduct where subcode=d.subcode) VehicleNo,'BATA [' + (select Top 1 ShiftName from " & conset.MAINDB & ".Dbo.Shifts where Shiftcode=D.Shifts) + ']' AcName,0 InCome,isnull((Select Top 1 Halt from " & conset.MAINDB & ".Dbo.VehSalaryMaster where isnull(de,'')<>'Y' and isnull(active,'')<>'N' and Oper_code=D.Oper_Code and ProCode=(select Top 1 Procode From " & conset.MAINDB & ".Dbo.SubProduct where Subcode=D.subCode)),0) Expenses,SubCode MachineCode from " & conset.MAINDB & ".Dbo.StaffAttnd d where isnull(de,'')<>'Y'  and Adate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and Shifts=5 "

        ST = ST & " union all "
        ' Sno 3 CLOSING rows net receipts against issues and put the result in one column only.
        ' For example, receipts of 80000 and issues of 95000 net to -15000, which gives InCome 0
        ' and Expenses 15000. With ChkOpening checked, every date up to the period end is included
        ' instead of just the month.
        ST = ST & " select 3 Sno,0.000 Hrs,Null RDate,(select Top 1 SubProName from " & conset.MAINDB & ".Dbo.subproduct where subcode=d.subcode) VehicleNo,"
        ST = ST & "'CLOSING' AcName,(case when sum(case when RecIss='R' then amount else -Amount End)>=0 then sum(case when RecIss='R' then amount else -Amount End) else 0 end) InCome,(case when sum(case when RecIss='R' then amount else -Amount End)<0 then sum(case when RecIss='R' then amount else -Amount End)*-1 else 0 end) Expenses,SubCode from vehicleexpenses d where isnull(de,'')<>'Y' and RDate" & IIf(ChkOpening.Checked = True, " <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ", " between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ")
        ST = ST & " group by subcode "

        ST = ST & " union all "
        ' Production closing income and tonnage are grouped per machine, under the same ChkOpening
        ' date rule as the expense closing.
        ST = ST & " select 3 Sno,sum(TotTon) Hrs,Null RDate,(select Top 1 SubProName from " & conset.MAINDB & ".Dbo.subproduct where subcode=d.MachineCode) VehicleNo,'CLOSING' AcName,sum(isnull(Amount,0)) InCome,0 Expenses,MachineCode from Production d where isnull(de,'')<>'Y'  and Rdate " & IIf(ChkOpening.Checked = True, " <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ", " between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ")
        ST = ST & " group by MachineCode "

        ST = ST & " union all "
        ' Attendance closing rows are not grouped here; there is one row per attendance record,
        ' and they are summed per vehicle later in the Sno 1 query.
        ST = ST & " select 3 Sno,0.000 Hrs,Null RDate,(select Top 1 SubProName from " & conset.MAINDB & ".Dbo.subproduct where subcode=d.subcode) VehicleNo,'CLOSING' AcName,0 InCome,isnull((Select Top 1 FirstShift from " & conset.MAINDB & ".Dbo.VehSalaryMaster where isnull(de,'')<>'Y' and isnull(active,'')<>'N' and Oper_code=D.Oper_Code and ProCode=(select Top 1 Procode From " & conset.MAINDB & ".Dbo.SubProduct where Subcode=D.subCode)),0) Expenses,subcode machinecode from " & conset.MAINDB & ".Dbo.StaffAttnd d where  shifts=1 and isnull(de,'')<>'Y'  and Adate " & IIf(ChkOpening.Checked = True, " <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ", " between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ")

        ST = ST & " union all "
        ST = ST & " select 3 Sno,0.000 Hrs,Null RDate,(select Top 1 SubProName from " & conset.MAINDB & ".Dbo.subproduct where subcode=d.subcode) VehicleNo,'CLOSING' AcName,0 InCome,isnull((Select Top 1 SecondShift from " & conset.MAINDB & ".Dbo.VehSalaryMaster where isnull(de,'')<>'Y' and isnull(active,'')<>'N' and Oper_code=D.Oper_Code and ProCode=(select Top 1 Procode From " & conset.MAINDB & ".Dbo.SubProduct where Subcode=D.subCode)),0) Expenses,subcode machinecode from " & conset.MAINDB & ".Dbo.StaffAttnd d where  shifts=2 and isnull(de,'')<>'Y'  and Adate " & IIf(ChkOpening.Checked = True, " <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ", " between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ")

        ST = ST & " union all "
        ST = ST & " select 3 Sno,0.000 Hrs,Null RDate,(select Top 1 SubProName from " & conset.MAINDB & ".Dbo.subproduct where subcode=d.subcode) VehicleNo,'CLOSING' AcName,0 InCome,isnull((Select Top 1 WorkShop from " & conset.MAINDB & ".Dbo.VehSalaryMaster where isnull(de,'')<>'Y' and isnull(active,'')<>'N' and Oper_code=D.Oper_Code and ProCode=(select Top 1 Procode From " & conset.MAINDB & ".Dbo.SubProduct where Subcode=D.subCode)),0) Expenses,subcode machinecode from " & conset.MAINDB & ".Dbo.StaffAttnd d where  shifts=3 and isnull(de,'')<>'Y'  and Adate " & IIf(ChkOpening.Checked = True, " <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ", " between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ")

        ST = ST & " union all "
        ST = ST & " select 3 Sno,0.000 Hrs,Null RDate,(select Top 1 SubProName from " & conset.MAINDB & ".Dbo.subproduct where subcode=d.subcode) VehicleNo,'CLOSING' AcName,0 InCome,isnull((Select Top 1 WorkShop2 from " & conset.MAINDB & ".Dbo.VehSalaryMaster where isnull(de,'')<>'Y' and isnull(active,'')<>'N' and Oper_code=D.Oper_Code and ProCode=(select Top 1 Procode From " & conset.MAINDB & ".Dbo.SubProduct where Subcode=D.subCode)),0) Expenses,subcode machinecode from " & conset.MAINDB & ".Dbo.StaffAttnd d where  shifts=4 and isnull(de,'')<>'Y'  and Adate " & IIf(ChkOpening.Checked = True, " <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ", " between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ")

        ST = ST & " union all "
        ST = ST & " select 3 Sno,0.000 Hrs,Null RDate,(select Top 1 SubProName from " & conset.MAINDB & ".Dbo.subproduct where subcode=d.subcode) VehicleNo,'CLOSING' AcName,0 InCome,isnull((Select Top 1 Halt from " & conset.MAINDB & ".Dbo.VehSalaryMaster where isnull(de,'')<>'Y' and isnull(active,'')<>'N' and Oper_code=D.Oper_Code and ProCode=(select Top 1 Procode From " & conset.MAINDB & ".Dbo.SubProduct where Subcode=D.subCode)),0) Expenses,subcode machinecode from " & conset.MAINDB & ".Dbo.StaffAttnd d where  shifts=5 and isnull(de,'')<>'Y'  and Adate " & IIf(ChkOpening.Checked = True, " <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ", " between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ")

        ST = ST & " union all "
        ' Sno 4 GRAND TOTAL rows carry a null SubCode and cover all vehicles together. For vehicle
        ' expenses, this gives a single netted row, split into income or expenses the same way as
        ' CLOSING.
        ST = ST & " select 4 Sno,0.000 Hrs,Null RDate,Null VehicleNo,'GRAND TOTAL' AcName,(case when sum(case when RecIss='R' then amount else -Amount End)>=0 then sum(case when RecIss='R' then amount else -Amount End) else 0 end) InCome,(case when sum(case when RecIss='R' then amount else -Amount End)<0 then sum(case when RecIss='R' then amount else -Amount End)*-1 else 0 end) Expenses,Null SubCode from vehicleexpenses d where isnull(de,'')<>'Y' and Rdate " & IIf(ChkOpening.Checked = True, " <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ", " between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ")

        ST = ST & " union all "
        ' This grouping gives one GRAND TOTAL production row per machine; the Sno 6 query later
        ' merges these rows by AcName.
        ST = ST & " select 4 Sno,sum(TotTon) Hrs,Null RDate,Null VehicleNo,'GRAND TOTAL' AcName,sum(isnull(Amount,0)) InCome,0 Expenses,Null subcode from Production d where isnull(de,'')<>'Y'  and Rdate " & IIf(ChkOpening.Checked = True, " <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ", " between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ")
        ST = ST & " group by MachineCode "

        ST = ST & " union all "
        ' Attendance grand-total rows follow the same shift-to-column mapping as the detail and
        ' closing rows, but carry no machine code.
        ST = ST & " select 4 Sno,0.000 Hrs,Null RDate,Null VehicleNo,'GRAND TOTAL' AcName,0 InCome,isnull((Select Top 1 FirstShift from " & conset.MAINDB & ".Dbo.VehSalaryMaster where isnull(de,'')<>'Y' and isnull(active,'')<>'N' and Oper_code=D.Oper_Code and ProCode=(select Top 1 Procode From " & conset.MAINDB & ".Dbo.SubProduct where Subcode=D.subcode)),0) Expenses,Null machinecode from " & conset.MAINDB & ".Dbo.StaffAttnd d where shifts=1 and isnull(de,'')<>'Y'  and Adate " & IIf(ChkOpening.Checked = True, " <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ", " between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ")

        ST = ST & " union all "
        ST = ST & " select 4 Sno,0.000 Hrs,Null RDate,Null VehicleNo,'GRAND TOTAL' AcName,0 InCome,isnull((Select Top 1 SecondShift from " & conset.MAINDB & ".Dbo.VehSalaryMaster where isnull(de,'')<>'Y' and isnull(active,'')<>'N' and Oper_code=D.Oper_Code and ProCode=(select Top 1 Procode From " & conset.MAINDB & ".Dbo.SubProduct where Subcode=D.subcode)),0) Expenses,Null machinecode from " & conset.MAINDB & ".Dbo.StaffAttnd d where shifts=2 and isnull(de,'')<>'Y'  and Adate " & IIf(ChkOpening.Checked = True, " <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ", " between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ")

        ST = ST & " union all "
        ST = ST & " select 4 Sno,0.000 Hrs,Null RDate,Null VehicleNo,'GRAND TOTAL' AcName,0 InCome,isnull((Select Top 1 Workshop from " & conset.MAINDB & ".Dbo.VehSalaryMaster where isnull(de,'')<>'Y' and isnull(active,'')<>'N' and Oper_code=D.Oper_Code and ProCode=(select Top 1 Procode From " & conset.MAINDB & ".Dbo.SubProduct where Subcode=D.subcode)),0) Expenses,Null machinecode from " & conset.MAINDB & ".Dbo.StaffAttnd d where shifts=3 and isnull(de,'')<>'Y'  and Adate " & IIf(ChkOpening.Checked = True, " <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ", " between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ")

        ST = ST & " union all "
        ST = ST & " select 4 Sno,0.000 Hrs,Null RDate,Null VehicleNo,'GRAND TOTAL' AcName,0 InCome,isnull((Select Top 1 WorkShop2 from " & conset.MAINDB & ".Dbo.VehSalaryMaster where isnull(de,'')<>'Y' and isnull(active,'')<>'N' and Oper_code=D.Oper_Code and ProCode=(select Top 1 Procode From " & conset.MAINDB & ".Dbo.SubProduct where Subcode=D.subcode)),0) Expenses,Null machinecode from " & conset.MAINDB & ".Dbo.StaffAttnd d where shifts=4 and isnull(de,'')<>'Y'  and Adate " & IIf(ChkOpening.Checked = True, " <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ", " between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ")

        ST = ST & " union all "
        ST = ST & " select 4 Sno,0.000 Hrs,Null RDate,Null VehicleNo,'GRAND TOTAL' AcName,0 InCome,isnull((Select Top 1 Halt from " & conset.MAINDB & ".Dbo.VehSalaryMaster where isnull(de,'')<>'Y' and isnull(active,'')<>'N' and Oper_code=D.Oper_Code and ProCode=(select Top 1 Procode From " & conset.MAINDB & ".Dbo.SubProduct where Subcode=D.subcode)),0) Expenses,Null machinecode from " & conset.MAINDB & ".Dbo.StaffAttnd d where shifts=5 and isnull(de,'')<>'Y'  and Adate " & IIf(ChkOpening.Checked = True, " <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ", " between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ")

        ST = ST & " order by subcode,Sno,RDate "

        ' SELECT ... INTO fails if the target table already exists, so the per-node table name is
        ' passed to SKCLEAR before SKCREATE runs the statement.
        conset.SKCLEAR("SKVehProLoss" & conset.Node_Id, conset.TranCon)
        conset.SKCREATE(ST, conset.TranCon)

        ' DtpFr1Date serves as the loop counter for filling the calendar table, starting on the
        ' period's first day.
        DtpFr1Date.Value = CDate(Format(DtpFrDate.Value, "dd/MMM/yyyy"))

        conset.SKCLEAR("SKVehProLossDate" & conset.Node_Id, conset.TranCon)
        ' The calendar table gets one row per day of the period, with Rno numbering the rows from
        ' 1.
        conset.SKCREATE("Create Table SKVehProLossDate" & conset.Node_Id & " (Rno int identity(1,1),EntDate smalldatetime) ", conset.TranCon)

        ' Both ends of the period are inclusive, so a 31-day month inserts 31 rows.
        While DtpFr1Date.Value <= DtpToDate.Value
            conset.SKCREATE("Insert Into SKVehProLossDate" & conset.Node_Id & " values('" & Format(DtpFr1Date.Value, "dd/MMM/yyyy") & "')", conset.TranCon)
            DtpFr1Date.Value = DateAdd(DateInterval.Day, 1, DtpFr1Date.Value)
        End While

        conset.SKCLEAR("SKVehProLossDateSub" & conset.Node_Id, conset.TranCon)
        ' The join condition holds for every stored date, so every sub-product is paired with
        ' every day. The wide Amount literal fixes the column's numeric type for the SELECT INTO,
        ' and the next statement resets the value to 0.
        ST = "select EntDate,SubCode,SubProName,9999999999.99 Amount into SKVehProLossDateSub" & conset.Node_Id & " from " & conset.MAINDB & ".dbo.subproduct D inner join SKVehProLossDate" & Trim(conset.Node_Id) & " S on S.EntDate<>'' "
        conset.SKCREATE(ST, conset.TranCon)
        conset.SKCREATE("Update SKVehProLossDateSub" & Trim(conset.Node_Id) & " set amount=0 ", conset.TranCon)
        ' Each vehicle-day receives the sum of its detail income. Rows with no RDate (the CLOSING
        ' and GRAND TOTAL rows) are excluded, so only activity inside the period counts.
        conset.SKCREATE("Update SKVehProLossDateSub" & Trim(conset.Node_Id) & " set amount=b.income from SKVehProLossDateSub" & Trim(conset.Node_Id) & " A,(select sum(isnull(income,0)) Income,RDate,SubCode from  SKVehProLoss" & Trim(conset.Node_Id) & " where isnull(RDate,'')<>'' group by Rdate,Subcode) b where a.subcode=b.subcode and a.entDate=b.rdate ", conset.TranCon)
        ' Only days with zero income remain after this delete. A day that had expenses but no
        ' income therefore still counts as a halt.
        conset.SKCREATE("Delete from SKVehProLossDateSub" & Trim(conset.Node_Id) & " where isnull(amount,0)<>0 ", conset.TranCon)
        ' Each remaining vehicle-day becomes a Sno 2 HALT row with null income and expenses, so
        ' sums ignore it. A vehicle with income on 20 days of a 30-day month gets 10 such rows,
        ' and a sub-product with no income at all gets one for every day.
        ST = "insert into SKVehProLoss" & Trim(conset.Node_Id) & " select distinct 2 Sno,0 Hrs,EntDate RDate,SubProName,'HALT' AcName,Null InCome,Null Expenses,SubCode  from SKVehProLossDateSub" & Trim(conset.Node_Id)
        conset.SKCREATE(ST, conset.TranCon)
        ' Sno 1 gives one closing line per vehicle. Nonzero tonnage is appended to the name (for
        ' example "CLOSING 120.500"), and the net is shown as income when it is at least 0,
        ' otherwise as a positive expense. Rno is 999 for a loss. Catg ranks LOADS vehicles first,
        ' then TRANS, then the rest.
        ST = "select 1 Sno,Null TranDate,Null Rdate,AcName + ' ' + isnull(cast((case when isnull(sum(isnull(Hrs,0)),0)=0 then Null else isnull(sum(isnull(Hrs,0)),0) end) as varchar(20)),'') AcName,"
        ST = ST & "cast((case when isnull(sum(InCome),0)-isnull(sum(Expenses),0) >=0 then isnull(sum(InCome),0)-isnull(sum(Expenses),0) else 0 end) as Varchar(30))"
        ST = ST & "InCome,cast((case when isnull(sum(InCome),0)-isnull(sum(Expenses),0) <0 then (isnull(sum(InCome),0)-isnull(sum(Expenses),0))*-1 else 0 end) as Varchar(30)) "
        ST = ST & "Expenses,Null Balance,SubCode,(case when isnull(sum(InCome),0)-isnull(sum(Expenses),0) >=0 then 0 else 999 end) Rno "
        ST = ST & ",isnull((select Top 1 SubProName from " & conset.MAINDB & ".Dbo.SubProduct where subcode=D.Subcode),'') SubProName,(case when isnull((select Top 1 Category from " & conset.MAINDB & ".Dbo.SubProduct where subcode=D.Subcode),'')='LOADS' then 1 when isnull((select Top 1 Category from " & conset.MAINDB & ".Dbo.SubProduct where subcode=D.Subcode),'')='TRANS' then 2 else 3 end) Catg  from SKVehProLoss" & Trim(conset.Node_Id) & " D where sno=3 group by sno,VehicleNo,AcName,SubCode "

        ST = ST & " union all "
        ' Detail lines keep income and expenses gross, side by side, unlike the netted Sno 1
        ' CLOSING figures. All HALT rows of one vehicle collapse into a single HALT line.
        ST = ST & " select 2 Sno,Null TranDate,Null Rdate,AcName + ' ' +  isnull(cast((case when isnull(sum(isnull(Hrs,0)),0)=0 then Null else isnull(sum(isnull(Hrs,0)),0) end) as varchar(20)),'') AcName,cast(isnull(sum(InCome),0) as Varchar(30)) InCome,cast(isnull(sum(Expenses),0) as Varchar(30)) Expenses,Null Balance,SubCode,(case when isnull(sum(InCome),0)-isnull(sum(Expenses),0) >=0 then 0 else 999 end) Rno "
        ST = ST & ",isnull((select Top 1 SubProName from " & conset.MAINDB & ".Dbo.SubProduct where subcode=D.Subcode),'') SubProName,(case when isnull((select Top 1 Category from " & conset.MAINDB & ".Dbo.SubProduct where subcode=D.Subcode),'')='LOADS' then 1 when isnull((select Top 1 Category from " & conset.MAINDB & ".Dbo.SubProduct where subcode=D.Subcode),'')='TRANS' then 2 else 3 end) Catg from SKVehProLoss" & Trim(conset.Node_Id) & " D where sno=2 group by SubCode,AcName "

        ST = ST & " union all "
        ' Sno 3 CURRENT PERIOD totals every detail line of the vehicle for the month, including
        ' HALT rows, which add nothing. Balance keeps its sign here, unlike the split Sno 1
        ' figures.
        ST = ST & " select 3 Sno,Null TranDate,Null Rdate,'CURRENT PERIOD' AcName,cast(isnull(sum(InCome),0) as Varchar(30)) InCome,cast(isnull(sum(Expenses),0) as Varchar(30)) Expenses,cast(isnull(sum(InCome),0)-isnull(sum(Expenses),0) as Varchar(30)) Balance,SubCode,1000 Rno "
        ST = ST & ",isnull((select Top 1 SubProName from " & conset.MAINDB & ".Dbo.SubProduct where subcode=D.Subcode),'') SubProName,(case when isnull((select Top 1 Category from " & conset.MAINDB & ".Dbo.SubProduct where subcode=D.Subcode),'')='LOADS' then 1 when isnull((select Top 1 Category from " & conset.MAINDB & ".Dbo.SubProduct where subcode=D.Subcode),'')='TRANS' then 2 else 3 end) Catg from SKVehProLoss" & Trim(conset.Node_Id) & " D where sno=2 group by SubCode "

        ST = ST & " union all "
        ' The single Sno 6 line sums all GRAND TOTAL rows. SubCode 9999999999 and Catg 4 place it
        ' after every vehicle's lines.
        ST = ST & " select 6 Sno,Null TranDate,Null Rdate,AcName,"
        ST = ST & "cast(isnull(sum(InCome),0) as Varchar(30)) InCome,cast(isnull(sum(Expenses),0) as Varchar(30)) Expenses,cast(isnull(sum(InCome),0)-isnull(sum(Expenses),0) as Varchar(30)) Balance,9999999999 SubCode,(case when isnull(sum(InCome),0)-isnull(sum(Expenses),0) >=0 then 0 else 999 end) Rno "
        ST = ST & ",Null SubProName,4 catg from SKVehProLoss" & Trim(conset.Node_Id) & " where sno=4 group by AcName "

        ST = ST & " union all "
        ' The Sno 0 header puts the vehicle number in the TranDate column and the period as text
        ' in AcName, with the month's totals alongside.
        ST = ST & " select 0 Sno,VehicleNo TranDate,Null Rdate,'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " To " & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' AcName,cast(isnull(sum(InCome),0) as Varchar(30)) InCome,cast(isnull(sum(Expenses),0) as Varchar(30)) Expenses,cast(isnull(sum(InCome),0)-isnull(sum(Expenses),0) as Varchar(30)) Balance,SubCode,1002 Rno "
        ST = ST & ",isnull((select Top 1 SubProName from " & conset.MAINDB & ".Dbo.SubProduct where subcode=D.Subcode),'') SubProName,(case when isnull((select Top 1 Category from " & conset.MAINDB & ".Dbo.SubProduct where subcode=D.Subcode),'')='LOADS' then 1 when isnull((select Top 1 Category from " & conset.MAINDB & ".Dbo.SubProduct where subcode=D.Subcode),'')='TRANS' then 2 else 3 end) Catg from SKVehProLoss" & Trim(conset.Node_Id) & " D where sno=2 group by SubCode,VehicleNo "
        ' Sorting by SubProName and SubCode before Sno keeps each vehicle's header, closing, details
        ' and summary together, in the order 0, 1, 2, 3.
        ST = ST & " order by catg,SubProName,SubCode,Sno,RDate,Rno,AcName "

        Dim DaSS As SqlDataAdapter
        Dim DsSS As DataSet
        ' Fill runs the summarising query on Tran. The DataSet table name is local to this DataSet
        ' and is not a database table.
        DaSS = New SqlDataAdapter(ST, Tran)
        DsSS = New DataSet
        DaSS.Fill(DsSS, "SKVehPL" & conset.Node_Id)

        ' Per the final select list, column 0 holds Sno, 1 the header's vehicle number, 3 AcName,
        ' 4 to 6 InCome, Expenses and Balance, 7 SubCode, and the last three Rno, SubProName and
        ' Catg.
        With Msf1
            .DataSource = Nothing
            .DataSource = DsSS.Tables("SKVehPL" & conset.Node_Id)
            .Refresh()
            .Cols.Fixed = 0
            .Rows.Fixed = 1
            .Cols(0).Visible = False
            .Cols(1).Width = 150
            .Cols(2).Visible = False
            .Cols(3).Width = 300
            .Cols(4).Width = 150
            .Cols(5).Width = 150
            .Cols(6).Width = 150
            .Cols(4).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
            .Cols(5).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
            .Cols(6).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
            .Cols(7).Visible = False
            .Cols(.Cols.Count - 3).Visible = False
            .Cols(.Cols.Count - 2).Visible = False
            .Cols(.Cols.Count - 1).Visible = False
            ' Each named style fixes a row colour. The Yellow style also uses a bold 14-point
            ' font, for the vehicle header lines.
            Dim CS, CE, CW, CL, CT, CSTL, CGR, COR As C1.Win.C1FlexGrid.CellStyle
            CS = Nothing
            CS = .Styles.Add("Cyan")
            CS.BackColor = Color.Cyan

            CE = Nothing
            CE = .Styles.Add("Yellow")
            CE.BackColor = Color.Yellow
            CE.Font = New Font(CE.Font.Name, 14, FontStyle.Bold)
            CW = Nothing
            CW = .Styles.Add("White")
            CW.BackColor = Color.White

            CL = Nothing
            CL = .Styles.Add("Blue")
            CL.BackColor = Color.MediumPurple

            CT = Nothing
            CT = .Styles.Add("Green")
            CT.BackColor = Color.LimeGreen

            CSTL = Nothing
            CSTL = .Styles.Add("Rose")
            CSTL.BackColor = Color.LightPink

            CGR = Nothing
            CGR = .Styles.Add("Gray")
            CGR.BackColor = Color.LightGray

            COR = Nothing
            COR = .Styles.Add("Orange")
            COR.BackColor = Color.LightSalmon

            ' Row 0 is the fixed header row, so data starts at row 1. Each row's Sno in column 0
            ' picks the style, and zero amounts are blanked first.
            For R As Integer = 1 To .Rows.Count - 1
                ' The amounts arrive as text, so Val decides whether a cell is zero. A loss line's
                ' InCome of "0" shows empty, while the Balance column is left untouched even when
                ' it is zero.
                If Val(.Item(R, 4) & "") = 0 Then .Item(R, 4) = ""
                If Val(.Item(R, 5) & "") = 0 Then .Item(R, 5) = ""
                ' Closing lines are green, details white, headers yellow and 50 units tall, and
                ' both current-period and grand-total lines cyan.
                If Val(.Item(R, 0)) = 1 Then
                    For C As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(R, C, CT)
                    Next
                ElseIf Val(.Item(R, 0)) = 2 Then
                    For C As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(R, C, CW)
                    Next
                ElseIf Val(.Item(R, 0)) = 0 Then
                    For C As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(R, C, CE)
                    Next
                    .Rows(R).Height = 50
                ElseIf Val(.Item(R, 0)) = 3 Then
                    For C As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(R, C, CS)
                    Next
                ElseIf Val(.Item(R, 0)) = 4 Then
                    For C As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(R, C, COR)
                    Next
                ElseIf Val(.Item(R, 0)) = 5 Then
                    For C As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(R, C, CSTL)
                    Next
                ElseIf Val(.Item(R, 0)) = 6 Then
                    For C As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(R, C, CS)
                    Next
                ElseIf Val(.Item(R, 0)) = 7 Then
                    For C As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(R, C, CL)
                    Next
                ElseIf Val(.Item(R, 0)) = 9999 Then
                    For C As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(R, C, CGR)
                    Next
                Else
                    For C As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(R, C, CW)
                    Next
                End If
            Next

            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
            .Refresh()
        End With
        Finally
            ' The connection is closed here even if a statement above throws. The staging tables
            ' stay on the TranCon database until the next run clears them.
            Tran.Close()
        End Try

    End Sub
#End Region
End Class
