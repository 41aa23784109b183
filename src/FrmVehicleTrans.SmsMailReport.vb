' Builds a production cost summary for the month and day chosen in DtpTranDate, shows it in the
' Msf grid, mails it with Excel attachments over SMTP, and logs one line per grid row into
' EmailTable. Data moves through per-node work objects on TranCon: raw ProductionTran groups go
' into table SKPROSMS, then machine-level totals into SKPROSMS1, then view SKPROSMSV splits
' REJECTION from other material, and view SKPROSMSV1 forms shift, day and month rows. Every object
' name ends in conset.Node_Id, so each node keeps its own copies. Each stage reads the one before
' it, so the steps must run in this order.
Imports System.io
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Partial Public Class FrmVehicleTrans

    ''' <summary>
    ''' Reads the mail credentials from parameter control. If either is blank after trimming, the
    ''' only effect is the "Invalid EmailID" message; nothing is queried or sent.
    ''' </summary>
    Private Sub CmdSMS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSMS.Click
        Dim AppPassword As String
        Dim AppUsername As String
        ' The lower-cased EMAIL_ID serves as the SMTP login and as the From address.
        AppUsername = LCase(conset.SKPARAMCONTROL("EMAIL_ID", "PARAMTEXT"))
        AppPassword = conset.SKPARAMCONTROL("EMAIL_PASSWORD", "PARAMTEXT")
        If Trim(AppUsername) <> "" And Trim(AppPassword) <> "" Then
            Dim STR As String
            ' Sno 0 block: one row per date, branch, shift, material, machine and vehicle for
            ' shift 1 over the whole month of the chosen date. MacHrs is the highest EndHrs minus
            ' the lowest StartHrs in the group. For example, starts of 100 and 104 with ends of
            ' 103 and 108 give 108-100=8. Hourly rates come from VehicleMaster by sub-code. The
            ' INTO on this first SELECT creates SKPROSMS from the entire UNION result.
            STR = "Select 0 Sno,Branch,(Select Top 1 Branch from " & conset.MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName,convert (varchar,RDate,103) TranDate,(Select Top 1 ShiftName from " & conset.MAINDB & ".Dbo.Shifts where ShiftCode=D.Shifts) ShiftName,Meterials,'" & Replace(Trim(frmSKSUNMAIN.LBLUSERNAME.Text), "'", "''") & "' OperName,RDate,Shifts,sum(Trips) Trips,sum(TotTon) Ton,(case when Meterials='REJECTION' then 'Cub.M' else 'TON' end) [Ton/Cub.M] " & _
                ",isnull(Max(EndHrs),0)-isnull(Min(StartHrs),0) MacHrs,isnull(Max(EndKM),0)-isnull(Min(StartKM),0) VehHrs,MachineCode,VehicleCode,(select Top 1 BillRatePerHrs from " & conset.MAINDB & ".Dbo.VehicleMaster where subcode=d.Machinecode) MacRate,(select Top 1 BillRatePerHrs from " & conset.MAINDB & ".Dbo.VehicleMaster where subcode=d.vehiclecode) VehRate " & _
                " into SKPROSMS" & conset.Node_Id & " From ProductionTran D where isnull(machinecode,0)<>0 and isnull(totton,0)<>0 and Shifts=1 and  month(RDate) =" & Format(DtpTranDate.Value, "MM") & " and year(RDate) =" & Format(DtpTranDate.Value, "yyyy") & "  and isnull(de,'')<>'Y' group by rdate,branch,shifts,Meterials,MachineCode,vehiclecode "
            STR = STR & " union all "
            ' Sno 0 again, for shift 2 of the same month.
            STR = STR & " Select 0 Sno,Branch,(Select Top 1 Branch from " & conset.MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName,convert (varchar,RDate,103) TranDate,(Select Top 1 ShiftName from " & conset.MAINDB & ".Dbo.Shifts where ShiftCode=D.Shifts) ShiftName,Meterials,'" & Replace(Trim(frmSKSUNMAIN.LBLUSERNAME.Text), "'", "''") & "' OperName,RDate,Shifts,sum(Trips) Trips,sum(TotTon) Ton,(case when Meterials='REJECTION' then 'Cub.M' else 'TON' end) [Ton/Cub.M] " & _
                ",isnull(Max(EndHrs),0)-isnull(Min(StartHrs),0) MacHrs,isnull(Max(EndKM),0)-isnull(Min(StartKM),0) VehHrs,MachineCode,VehicleCode,(select Top 1 BillRatePerHrs from " & conset.MAINDB & ".Dbo.VehicleMaster where subcode=d.Machinecode) MacRate,(select Top 1 BillRatePerHrs from " & conset.MAINDB & ".Dbo.VehicleMaster where subcode=d.vehiclecode) VehRate " & _
                " From ProductionTran D where isnull(machinecode,0)<>0 and isnull(totton,0)<>0 and Shifts=2 and month(RDate) =" & Format(DtpTranDate.Value, "MM") & " and year(RDate) =" & Format(DtpTranDate.Value, "yyyy") & " and isnull(de,'')<>'Y' group by rdate,branch,shifts,Meterials,MachineCode,vehiclecode "
            STR = STR & " union all "
            ' Sno 1 blocks cover only the chosen day, matched by a dd/MMM/yyyy date literal. They
            ' become the per-day total rows later.
            STR = STR & " Select 1 Sno,Branch,(Select Top 1 Branch from " & conset.MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName,convert (varchar,RDate,103) TranDate,(Select Top 1 ShiftName from " & conset.MAINDB & ".Dbo.Shifts where ShiftCode=D.Shifts) ShiftName,Meterials,'" & Replace(Trim(frmSKSUNMAIN.LBLUSERNAME.Text), "'", "''") & "' OperName,RDate,Shifts,sum(Trips) Trips,sum(TotTon) Ton,(case when Meterials='REJECTION' then 'Cub.M' else 'TON' end) [Ton/Cub.M] " & _
               ",isnull(Max(EndHrs),0)-isnull(Min(StartHrs),0) MacHrs,isnull(Max(EndKM),0)-isnull(Min(StartKM),0) VehHrs,MachineCode,VehicleCode,(select Top 1 BillRatePerHrs from " & conset.MAINDB & ".Dbo.VehicleMaster where subcode=d.Machinecode) MacRate,(select Top 1 BillRatePerHrs from " & conset.MAINDB & ".Dbo.VehicleMaster where subcode=d.vehiclecode) VehRate " & _
               " From ProductionTran D where isnull(machinecode,0)<>0 and isnull(totton,0)<>0 and Shifts=1 and RDate ='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' group by rdate,branch,shifts,Meterials,MachineCode,vehiclecode "
            STR = STR & " union all "
            ' Sno 1 for shift 2 of the chosen day.
            STR = STR & " Select 1 Sno,Branch,(Select Top 1 Branch from " & conset.MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName,convert (varchar,RDate,103) TranDate,(Select Top 1 ShiftName from " & conset.MAINDB & ".Dbo.Shifts where ShiftCode=D.Shifts) ShiftName,Meterials,'" & Replace(Trim(frmSKSUNMAIN.LBLUSERNAME.Text), "'", "''") & "' OperName,RDate,Shifts,sum(Trips) Trips,sum(TotTon) Ton,(case when Meterials='REJECTION' then 'Cub.M' else 'TON' end) [Ton/Cub.M] " & _
              ",isnull(Max(EndHrs),0)-isnull(Min(StartHrs),0) MacHrs,isnull(Max(EndKM),0)-isnull(Min(StartKM),0) VehHrs,MachineCode,VehicleCode,(select Top 1 BillRatePerHrs from " & conset.MAINDB & ".Dbo.VehicleMaster where subcode=d.Machinecode) MacRate,(select Top 1 BillRatePerHrs from " & conset.MAINDB & ".Dbo.VehicleMaster where subcode=d.vehiclecode) VehRate " & _
              " From ProductionTran D where isnull(machinecode,0)<>0 and isnull(totton,0)<>0 and Shifts=2 and RDate ='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' group by rdate,branch,shifts,Meterials,MachineCode,vehiclecode "
            STR = STR & " union all "
            ' Sno 2 repeats the monthly filter of the Sno 0 blocks. These rows are later collapsed
            ' into one month total per branch.
            STR = STR & " Select 2 Sno,Branch,(Select Top 1 Branch from " & conset.MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName,convert (varchar,RDate,103) TranDate,(Select Top 1 ShiftName from " & conset.MAINDB & ".Dbo.Shifts where ShiftCode=D.Shifts) ShiftName,Meterials,'" & Replace(Trim(frmSKSUNMAIN.LBLUSERNAME.Text), "'", "''") & "' OperName,RDate,Shifts,sum(Trips) Trips,sum(TotTon) Ton,(case when Meterials='REJECTION' then 'Cub.M' else 'TON' end) [Ton/Cub.M] " & _
              ",isnull(Max(EndHrs),0)-isnull(Min(StartHrs),0) MacHrs,isnull(Max(EndKM),0)-isnull(Min(StartKM),0) VehHrs,MachineCode,VehicleCode,(select Top 1 BillRatePerHrs from " & conset.MAINDB & ".Dbo.VehicleMaster where subcode=d.Machinecode) MacRate,(select Top 1 BillRatePerHrs from " & conset.MAINDB & ".Dbo.VehicleMaster where subcode=d.vehiclecode) VehRate " & _
            " From ProductionTran D where isnull(machinecode,0)<>0 and isnull(totton,0)<>0 and Shifts=1 and month(RDate) =" & Format(DtpTranDate.Value, "MM") & " and year(RDate) =" & Format(DtpTranDate.Value, "yyyy") & " and isnull(de,'')<>'Y' group by rdate,branch,shifts,Meterials,MachineCode,vehiclecode "
            STR = STR & " union all "
            STR = STR & " Select 2 Sno,Branch,(Select Top 1 Branch from " & conset.MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName,convert (varchar,RDate,103) TranDate,(Select Top 1 ShiftName from " & conset.MAINDB & ".Dbo.Shifts where ShiftCode=D.Shifts) ShiftName,Meterials,'" & Replace(Trim(frmSKSUNMAIN.LBLUSERNAME.Text), "'", "''") & "' OperName,RDate,Shifts,sum(Trips) Trips,sum(TotTon) Ton,(case when Meterials='REJECTION' then 'Cub.M' else 'TON' end) [Ton/Cub.M] " & _
            ",isnull(Max(EndHrs),0)-isnull(Min(StartHrs),0) MacHrs,isnull(Max(EndKM),0)-isnull(Min(StartKM),0) VehHrs,MachineCode,VehicleCode,(select Top 1 BillRatePerHrs from " & conset.MAINDB & ".Dbo.VehicleMaster where subcode=d.Machinecode) MacRate,(select Top 1 BillRatePerHrs from " & conset.MAINDB & ".Dbo.VehicleMaster where subcode=d.vehiclecode) VehRate " & _
            " From ProductionTran D where isnull(machinecode,0)<>0 and isnull(totton,0)<>0 and Shifts=2 and month(RDate) =" & Format(DtpTranDate.Value, "MM") & " and year(RDate) =" & Format(DtpTranDate.Value, "yyyy") & " and isnull(de,'')<>'Y' group by rdate,branch,shifts,Meterials,MachineCode,vehiclecode "
            ' Sorting by Sno keeps the monthly shift rows, the day rows and the month rows in
            ' separate bands.
            STR = STR & " order by Sno,RDate,Shifts,Meterials "
            ' The name is passed to SKCLEAR before SKCREATE runs the SELECT INTO, because SQL
            ' Server rejects SELECT INTO when the target table already exists.
            SKCLEAR("SKPROSMS" & conset.Node_Id, TranCon)
            SKCREATE(STR, TranCon)
            SKCLEAR("SKPROSMS1" & conset.Node_Id, TranCon)
            ' Collapses vehicles into one row per machine group. Hrs is the summed vehicle hours
            ' and Total is the summed vehicle hours times the vehicle rate; for example, 5 h at
            ' 200 plus 3 h at 300 gives Hrs 8 and Total 1900. RatePerTon here only carries the
            ' summed tonnage.
            STR = "select D.machinecode,Sno,BranchName,TranDate,ShiftName,D.Meterials,OperName,D.RDate,D.Shifts,sum(D.Trips) Trips,sum(D.Ton) Ton,[Ton/Cub.M],P.Hrs MacHrs,MacRate,sum(VehHrs) Hrs,sum(vehhrs*vehrate) Total,sum(Ton) as RatePerTon into SKPROSMS1" & conset.Node_Id & " from SKPROSMS" & conset.Node_Id & " D "
            ' P recomputes machine hours per branch, machine, shift, date and material without
            ' splitting by vehicle. The machine's hours are therefore taken once per group, not
            ' once per vehicle row.
            STR = STR & " inner join (select isnull(Max(EndHrs),0)-isnull(Min(StartHrs),0) Hrs,Shifts,RDate,Meterials,MachineCode,Branch from ProductionTran where isnull(de,'')<>'Y' group by Branch,machinecode,shifts,rdate,meterials) P on P.Shifts=D.Shifts and P.RDate=D.RDate and P.Meterials=D.Meterials and P.MachineCode=D.MachineCode and P.Branch=D.Branch "
            STR = STR & " where isnull(D.rdate,'') not in('06/Oct/2013') group by MacRate,P.Hrs,D.machinecode,sno,BranchName,TranDate,ShiftName,D.Meterials,OperName,D.RDate,D.Shifts,[Ton/Cub.M]  "
            SKCREATE(STR, TranCon)
            ' Adds machine hours and machine cost to each group. With MacHrs 8 and MacRate 500,
            ' Hrs 8 becomes 16 and Total 1900 becomes 5900. This must run exactly once after
            ' SKPROSMS1 is created, because each run adds the cost again.
            STR = "update SKPROSMS1" & conset.Node_Id & " set Hrs=isnull(Hrs,0)+isnull(MacHrs,0),total=isnull(total,0)+(isnull(MacHrs,0)*isnull(MacRate,0)) where isnull(machrs,0)<>0"
            SKCREATE(STR, TranCon)
            ' View body: one row per Sno, date and shift, with REJECTION quantities in Re_ columns
            ' and everything else in Ls_ columns. A NULL material counts as non-rejection.
            STR = "Select Sno,BranchName,TranDate,ShiftName,Null Meterials,OperName,RDate,Shifts,sum(case when isnull(Meterials,'')<>'REJECTION' then Trips else 0 end) Ls_Trips,"
            STR = STR & "sum(case when Meterials='REJECTION' then Trips else 0 end) Re_Trips,sum(case when isnull(Meterials,'')<>'REJECTION' then Ton else 0 end) Ls_Ton,"
            ' REJECTION quantities are cubic metres, and Re_Ton converts them at 2.5, so 40 Cub.M
            ' becomes 100 Re_Ton.
            STR = STR & "sum(case when Meterials='REJECTION' then Ton else 0 end) [Re_Cub.M],sum(case when Meterials='REJECTION' then isnull(Ton,0)*2.5 else 0 end) Re_Ton,"
            STR = STR & "sum(case when isnull(Meterials,'')<>'REJECTION' then Total else 0 end) Ls_Tot_in_Hrs,sum(case when Meterials='REJECTION' then Total else 0 end) Re_Tot_in_Hrs,"
            ' Each rate divides a cost total by a quantity sum. A zero divisor is replaced by 1,
            ' so the rate then equals the cost total instead of raising a divide-by-zero error.
            STR = STR & "sum(case when isnull(Meterials,'')<>'REJECTION' then Total else 0 end)/(case when sum(case when isnull(Meterials,'')<>'REJECTION' then isnull(Ton,0)*2.5 else 0 end)=0 then 1 else sum(case when isnull(Meterials,'')<>'REJECTION' then isnull(Ton,0)*2.5 else 0 end) end) [LS_Rate/Ton],"
            STR = STR & "sum(case when Meterials='REJECTION' then Total else 0 end)/(case when sum(case when Meterials='REJECTION' then isnull(Ton,0)*2.5 else 0 end)=0 then 1 else sum(case when Meterials='REJECTION' then isnull(Ton,0)*2.5 else 0 end) end) [Re_Rate/Ton],"
            STR = STR & "sum(case when Meterials='REJECTION' then Total else 0 end)/(case when sum(case when Meterials='REJECTION' then isnull(Ton,0) else 0 end)=0 then 1 else sum(case when Meterials='REJECTION' then isnull(Ton,0) else 0 end) end) [Re_Rate/Cub.M]"
            STR = STR & " from SKPROSMS1" & conset.Node_Id & " group by sno,branchname,trandate,shiftname,opername,rdate,shifts "
            SKCLEAR("SKPROSMSV" & conset.Node_Id, TranCon)
            ' The view text is sent on its own because CREATE VIEW must be the only statement in
            ' its batch.
            SKCREATE("Create View SKPROSMSV" & conset.Node_Id & " as " & STR, TranCon)
            ' Sno 0 rows pass through per shift. The Ls rate is recomputed as Ls_Tot_in_Hrs /
            ' Ls_Ton (for example, 5900 / 295 = 20.00), and it shows 1 when Ls_Ton is zero.
            STR = "select Sno,BranchName,TranDate,ShiftName,OperName,RDate,Shifts,Ls_Trips,Re_Trips,cast(Ls_Ton as Decimal(15,2)) Ls_Ton,cast([Re_Cub.M] as Decimal(15,2)) [Re_Cub.M],cast(Re_Ton as Decimal(15,2)) Re_Ton,cast(Ls_Tot_in_Hrs as Decimal(15,2)) Ls_Tot_in_Hrs,cast(Re_Tot_in_Hrs as Decimal(15,2)) Re_Tot_in_Hrs,cast((case when isnull([Ls_Ton],0)=0 then 1 else  [Ls_Tot_in_Hrs]/ [Ls_Ton] end) as decimal(15,2)) [LS_Rate/Ton],cast ([Re_Rate/Ton] as decimal(15,2)) [Re_Rate/Ton],cast ([Re_Rate/Cub.M] as decimal(15,2)) [Re_Rate/Cub.M],cast((isnull([LS_Rate/Ton],0)+isnull([Re_Rate/Ton],0)) as Decimal(15,2)) [Tot_Rate/Ton] from SKPROSMSV" & conset.Node_Id & " where isnull(sno, 0) = 0  "
            STR = STR & " union all "
            ' Sno 1 rows are summed into one 'Day' row per date. Its rates come from the summed
            ' totals, and a rate is 0 when its quantity sum is zero.
            STR = STR & " select Sno,BranchName,TranDate,'Day' ShiftName,OperName,RDate,Null Shifts,sum(Ls_Trips) Ls_Trips,sum(Re_Trips) Re_Trips,"
            STR = STR & " cast(sum(Ls_Ton) as Decimal(15,2)) Ls_Ton,cast(sum([Re_Cub.M]) as Decimal(15,2)) [Re_Cub.M],cast(sum(Re_Ton) as Decimal(15,2)) Re_Ton,cast(sum(Ls_Tot_in_Hrs) as Decimal(15,2)) Ls_Tot_in_Hrs,cast(sum(Re_Tot_in_Hrs) as Decimal(15,2)) Re_Tot_in_Hrs ,"
            STR = STR & " cast((case when isnull(SUM([Ls_Ton]),0)=0 then 1 else  sum([Ls_Tot_in_Hrs])/ sum([Ls_Ton]) end) as decimal(15,2)) [LS_Rate/Ton],  cast ((case when isnull(SUM([Re_Ton]),0)=0 then 0 else sum([Re_Tot_in_Hrs])/ sum([Re_Ton]) end) as decimal(15,2))  [Re_Rate/Ton],cast ((case when isnull(SUM([Re_Cub.M]),0)=0 then 0 else sum([Re_Tot_in_Hrs])/ sum([Re_Cub.M]) end) as decimal(15,2)) [Re_Rate/Cub.M],  cast(isnull((case when isnull(SUM([Ls_Ton]),0)=0 then 0 else  sum([Ls_Tot_in_Hrs])/ sum([Ls_Ton]) end) ,0) +  isnull((case when isnull(SUM([Re_Ton]),0)=0 then 0 else sum([Re_Tot_in_Hrs])/ sum([Re_Ton]) end),0) as Decimal(15,2)) [Tot_Rate/Ton]  from SKPROSMSV" & conset.Node_Id & " "
            STR = STR & " where isnull(sno, 0) = 1 group by rdate,sno,branchname,trandate,OperName"
            STR = STR & " union all "
            ' Sno 2 rows are summed into one 'Month' row per branch and operator, with TranDate
            ' NULL and RDate set to the month's latest date. Rates use 1 as the divisor when a
            ' quantity is zero. Column names in a UNION ALL come from its first SELECT, so the
            ' aliases in this branch do not rename anything.
            STR = STR & " select Sno,BranchName,Null TranDate,'Month' ShiftName,OperName,max(RDate) RDate,Null Shifts,sum(Ls_Trips) Ls_Trips,sum(Re_Trips) Re_Trips,"
            STR = STR & " cast(sum(Ls_Ton) as Decimal(15,2)) Ls_Ton,cast(sum([Re_Cub.M]) as Decimal(15,2)) [Re_Cub.M],cast(sum(Re_Ton)  as Decimal(15,2)) Re_Ton,cast(sum(Ls_Tot_in_Hrs) as Decimal(15,2)) Ls_Tot_in_Hrs,cast(sum(Re_Tot_in_Hrs)  as Decimal(15,2)) Re__Tot_in_Hrs ,"
            STR = STR & " cast(sum([Ls_Tot_in_Hrs])/ (case when isnull(sum([Ls_Ton]),0)=0 then 1 else sum([Ls_Ton]) end) as decimal(15,2)) [LS_Rate/Ton],cast (sum([Re_Tot_in_Hrs])/ (case when isnull(sum([Re_Ton]),0)=0 then 1 else sum([Re_Ton]) end) as decimal(15,2)) "
            STR = STR & " [Re_Rate/Ton],cast (sum([Re_Tot_in_Hrs])/ (case when isnull(sum([Re_Cub.M]),0)=0 then 1 else sum([Re_Cub.M]) end) as decimal(15,2)) "
            STR = STR & " [Re_Rate/Re_Cub.M],cast((isnull(sum([Ls_Tot_in_Hrs])/ (case when isnull(sum([Ls_Ton]),0)= 0 then 1 else sum([Ls_Ton]) end),0)+isnull(sum([Re_Tot_in_Hrs])/ (case when isnull(sum([Re_Ton]),0)=0 then 1 else sum([Re_Ton]) end) ,0)) as Decimal(15,2)) [Tot_Rate/Ton] from SKPROSMSV" & conset.Node_Id & " "
            STR = STR & " where isnull(sno, 0) = 2 group by sno,branchname,OperName"
            SKCLEAR("SKPROSMSV1" & conset.Node_Id, TranCon)
            SKCREATE("Create View SKPROSMSV1" & conset.Node_Id & " as " & STR, TranCon)
            ' Fixes the column order the grid depends on. Tot_Rate/Ton is halved when non-zero, so
            ' 20 + 12 = 32 becomes 16.00.
            STR = "select Sno,BranchName,TranDate,ShiftName,OperName,RDate,Shifts,Ls_Trips,cast(Ls_Ton as Decimal(15,2)) Ls_Ton,cast(Ls_Tot_in_Hrs as Decimal(15,2)) Ls_Tot_in_Hrs,cast([LS_Rate/Ton] as decimal(15,2)) [LS_Rate/Ton],Re_Trips,cast([Re_Cub.M] as Decimal(15,2)) [Re_Cub.M],cast ([Re_Rate/Cub.M] as decimal(15,2)) [Re_Rate/Cub.M],cast(Re_Tot_in_Hrs as Decimal(15,2)) Re_Tot_in_Hrs,cast ([Re_Rate/Ton] as decimal(15,2)) [Re_Rate/Ton],cast((case when isnull([Tot_Rate/Ton],0)=0 then 0 else isnull([Tot_Rate/Ton],0)/2 end ) as Decimal(15,2)) [Tot_Rate/Ton]  from SKPROSMSV1" & conset.Node_Id & "  "
            STR = STR & " order by Sno,RDate,Shifts"
            Dim Con As New SqlClient.SqlConnection
            Dim ADPT As SqlClient.SqlDataAdapter
            Dim DS As DataSet
            ' Uses its own connection on TranStr, which is closed as soon as the DataSet is
            ' filled.
            Con.ConnectionString = TranStr
            Con.Open()
            ADPT = New SqlClient.SqlDataAdapter(STR, Con)
            DS = New DataSet
            ADPT.Fill(DS, "SKPRODUCTIONSMS" & conset.Node_Id)
            Con.Close()
            Con.Dispose()
            With Msf
                .DataSource = Nothing
                .DataSource = DS.Tables("SKPRODUCTIONSMS" & conset.Node_Id)
                .Refresh()
                .Width = 1000
                .Height = 500
                ' When the grid has only its header row, the routine ends here with no mail, no
                ' log and no message.
                If .Rows.Count <= 1 Then Exit Sub
                .Cols.Fixed = 0
                .Rows.Fixed = 1
                ' Columns are hidden by position in the final SELECT: 0 Sno, 4 OperName, 5 RDate,
                ' 6 Shifts, 16 Tot_Rate/Ton. Reordering that SELECT shifts these indexes. Hidden
                ' columns stay readable by name for the EmailTable loop.
                .Cols(0).Visible = False
                .Cols(4).Visible = False
                .Cols(5).Visible = False
                .Cols(6).Visible = False
                .Cols(16).Visible = False
                Dim style2 As C1.Win.C1FlexGrid.CellStyle = Nothing
                style2 = Msf.Styles.Add("Yellow")
                style2.BackColor = Color.Yellow
                Dim style1 As C1.Win.C1FlexGrid.CellStyle = Nothing
                style1 = Msf.Styles.Add("Cyan")
                style1.BackColor = Color.Cyan
                Dim style As C1.Win.C1FlexGrid.CellStyle = Nothing
                style = Msf.Styles.Add("Green")
                style.BackColor = Color.LimeGreen
                Dim i, j As Integer
                ' Day rows (Sno 1) turn yellow and month rows (Sno 2) turn cyan, while shift rows
                ' keep the default style. The header row's "Sno" text has a Val of 0, so it is not
                ' styled.
                For i = 0 To .Rows.Count - 1
                    For j = 0 To .Cols.Count - 1
                        If Val(.Item(i, "Sno")) = 1 Then .SetCellStyle(i, j, style2)
                        If Val(.Item(i, "Sno")) = 2 Then .SetCellStyle(i, j, style1)
                    Next
                Next
                .Visible = True
            End With
            ' VehPL runs before the attachments are written; Msf1 is exported after it.
            VehPL()
            Dim SmtpMail As System.Net.Mail.SmtpClient
            SmtpMail = New System.Net.Mail.SmtpClient
            ' Connects to Gmail on port 587 with EnableSsl, logging in with the stored address and
            ' password.
            SmtpMail.Credentials = New System.Net.NetworkCredential(AppUsername, AppPassword)
            SmtpMail.Port = 587
            SmtpMail.Host = "smtp.gmail.com"
            SmtpMail.EnableSsl = True
            mail = New System.Net.Mail.MailMessage
            TXTEMAIL.Text = LCase(Trim("production.reports@mail.example"))
            Dim MailAddr() As String
            ' The recipient text is split on commas, and each part is added as a separate To
            ' address.
            MailAddr = TXTEMAIL.Text.Split(",")
            Try
                ' COM is the sender's display name, encoded as UTF-8.
                mail.From = New System.Net.Mail.MailAddress(AppUsername, COM, System.Text.Encoding.UTF8)
                Dim I As Byte
                For I = 0 To MailAddr.Length - 1
                    mail.To.Add(MailAddr(I))
                Next
                mail.Subject = "PRODUCTION REPORT ON " & Format(DtpTranDate.Value, "dd/MMM/yyyy")
                StrColumn = "Generated By" & " " & Trim(frmSKSUNMAIN.LBLUSERNAME.Text)
                mail.Body = StrColumn
                ' Any earlier file is deleted first. The attachment is added only if the file
                ' exists after SaveExcel, so a failed export sends the mail without it.
                If Dir(SKCurDir & "\Email.Xls", FileAttribute.Normal) <> "" Then
                    Kill(SKCurDir & "\" & "Email.Xls")
                End If
                ' VisibleOnly leaves out the hidden columns, and IncludeFixedCells keeps the
                ' header row.
                Msf.SaveExcel(SKCurDir & "\" & "Email.Xls", "ProductionReport", C1.Win.C1FlexGrid.FileFlags.VisibleOnly Or C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
                If Dir(SKCurDir & "\" & "Email.Xls") <> "" Then
                    mail.Attachments.Add(New System.Net.Mail.Attachment(SKCurDir & "\" & "Email.Xls"))
                End If
                If Dir(SKCurDir & "\EmailPL.Xls", FileAttribute.Normal) <> "" Then
                    Kill(SKCurDir & "\" & "EmailPL.Xls")
                End If
                Msf1.SaveExcel(SKCurDir & "\" & "EmailPL.Xls", "PLReport", C1.Win.C1FlexGrid.FileFlags.VisibleOnly Or C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
                If Dir(SKCurDir & "\" & "EmailPL.Xls") <> "" Then
                    mail.Attachments.Add(New System.Net.Mail.Attachment(SKCurDir & "\" & "EmailPL.Xls"))
                End If
                mail.DeliveryNotificationOptions = System.Net.Mail.DeliveryNotificationOptions.OnFailure
                mail.ReplyTo = New System.Net.Mail.MailAddress(TXTEMAIL.Text)
                SmtpMail.Send(mail)
            Catch ex As Exception
                MsgBox(ex.Message)
                mail.Dispose()
                Exit Sub
            End Try
            'INSERT EMAILID IN EMAILTABLE
            With Msf
                Dim Cmd As SqlClient.SqlCommand
                Dim VALUESSTR As String
                Dim EMAILCON As String
                ' Starts at row 1 to skip the header row, and rows with a blank rDate are not
                ' logged.
                For I As Integer = 1 To .Rows.Count - 1
                    If Trim(.Item(I, "rDate") & "") <> "" Then
                        ' Builds the message text. For example, 12 Ls_Trips plus 3 Re_Trips gives
                        ' "15 Trips", and an Ls_Ton of 295 plus a Re_Cub.M of 40 gives "335.000
                        ' Cub.M".
                        StrColumn = "" & Trim(.Item(I, "BranchName")) & " " & Format(.Item(I, "rDate"), "dd/MMM/yyyy") & " " & Trim(.Item(I, "ShiftName")) & " " & (Val(.Item(I, "Ls_Trips")) + Val(.Item(I, "Re_Trips"))) & " Trips " & Format(Val(.Item(I, "Ls_Ton")) + Val(.Item(I, "Re_Cub.M")), "0.000") & " Cub.M   By " & Trim(.Item(I, "OperName"))
                        ' StrColumn now holds the column list and EMAILCON the matching values.
                        ' Both are appended in the same order, so a column added to one must be
                        ' added to the other at the same point.
                        EMAILCON = "'" & Replace(Trim(StrColumn), "'", "''") & "'"
                        StrColumn = "Message"
                        StrColumn = StrColumn & ",INSERTDATE"
                        EMAILCON = EMAILCON & ",'" & Format(.Item(I, "rDate"), "dd/MMM/yyyy") & "'"
                        StrColumn = StrColumn & ",INSERTTIME"
                        ' The time is written as hour:minute:second without zero padding, for
                        ' example 9:5:7.
                        EMAILCON = EMAILCON & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                        StrColumn = StrColumn & ",SEND"
                        EMAILCON = EMAILCON & ",'Y'"
                        StrColumn = StrColumn & ",ProjectCode"
                        EMAILCON = EMAILCON & ",10"
                        StrColumn = StrColumn & ",PORTNO"
                        ' PORTNO gets the shift number. Day and Month rows have a NULL Shifts, so
                        ' they store '0'.
                        EMAILCON = EMAILCON & ",'" & Val(.Item(I, "Shifts") & "") & "'"
                        StrColumn = StrColumn & ",Node_Id"
                        EMAILCON = EMAILCON & ",'" & Trim(Node_Id) & "'"
                        ' CUSCODE and EmailID are listed together, and their values (0 and the
                        ' recipient text) are appended below in the same order.
                        StrColumn = StrColumn & ",CUSCODE"
                        StrColumn = StrColumn & ",EmailID"
                        VALUESSTR = EMAILCON
                        EMAILCON = VALUESSTR
                        EMAILCON = EMAILCON & ",0"
                        EMAILCON = EMAILCON & ",'" & Trim(TXTEMAIL.Text) & "'"
                        STR = "insert into EmailTable (" & StrColumn & ") values(" & EMAILCON & ")"
                        Cmd = New SqlClient.SqlCommand(STR, MainCon)
                        ' The shared MainCon is closed if it is open and then reopened for each
                        ' row; it stays open after the loop.
                        If Cmd.Connection.State <> ConnectionState.Closed Then Cmd.Connection.Close()
                        Cmd.Connection.Open()
                        Cmd.ExecuteNonQuery()
                    End If
                Next
            End With
            ' End stops the whole application once logging finishes, so a successful send also
            ' closes the program.
            MsgBox("Finished")
            End
        Else
            MsgBox("Invalid EmailID")
        End If
    End Sub
End Class
