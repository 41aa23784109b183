' Builds and shows a per-vehicle report when the view button is clicked. It produces either a
' billing-rate report of income against hours or kilometres, or a profit and loss statement that
' combines vehicle ledger entries with bill amounts. Two parameter codes are read first, and the
' fuel options hand control to PetrolOilConsumption instead. Each of the other reports runs in two
' passes: a long UNION ALL query writes a work table named SKVehProLoss plus conset.Node_Id
' through conset.SKCLEAR and conset.SKCREATE on conset.TranCon, and a second query reshapes that
' table into header, opening, daily, period, closing and grand-total rows. The result is bound to
' the Msf grid, and each row is coloured by its Sno value.
Imports System.Data.SqlClient
Partial Public Class FrmVehicleProfitLoss
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The same three combo-box filters (vehicle, product, category) are appended to every SELECT
    ''' of each union, so every block covers the same set of vehicles. Changing a filter therefore
    ''' means changing every copy of it. In the work table, Sno 1 is opening, 2 is dated detail, 3
    ''' is closing and 4 is grand total; the second pass renumbers these rows for display.
    ''' </summary>
    Private Sub CmdView_Click(sender As System.Object, e As System.EventArgs) Handles CmdView.Click
        ' CN is used only to read the final result. The work table is built through
        ' conset.TranCon, so the table has to be visible to this separate connection, which is
        ' built from conset.TranStr.
        Dim CN As SqlConnection
        Dim RPt As DataSet
        Dim da As SqlDataAdapter
        Dim InsSql As String = ""
        ' inctmp holds the incentive account code, and tCnt below holds the driver bata code. In
        ' profit and loss mode, ledger rows whose cuscode matches either code are left out, and
        ' those amounts come from the DriverBata and IncentiveAmt columns of travelsbill instead.
        Dim inctmp As Double
        Dim cnt As Integer
        Dim K As Integer
        Dim tCnt As Double = 0
        Dim VehicleType As String = ""
        ' DefineCondition holds a travelsbill column name, Hrs or KM. It is spliced into the SQL
        ' both as the summed column and as part of the output column names, for example KM and
        ' PerKM.
        Dim DefineCondition As String

        CN = New SqlConnection
        CN.ConnectionString = conset.TranStr

        VehicleType = conset.SKPARAMCONTROL("DRIVERBATACODE", "ParamLong")
        ' Val reads the leading digits of the text and gives 0 for empty or non-numeric text, and
        ' the comparison with False is a comparison with 0. A missing, zero or text-only code
        ' therefore shows the message and stops before any SQL runs. For example, "" gives 0 and
        ' stops, while "1205" goes on with 1205.
        If Val(VehicleType) = False Then
            conset.MsgMessage = "Please Fill ParamControl Set DRIVERBATACODE Account Code"
            conset.MsgTitle = "J.Doe"
            conset.MsgShow = "1"
            FrmMsgBox.ShowDialog()
            Exit Sub
        End If
        ' tCnt keeps the numeric code. VehicleType is then reused as scratch text for the next
        ' parameter.
        tCnt = Val(VehicleType)

        inctmp = 0
        VehicleType = ""
        VehicleType = conset.SKPARAMCONTROL("DRIVERINCENTIVECODE", "ParamLong")
        ' Both codes are required even for the fuel and Hrs/KM reports, because these checks run
        ' before any option button is examined.
        If Val(VehicleType) = False Then
            conset.MsgMessage = "Please Fill ParamControl Set DRIVERINCENTIVE Account Code"
            conset.MsgTitle = "J.Doe"
            conset.MsgShow = "1"
            FrmMsgBox.ShowDialog()
            Exit Sub
        End If
        inctmp = Val(VehicleType)
        ' The fuel options are tested before Hrs/KM and take priority. PetrolOilConsumption
        ' produces its own output, so this handler returns at once and the grid code below is
        ' skipped.
        If RadioPetrol.Checked = True Or RadioDiesel.Checked = True Or RadioGas.Checked = True Then
            Call PetrolOilConsumption()
            Exit Sub
        End If
        If RadioHrs.Checked = True Or RadioKM.Checked = True Then

            ' Whichever column is chosen, the work table stores its sum in a column called Hrs.
            ' The second pass can therefore read Hrs in both modes and only renames it on output.
            If RadioHrs.Checked = True Then
                DefineCondition = "Hrs"
            Else
                DefineCondition = "KM"
            End If

            ' This is the first block of the Hrs/KM union: one Sno 2 row per vehicle and date,
            ' with income net of discount. SELECT INTO on the first SELECT of a UNION ALL creates
            ' the table from the whole union, so column names and types come from this block and
            ' every later block must keep the same column order. The vehicle name is a Top 1
            ' lookup in the main database's subproduct table, and rows flagged de = 'Y' are
            ' excluded throughout.
            InsSql = "select 2 Sno,RDate,(select Top 1 SubProName from " & conset.MAINDB & ".Dbo.subproduct where subcode=d.subcode) VehicleNo,'BILLING' AcName," _
                       & "sum(isnull(TotalAmt,0)-isnull(Discount,0)) InCome," _
                       & "sum(isnull(" & DefineCondition & ",0)) Hrs,subcode into SKVehProLoss" & conset.Node_Id _
                       & " from travelsbill d where isnull(de,'')<>'Y' " _
                       & " and Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            ' The code is the text after the first backtick. For example, "Car`17" gives InStr 4,
            ' so Mid starts at 5, returns "17", and the filter becomes subcode = 17. Without a
            ' backtick, InStr is 0 and Mid starts at 1, so the whole text is used; text such as
            ' "All" gives Val 0 and no filter.
            If Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) > 0 Then
                InsSql = InsSql & " and D.Subcode =" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) & " "
            End If

            ' The product filter keeps only vehicles whose subproduct row has that Procode. It is
            ' joined with AND to the vehicle filter, so both can narrow the result at once.
            If Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) > 0 Then
                InsSql = InsSql & " and D.Subcode in(select subcode from " & conset.MAINDB & ".Dbo.SubProduct where " _
                       & "Procode=" & Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) & ") "
            End If

            ' Category is compared as text, so the test is for a non-empty value rather than Val >
            ' 0. Single quotes are doubled so that a category name containing an apostrophe stays
            ' inside the SQL literal.
            If Not Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)) = "" Then
                InsSql = InsSql & " and D.Subcode in(select subcode from " & conset.MAINDB & ".Dbo.SubProduct where Procode in(select Procode from  " _
                       & "" & conset.MAINDB & ".Dbo.Product where category='" & Replace(Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)), "'", "''") & "')) "
            End If
            ' Grouping by date and vehicle gives the daily rows. The opening and closing blocks
            ' group by vehicle only, so each vehicle gets at most one row of each.
            InsSql = InsSql & " group by Rdate,subcode "
            ' The opening block (Sno 1) takes everything dated strictly before the from-date. It
            ' never overlaps the daily range, which BETWEEN makes inclusive at both ends. Its
            ' RDate is NULL, so it sorts ahead of the dated rows.
            If ChkOpening.Checked = True Then
                InsSql = InsSql & " union all "
                InsSql = InsSql & " select 1 Sno,Null RDate,(select Top 1 SubProName from " & conset.MAINDB & ".Dbo.subproduct where subcode=d.subcode) VehicleNo,'OPENING' AcName," _
                        & "sum(isnull(TotalAmt,0)-isnull(Discount,0)) InCome," _
                        & "sum(isnull(" & DefineCondition & ",0)) Hrs,subcode from travelsbill d where isnull(de,'')<>'Y' " _
                        & " and Rdate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "'  "
                If Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) > 0 Then
                    InsSql = InsSql & " and D.Subcode =" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) & " "
                End If

                If Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) > 0 Then
                    InsSql = InsSql & " and D.Subcode in(select subcode from " & conset.MAINDB & ".Dbo.SubProduct where " _
                       & "Procode=" & Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) & ") "
                End If

                If Not Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)) = "" Then
                    InsSql = InsSql & " and D.Subcode in(select subcode from " & conset.MAINDB & ".Dbo.SubProduct where Procode in(select Procode from  " _
                           & "" & conset.MAINDB & ".Dbo.Product where category='" & Replace(Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)), "'", "''") & "')) "
                End If
                InsSql = InsSql & " group by Subcode "
            End If

            InsSql = InsSql & " union all "
            ' The closing block is Sno 3. With the opening option on, its range is everything up
            ' to and including the to-date, so closing equals opening plus period; without the
            ' option it covers the period alone. For example, an opening of 4000 and a period of
            ' 6000 give a closing of 10000 with the option and 6000 without.
            InsSql = InsSql & " select 3 Sno,Null RDate,(select Top 1 SubProName from " & conset.MAINDB & ".Dbo.subproduct where subcode=d.subcode) VehicleNo,'CLOSING' AcName," _
                     & "sum(isnull(TotalAmt,0)-isnull(Discount,0)) InCome," _
                     & "sum(isnull(" & DefineCondition & ",0)) Hrs,subcode from travelsbill d where isnull(de,'')<>'Y' " _
                     & " and Rdate " & IIf(ChkOpening.Checked = True, " <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ", " between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ")
            If Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) > 0 Then
                InsSql = InsSql & " and D.Subcode =" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) & " "
            End If

            If Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) > 0 Then
                InsSql = InsSql & " and D.Subcode in(select subcode from " & conset.MAINDB & ".Dbo.SubProduct where " _
                       & "Procode=" & Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) & ") "
            End If

            If Not Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)) = "" Then
                InsSql = InsSql & " and D.Subcode in(select subcode from " & conset.MAINDB & ".Dbo.SubProduct where Procode in(select Procode from  " _
                       & "" & conset.MAINDB & ".Dbo.Product where category='" & Replace(Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)), "'", "''") & "')) "
            End If
            InsSql = InsSql & " group by Subcode "

            InsSql = InsSql & " union all "
            ' The grand total (Sno 4) has no GROUP BY, so it aggregates every filtered vehicle
            ' into one row with a NULL vehicle and subcode. Its date range follows the same rule
            ' as the closing rows.
            InsSql = InsSql & " select 4 Sno,Null RDate,Null VehicleNo,'GRAND TOTAL' AcName," _
                     & "sum(isnull(TotalAmt,0)-isnull(Discount,0)) InCome," _
                     & "sum(isnull(" & DefineCondition & ",0)) Hrs,Null subcode from travelsbill d where isnull(de,'')<>'Y' " _
                       & " and Rdate " & IIf(ChkOpening.Checked = True, " <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ", " between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ")
            If Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) > 0 Then
                InsSql = InsSql & " and D.Subcode =" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) & " "
            End If

            If Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) > 0 Then
                InsSql = InsSql & " and D.Subcode in(select subcode from " & conset.MAINDB & ".Dbo.SubProduct where " _
                       & "Procode=" & Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) & ") "
            End If

            If Not Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)) = "" Then
                InsSql = InsSql & " and D.Subcode in(select subcode from " & conset.MAINDB & ".Dbo.SubProduct where Procode in(select Procode from  " _
                       & "" & conset.MAINDB & ".Dbo.Product where category='" & Replace(Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)), "'", "''") & "')) "
            End If
            ' A table keeps no row order, so this ORDER BY does not carry over into the work
            ' table; the second query sorts again.
            InsSql = InsSql & " order by subcode,Sno,RDate "

            ' SELECT INTO fails if its target table already exists, so the table name is handed to
            ' SKCLEAR before SKCREATE runs the statement on TranCon. The Node_Id suffix keeps the
            ' work tables of different node ids apart.
            Call conset.SKCLEAR("SKVehProLoss" & conset.Node_Id, conset.TranCon)
            Call conset.SKCREATE(InsSql, conset.TranCon)

            ' The second pass produces output Sno values 0 (vehicle header), 1 (opening), 2
            ' (daily), 3 (current period), 4 (closing) and 5 (grand total). Work-table Sno 3
            ' becomes 4 and Sno 4 becomes 5 here, and the grid colours key off these new numbers.
            InsSql = "select 1 Sno,CONVERT(VARCHAR(10), RDATE, 103) TranDate,Rdate,AcName,"
            InsSql = InsSql & "isnull(sum(InCome),0) "
            ' The rate is income divided by quantity, with the divisor replaced by 1 when the
            ' quantity is 0 so the division cannot fail. For example, 1500 over 12 hours gives
            ' 125.00, and 1500 over 0 gives 1500.00. The result is cast to Decimal(15,2).
            InsSql = InsSql & "InCome,isnull(sum(Hrs),0) " & DefineCondition & ",cast(isnull(sum(InCome),0)/(case when isnull(sum(Hrs),0)=0 then 1 else isnull(sum(Hrs),0) End) as Decimal(15,2)) Per" & DefineCondition & ", SubCode "
            InsSql = InsSql & "from SKVehProLoss" & Trim(conset.Node_Id) & " where sno=1 group by sno,RDate,VehicleNo,AcName,SubCode "
            InsSql = InsSql & " union all "
            ' Daily rows are copied as stored, except rows where both income and quantity are zero
            ' or null. The rate is worked out for each row separately.
            InsSql = InsSql & " select 2 Sno,CONVERT(VARCHAR(10), RDATE, 103) TranDate,RDate,AcName,InCome,Hrs " & DefineCondition & ",cast(isnull(InCome,0)/(case when isnull(Hrs,0)=0 then 1 else isnull(Hrs,0) End) as Decimal(15,2)) Per" & DefineCondition & ",SubCode from SKVehProLoss" & Trim(conset.Node_Id) & " " _
                & "where sno=2 and (isnull(income,0)<>0 or isnull(hrs,0)<>0)"
            InsSql = InsSql & " union all "
            ' CURRENT PERIOD sums the daily Sno 2 rows for each vehicle, so it covers the period
            ' only, whether or not the opening option is on. Its rate comes from the summed
            ' figures, not from an average of daily rates. For example, 1000 over 10 and 2000 over
            ' 40 give 3000 over 50, which is 60.00, not 75.00.
            InsSql = InsSql & " select 3 Sno,Null TranDate,Null Rdate,'CURRENT PERIOD' AcName,isnull(sum(InCome),0) InCome,isnull(sum(Hrs),0) " & DefineCondition & ",cast(isnull(sum(InCome),0)/(case when isnull(sum(Hrs),0)=0 then 1 else isnull(sum(Hrs),0) End) as Decimal(15,2)) Per" & DefineCondition & ",SubCode "
            InsSql = InsSql & "from SKVehProLoss" & Trim(conset.Node_Id) & " where sno=2 group by SubCode "

            InsSql = InsSql & " union all "
            InsSql = InsSql & " select 4 Sno,CONVERT(VARCHAR(10), RDATE, 103) TranDate,Rdate,AcName,isnull(sum(InCome),0) "
            InsSql = InsSql & "InCome,isnull(sum(Hrs),0) " & DefineCondition & ",cast(isnull(sum(InCome),0)/(case when isnull(sum(Hrs),0)=0 then 1 else isnull(sum(Hrs),0) End) as Decimal(15,2)) Per" & DefineCondition & ",SubCode "
            ' The closing rows keep their NULL date; grouping by vehicle and account name leaves
            ' one row per vehicle, and its rate is computed the same way.
            InsSql = InsSql & "from SKVehProLoss" & Trim(conset.Node_Id) & " where sno=3 group by sno,RDate,VehicleNo,AcName,SubCode "

            InsSql = InsSql & " union all "
            ' The grand total gets SubCode 9999999999, so sorting by SubCode places it after every
            ' vehicle block with a smaller code. AcName stays 'GRAND TOTAL' from the work table.
            InsSql = InsSql & " select 5 Sno,Null TranDate,Null Rdate,AcName,isnull(sum(InCome),0) InCome,isnull(sum(Hrs),0) " & DefineCondition & ",cast(isnull(sum(InCome),0)/(case when isnull(sum(Hrs),0)=0 then 1 else isnull(sum(Hrs),0) End) as Decimal(15,2)) Per" & DefineCondition & ",9999999999 SubCode "
            InsSql = InsSql & "from SKVehProLoss" & Trim(conset.Node_Id) & " where sno=4 group by AcName "

            InsSql = InsSql & " union all "
            ' The header rows are Sno 0: one per vehicle, with the vehicle name in AcName and
            ' every figure NULL. DISTINCT collapses the many work rows into one, and Sno 4 is
            ' excluded because the grand-total row has no vehicle. Sorting by SubCode, Sno and
            ' RDate then gives, for each vehicle: header, opening, daily rows by date, period
            ' total and closing.
            InsSql = InsSql & " select distinct 0 Sno,Null TranDate,Null RDate,VehicleNo AcName,Null InCome,Null " & DefineCondition & ",Null Per" & DefineCondition & ",SubCode "
            InsSql = InsSql & "from SKVehProLoss" & Trim(conset.Node_Id) & "  WHERE ISNULL(SNO,0) NOT IN(4) "
            InsSql = InsSql & " order by SubCode,Sno,RDate "
        Else
            ' The profit and loss union starts with ledger rows from vehicleexpenses, one Sno 2
            ' row per vehicle, date and account. RecIss 'R' amounts go to InCome and 'I' amounts
            ' go to Expenses. The account name comes from the customer table and is empty when no
            ' match exists. With ChkRemarks on, a non-empty remark is appended in brackets after
            ' the name.
            InsSql = "select 2 Sno,RDate,(select Top 1 SubProName from " & conset.MAINDB & ".Dbo.subproduct where subcode=d.subcode) VehicleNo,"
            InsSql = InsSql & "isnull((select Top 1 CusName from " & conset.MAINDB & ".Dbo.customer where cuscode=d.cuscode),'') " & _
                              IIf(ChkRemarks.Checked = True, " + (case when isnull(Remarks,'')<>'' then ' (' + isnull(Remarks,'')+')' else '' end) ", "") _
                            & " AcName,sum(case when RecIss='R' then amount else 0 End) InCome," _
                            & "sum(case when RecIss='I' then amount else 0 End) Expenses,SubCode into SKVehProLoss" & Trim(conset.Node_Id) _
                            & " from vehicleexpenses d where isnull(de,'')<>'Y' and Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            If Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) > 0 Then
                InsSql = InsSql & " and D.Subcode =" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) & " "
            End If

            If Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) > 0 Then
                InsSql = InsSql & " and D.Subcode in(select subcode from " & conset.MAINDB & ".Dbo.SubProduct where " _
                       & "Procode=" & Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) & ") "
            End If

            If Not Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)) = "" Then
                InsSql = InsSql & " and D.Subcode in(select subcode from " & conset.MAINDB & ".Dbo.SubProduct where Procode in(select Procode from  " _
                       & "" & conset.MAINDB & ".Dbo.Product where category='" & Replace(Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)), "'", "''") & "')) "
            End If
            ' This drops ledger rows for the two parameter codes. isnull maps a missing cuscode to
            ' 0, and the checks above never let either code be 0, so rows without a cuscode stay
            ' in.
            InsSql = InsSql & " and isnull(d.cuscode,0) not in(" & tCnt & "," & inctmp & ") "
            ' When the remark is part of AcName it must also be grouped. One account on one day
            ' then splits into a separate row for each distinct remark.
            If ChkRemarks.Checked = True Then
                InsSql = InsSql & " group by isnull(Remarks,''),subcode,RDate,cuscode "
            Else
                InsSql = InsSql & " group by subcode,RDate,cuscode "
            End If



            InsSql = InsSql & " union all "
            ' BILLING rows take the gross TotalAmt as income. Unlike the Hrs/KM report, the
            ' discount is not subtracted here; it appears as its own DISCOUNT expense row, which
            ' gives the same net figure.
            InsSql = InsSql & " select 2 Sno,RDate,(select Top 1 SubProName from " & conset.MAINDB & ".Dbo.subproduct where subcode=d.subcode) VehicleNo,'BILLING' AcName," _
                       & "sum(isnull(TotalAmt,0)) InCome,0 Expenses,subcode from travelsbill d where isnull(de,'')<>'Y' " _
                       & " and Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            If Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) > 0 Then
                InsSql = InsSql & " and D.Subcode =" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) & " "
            End If

            If Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) > 0 Then
                InsSql = InsSql & " and D.Subcode in(select subcode from " & conset.MAINDB & ".Dbo.SubProduct where " _
                       & "Procode=" & Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) & ") "
            End If

            If Not Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)) = "" Then
                InsSql = InsSql & " and D.Subcode in(select subcode from " & conset.MAINDB & ".Dbo.SubProduct where Procode in(select Procode from  " _
                       & "" & conset.MAINDB & ".Dbo.Product where category='" & Replace(Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)), "'", "''") & "')) "
            End If
            InsSql = InsSql & " group by Rdate,subcode "

            InsSql = InsSql & " union all "
            ' The discount, driver bata and incentive blocks each add a Sno 2 row per vehicle and
            ' date, with income 0 and the bill column summed as the expense. All three apply the
            ' same filters as the billing block.
            InsSql = InsSql & " select 2 Sno,RDate,(select Top 1 SubProName from " & conset.MAINDB & ".Dbo.subproduct where subcode=d.subcode) VehicleNo,'DISCOUNT' AcName," _
                       & "0 InCome,sum(isnull(Discount,0)) Expenses,subcode from travelsbill d where isnull(de,'')<>'Y' " _
                       & " and Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            If Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) > 0 Then
                InsSql = InsSql & " and D.Subcode =" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) & " "
            End If

            If Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) > 0 Then
                InsSql = InsSql & " and D.Subcode in(select subcode from " & conset.MAINDB & ".Dbo.SubProduct where " _
                       & "Procode=" & Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) & ") "
            End If

            If Not Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)) = "" Then
                InsSql = InsSql & " and D.Subcode in(select subcode from " & conset.MAINDB & ".Dbo.SubProduct where Procode in(select Procode from  " _
                       & "" & conset.MAINDB & ".Dbo.Product where category='" & Replace(Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)), "'", "''") & "')) "
            End If
            InsSql = InsSql & " group by Rdate,subcode "

            InsSql = InsSql & " union all "
            InsSql = InsSql & " select 2 Sno,RDate,(select Top 1 SubProName from " & conset.MAINDB & ".Dbo.subproduct where subcode=d.subcode) VehicleNo,'DRIVER BATA' AcName," _
                       & "0 InCome,sum(isnull(DriverBata,0)) Expenses,subcode from travelsbill d where isnull(de,'')<>'Y' " _
                       & " and Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            If Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) > 0 Then
                InsSql = InsSql & " and D.Subcode =" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) & " "
            End If

            If Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) > 0 Then
                InsSql = InsSql & " and D.Subcode in(select subcode from " & conset.MAINDB & ".Dbo.SubProduct where " _
                       & "Procode=" & Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) & ") "
            End If

            If Not Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)) = "" Then
                InsSql = InsSql & " and D.Subcode in(select subcode from " & conset.MAINDB & ".Dbo.SubProduct where Procode in(select Procode from  " _
                       & "" & conset.MAINDB & ".Dbo.Product where category='" & Replace(Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)), "'", "''") & "')) "
            End If
            InsSql = InsSql & " group by Rdate,subcode "

            InsSql = InsSql & " union all "
            ' The incentive taken from travelsbill replaces the ledger rows excluded under the
            ' incentive code.
            InsSql = InsSql & " select 2 Sno,RDate,(select Top 1 SubProName from " & conset.MAINDB & ".Dbo.subproduct where subcode=d.subcode) VehicleNo,'DRIVER INCENTIVE' AcName," _
                       & "0 InCome,sum(isnull(IncentiveAmt,0)) Expenses,subcode from travelsbill d where isnull(de,'')<>'Y' " _
                       & " and Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            If Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) > 0 Then
                InsSql = InsSql & " and D.Subcode =" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) & " "
            End If

            If Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) > 0 Then
                InsSql = InsSql & " and D.Subcode in(select subcode from " & conset.MAINDB & ".Dbo.SubProduct where " _
                       & "Procode=" & Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) & ") "
            End If

            If Not Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)) = "" Then
                InsSql = InsSql & " and D.Subcode in(select subcode from " & conset.MAINDB & ".Dbo.SubProduct where Procode in(select Procode from  " _
                       & "" & conset.MAINDB & ".Dbo.Product where category='" & Replace(Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)), "'", "''") & "')) "
            End If
            InsSql = InsSql & " group by Rdate,subcode "

            ' The ledger opening nets receipts against issues before the from-date and puts the
            ' result on one side only. A positive net goes to InCome and a negative net is flipped
            ' into Expenses. For example, R 5000 and I 7000 give a net of -2000, so InCome is 0
            ' and Expenses is 2000.
            If ChkOpening.Checked = True Then
                InsSql = InsSql & " union all "
                InsSql = InsSql & " select 1 Sno,Null RDate,(select Top 1 SubProName from " & conset.MAINDB & ".Dbo.subproduct where subcode=d.subcode) VehicleNo," _
                        & "'OPENING' AcName,(case when sum(case when RecIss='R' then amount else -Amount End)>=0 then sum(case when RecIss='R' then amount else -Amount End) else 0 end) InCome," _
                        & "(case when sum(case when RecIss='R' then amount else -Amount End)<0 then sum(case when RecIss='R' then amount else -Amount End)*-1 else 0 end) Expenses,SubCode " _
                        & "from vehicleexpenses d where isnull(de,'')<>'Y' and " _
                        & "Rdate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' "
                If Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) > 0 Then
                    InsSql = InsSql & " and D.Subcode =" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) & " "
                End If
                If Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) > 0 Then
                    InsSql = InsSql & " and D.Subcode in(select subcode from " & conset.MAINDB & ".Dbo.SubProduct where " _
                           & "Procode=" & Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) & ") "
                End If
                If Not Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)) = "" Then
                    InsSql = InsSql & " and D.Subcode in(select subcode from " & conset.MAINDB & ".Dbo.SubProduct where Procode in(select Procode from  " _
                           & "" & conset.MAINDB & ".Dbo.Product where category='" & Replace(Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)), "'", "''") & "')) "
                End If
                ' The same code exclusion as the daily ledger rows keeps the opening consistent
                ' with the detail.
                InsSql = InsSql & " and isnull(d.cuscode,0) not in(" & tCnt & "," & inctmp & ") "
                InsSql = InsSql & " group by subcode "


                InsSql = InsSql & " union all "
                ' The bill-side opening pieces (billing, discount, bata and incentive) each add a
                ' separate Sno 1 row per vehicle labelled OPENING. The second pass adds them to
                ' the ledger opening to make one line.
                InsSql = InsSql & " select 1 Sno,Null RDate,(select Top 1 SubProName from " & conset.MAINDB & ".Dbo.subproduct where subcode=d.subcode) VehicleNo,'OPENING' AcName," _
                           & "sum(isnull(TotalAmt,0)) InCome,0 Expenses,subcode from travelsbill d where isnull(de,'')<>'Y' " _
                           & " and Rdate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "'  "
                If Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) > 0 Then
                    InsSql = InsSql & " and D.Subcode =" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) & " "
                End If

                If Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) > 0 Then
                    InsSql = InsSql & " and D.Subcode in(select subcode from " & conset.MAINDB & ".Dbo.SubProduct where " _
                       & "Procode=" & Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) & ") "
                End If

                If Not Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)) = "" Then
                    InsSql = InsSql & " and D.Subcode in(select subcode from " & conset.MAINDB & ".Dbo.SubProduct where Procode in(select Procode from  " _
                           & "" & conset.MAINDB & ".Dbo.Product where category='" & Replace(Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)), "'", "''") & "')) "
                End If
                InsSql = InsSql & " group by Subcode "

                InsSql = InsSql & " union all "
                InsSql = InsSql & " select 1 Sno,Null RDate,(select Top 1 SubProName from " & conset.MAINDB & ".Dbo.subproduct where subcode=d.subcode) VehicleNo,'OPENING' AcName," _
                       & "0 InCome,sum(isnull(Discount,0)) Expenses,subcode from travelsbill d where isnull(de,'')<>'Y' " _
                       & " and Rdate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "'  "
                If Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) > 0 Then
                    InsSql = InsSql & " and D.Subcode =" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) & " "
                End If

                If Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) > 0 Then
                    InsSql = InsSql & " and D.Subcode in(select subcode from " & conset.MAINDB & ".Dbo.SubProduct where " _
                       & "Procode=" & Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) & ") "
                End If

                If Not Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)) = "" Then
                    InsSql = InsSql & " and D.Subcode in(select subcode from " & conset.MAINDB & ".Dbo.SubProduct where Procode in(select Procode from  " _
                           & "" & conset.MAINDB & ".Dbo.Product where category='" & Replace(Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)), "'", "''") & "')) "
                End If
                InsSql = InsSql & " group by Subcode "

                InsSql = InsSql & " union all "
                InsSql = InsSql & " select 1 Sno,Null RDate,(select Top 1 SubProName from " & conset.MAINDB & ".Dbo.subproduct where subcode=d.subcode) VehicleNo,'OPENING' AcName," _
                       & "0 InCome,sum(isnull(DriverBata,0)) Expenses,subcode from travelsbill d where isnull(de,'')<>'Y' " _
                       & " and Rdate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "'  "
                If Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) > 0 Then
                    InsSql = InsSql & " and D.Subcode =" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) & " "
                End If

                If Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) > 0 Then
                    InsSql = InsSql & " and D.Subcode in(select subcode from " & conset.MAINDB & ".Dbo.SubProduct where " _
                       & "Procode=" & Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) & ") "
                End If

                If Not Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)) = "" Then
                    InsSql = InsSql & " and D.Subcode in(select subcode from " & conset.MAINDB & ".Dbo.SubProduct where Procode in(select Procode from  " _
                           & "" & conset.MAINDB & ".Dbo.Product where category='" & Replace(Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)), "'", "''") & "')) "
                End If
                InsSql = InsSql & " group by Subcode "

                InsSql = InsSql & " union all "
                InsSql = InsSql & " select 1 Sno,Null RDate,(select Top 1 SubProName from " & conset.MAINDB & ".Dbo.subproduct where subcode=d.subcode) VehicleNo,'OPENING' AcName," _
                       & "0 InCome,sum(isnull(IncentiveAmt,0)) Expenses,subcode from travelsbill d where isnull(de,'')<>'Y' " _
                       & " and Rdate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "'  "
                If Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) > 0 Then
                    InsSql = InsSql & " and D.Subcode =" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) & " "
                End If

                If Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) > 0 Then
                    InsSql = InsSql & " and D.Subcode in(select subcode from " & conset.MAINDB & ".Dbo.SubProduct where " _
                       & "Procode=" & Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) & ") "
                End If

                If Not Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)) = "" Then
                    InsSql = InsSql & " and D.Subcode in(select subcode from " & conset.MAINDB & ".Dbo.SubProduct where Procode in(select Procode from  " _
                           & "" & conset.MAINDB & ".Dbo.Product where category='" & Replace(Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)), "'", "''") & "')) "
                End If
                InsSql = InsSql & " group by Subcode "
            End If

            InsSql = InsSql & " union all "
            ' The closing ledger piece is netted the same way as the opening and uses the
            ' cumulative or period range described for the Hrs/KM closing.
            InsSql = InsSql & " select 3 Sno,Null RDate,(select Top 1 SubProName from " & conset.MAINDB & ".Dbo.subproduct where subcode=d.subcode) VehicleNo," _
                      & "'CLOSING' AcName,(case when sum(case when RecIss='R' then amount else -Amount End)>=0 then sum(case when RecIss='R' then amount else -Amount End) else 0 end) InCome," _
                      & "(case when sum(case when RecIss='R' then amount else -Amount End)<0 then sum(case when RecIss='R' then amount else -Amount End)*-1 else 0 end) Expenses,SubCode " _
                      & "from vehicleexpenses d where isnull(de,'')<>'Y' and RDate" _
                       & IIf(ChkOpening.Checked = True, " <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ", " between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ")
            If Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) > 0 Then
                InsSql = InsSql & " and D.Subcode =" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) & " "
            End If

            If Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) > 0 Then
                InsSql = InsSql & " and D.Subcode in(select subcode from " & conset.MAINDB & ".Dbo.SubProduct where " _
                       & "Procode=" & Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) & ") "
            End If

            If Not Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)) = "" Then
                InsSql = InsSql & " and D.Subcode in(select subcode from " & conset.MAINDB & ".Dbo.SubProduct where Procode in(select Procode from  " _
                       & "" & conset.MAINDB & ".Dbo.Product where category='" & Replace(Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)), "'", "''") & "')) "
            End If
            ' The excluded codes are applied to the closing ledger rows and the grand-total ledger
            ' rows as well, so every section leaves out the same entries.
            InsSql = InsSql & " and isnull(d.cuscode,0) not in(" & tCnt & "," & inctmp & ") "
            InsSql = InsSql & " group by subcode "

            InsSql = InsSql & " union all "
            ' The closing bill pieces mirror the opening ones: gross billing as income, and
            ' discount, bata and incentive as expenses, one row each per vehicle.
            InsSql = InsSql & " select 3 Sno,Null RDate,(select Top 1 SubProName from " & conset.MAINDB & ".Dbo.subproduct where subcode=d.subcode) VehicleNo," _
                      & "'CLOSING' AcName,sum(isnull(TotalAmt,0)) InCome,0 Expenses,subcode from travelsbill d where isnull(de,'')<>'Y' " _
                      & " and Rdate " & IIf(ChkOpening.Checked = True, " <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ", " between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ")
            If Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) > 0 Then
                InsSql = InsSql & " and D.Subcode =" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) & " "
            End If

            If Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) > 0 Then
                InsSql = InsSql & " and D.Subcode in(select subcode from " & conset.MAINDB & ".Dbo.SubProduct where " _
                       & "Procode=" & Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) & ") "
            End If

            If Not Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)) = "" Then
                InsSql = InsSql & " and D.Subcode in(select subcode from " & conset.MAINDB & ".Dbo.SubProduct where Procode in(select Procode from  " _
                       & "" & conset.MAINDB & ".Dbo.Product where category='" & Replace(Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)), "'", "''") & "')) "
            End If
            InsSql = InsSql & " group by Subcode "

            InsSql = InsSql & " union all "
            InsSql = InsSql & " select 3 Sno,Null RDate,(select Top 1 SubProName from " & conset.MAINDB & ".Dbo.subproduct where subcode=d.subcode) VehicleNo,'CLOSING' AcName," _
                      & "0 InCome,sum(isnull(Discount,0)) Expenses,subcode from travelsbill d where isnull(de,'')<>'Y' " _
                      & " and Rdate " & IIf(ChkOpening.Checked = True, " <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ", " between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ")
            If Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) > 0 Then
                InsSql = InsSql & " and D.Subcode =" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) & " "
            End If

            If Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) > 0 Then
                InsSql = InsSql & " and D.Subcode in(select subcode from " & conset.MAINDB & ".Dbo.SubProduct where " _
                       & "Procode=" & Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) & ") "
            End If

            If Not Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)) = "" Then
                InsSql = InsSql & " and D.Subcode in(select subcode from " & conset.MAINDB & ".Dbo.SubProduct where Procode in(select Procode from  " _
                       & "" & conset.MAINDB & ".Dbo.Product where category='" & Replace(Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)), "'", "''") & "')) "
            End If
            InsSql = InsSql & " group by Subcode "

            InsSql = InsSql & " union all "
            InsSql = InsSql & " select 3 Sno,Null RDate,(select Top 1 SubProName from " & conset.MAINDB & ".Dbo.subproduct where subcode=d.subcode) VehicleNo,'CLOSING' AcName," _
                      & "0 InCome,sum(isnull(DriverBata,0)) Expenses,subcode from travelsbill d where isnull(de,'')<>'Y' " _
                      & " and Rdate " & IIf(ChkOpening.Checked = True, " <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ", " between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ")
            If Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) > 0 Then
                InsSql = InsSql & " and D.Subcode =" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) & " "
            End If

            If Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) > 0 Then
                InsSql = InsSql & " and D.Subcode in(select subcode from " & conset.MAINDB & ".Dbo.SubProduct where " _
                       & "Procode=" & Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) & ") "
            End If

            If Not Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)) = "" Then
                InsSql = InsSql & " and D.Subcode in(select subcode from " & conset.MAINDB & ".Dbo.SubProduct where Procode in(select Procode from  " _
                       & "" & conset.MAINDB & ".Dbo.Product where category='" & Replace(Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)), "'", "''") & "')) "
            End If
            InsSql = InsSql & " group by Subcode "

            InsSql = InsSql & " union all "
            InsSql = InsSql & " select 3 Sno,Null RDate,(select Top 1 SubProName from " & conset.MAINDB & ".Dbo.subproduct where subcode=d.subcode) VehicleNo,'CLOSING' AcName," _
                      & "0 InCome,sum(isnull(IncentiveAmt,0)) Expenses,subcode from travelsbill d where isnull(de,'')<>'Y' " _
                      & " and Rdate " & IIf(ChkOpening.Checked = True, " <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ", " between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ")
            If Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) > 0 Then
                InsSql = InsSql & " and D.Subcode =" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) & " "
            End If

            If Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) > 0 Then
                InsSql = InsSql & " and D.Subcode in(select subcode from " & conset.MAINDB & ".Dbo.SubProduct where " _
                       & "Procode=" & Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) & ") "
            End If

            If Not Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)) = "" Then
                InsSql = InsSql & " and D.Subcode in(select subcode from " & conset.MAINDB & ".Dbo.SubProduct where Procode in(select Procode from  " _
                       & "" & conset.MAINDB & ".Dbo.Product where category='" & Replace(Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)), "'", "''") & "')) "
            End If
            InsSql = InsSql & " group by Subcode "

            InsSql = InsSql & " union all "
            ' The grand-total ledger piece nets receipts and issues across all filtered vehicles
            ' in one step before the bill pieces are added. It has no GROUP BY, so it returns a
            ' single row with a NULL subcode.
            InsSql = InsSql & " select 4 Sno,Null RDate,Null VehicleNo,'GRAND TOTAL' AcName," _
                      & "(case when sum(case when RecIss='R' then amount else -Amount End)>=0 then sum(case when RecIss='R' then amount else -Amount End) else 0 end) InCome," _
                      & "(case when sum(case when RecIss='R' then amount else -Amount End)<0 then sum(case when RecIss='R' then amount else -Amount End)*-1 else 0 end) Expenses,Null SubCode " _
                      & "from vehicleexpenses d where isnull(de,'')<>'Y' and Rdate " _
                       & IIf(ChkOpening.Checked = True, " <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ", " between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ")
            If Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) > 0 Then
                InsSql = InsSql & " and D.Subcode =" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) & " "
            End If

            If Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) > 0 Then
                InsSql = InsSql & " and D.Subcode in(select subcode from " & conset.MAINDB & ".Dbo.SubProduct where " _
                       & "Procode=" & Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) & ") "
            End If

            If Not Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)) = "" Then
                InsSql = InsSql & " and D.Subcode in(select subcode from " & conset.MAINDB & ".Dbo.SubProduct where Procode in(select Procode from  " _
                       & "" & conset.MAINDB & ".Dbo.Product where category='" & Replace(Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)), "'", "''") & "')) "
            End If
            InsSql = InsSql & " and isnull(d.cuscode,0) not in(" & tCnt & "," & inctmp & ") "
            InsSql = InsSql & " union all "
            ' Each grand-total bill piece is also one ungrouped row. The second pass adds these
            ' rows to the ledger row because they share the AcName 'GRAND TOTAL'.
            InsSql = InsSql & " select 4 Sno,Null RDate,Null VehicleNo,'GRAND TOTAL' AcName," _
                     & "sum(isnull(TotalAmt,0)) InCome,0 Expenses,Null subcode from travelsbill d where isnull(de,'')<>'Y' " _
                      & " and Rdate " & IIf(ChkOpening.Checked = True, " <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ", " between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ")
            If Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) > 0 Then
                InsSql = InsSql & " and D.Subcode =" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) & " "
            End If

            If Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) > 0 Then
                InsSql = InsSql & " and D.Subcode in(select subcode from " & conset.MAINDB & ".Dbo.SubProduct where " _
                       & "Procode=" & Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) & ") "
            End If

            If Not Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)) = "" Then
                InsSql = InsSql & " and D.Subcode in(select subcode from " & conset.MAINDB & ".Dbo.SubProduct where Procode in(select Procode from  " _
                       & "" & conset.MAINDB & ".Dbo.Product where category='" & Replace(Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)), "'", "''") & "')) "
            End If

            InsSql = InsSql & " union all "
            InsSql = InsSql & " select 4 Sno,Null RDate,Null VehicleNo,'GRAND TOTAL' AcName," _
                   & "0 InCome,sum(isnull(Discount,0)) Expenses,Null subcode from travelsbill d where isnull(de,'')<>'Y' " _
                    & " and Rdate " & IIf(ChkOpening.Checked = True, " <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ", " between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ")
            If Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) > 0 Then
                InsSql = InsSql & " and D.Subcode =" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) & " "
            End If

            If Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) > 0 Then
                InsSql = InsSql & " and D.Subcode in(select subcode from " & conset.MAINDB & ".Dbo.SubProduct where " _
                       & "Procode=" & Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) & ") "
            End If

            If Not Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)) = "" Then
                InsSql = InsSql & " and D.Subcode in(select subcode from " & conset.MAINDB & ".Dbo.SubProduct where Procode in(select Procode from  " _
                       & "" & conset.MAINDB & ".Dbo.Product where category='" & Replace(Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)), "'", "''") & "')) "
            End If

            InsSql = InsSql & " union all "
            InsSql = InsSql & " select 4 Sno,Null RDate,Null VehicleNo,'GRAND TOTAL' AcName," _
                    & "0 InCome,sum(isnull(DriverBata,0)) Expenses,Null subcode from travelsbill d where isnull(de,'')<>'Y' " _
                    & " and Rdate " & IIf(ChkOpening.Checked = True, " <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ", " between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ")
            If Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) > 0 Then
                InsSql = InsSql & " and D.Subcode =" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) & " "
            End If

            If Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) > 0 Then
                InsSql = InsSql & " and D.Subcode in(select subcode from " & conset.MAINDB & ".Dbo.SubProduct where " _
                       & "Procode=" & Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) & ") "
            End If

            If Not Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)) = "" Then
                InsSql = InsSql & " and D.Subcode in(select subcode from " & conset.MAINDB & ".Dbo.SubProduct where Procode in(select Procode from  " _
                       & "" & conset.MAINDB & ".Dbo.Product where category='" & Replace(Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)), "'", "''") & "')) "
            End If

            InsSql = InsSql & " union all "
            InsSql = InsSql & " select 4 Sno,Null RDate,Null VehicleNo,'GRAND TOTAL' AcName," _
                   & "0 InCome,sum(isnull(IncentiveAmt,0)) Expenses,Null subcode from travelsbill d where isnull(de,'')<>'Y' " _
                    & " and Rdate " & IIf(ChkOpening.Checked = True, " <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ", " between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ")
            If Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) > 0 Then
                InsSql = InsSql & " and D.Subcode =" & Val(Trim(Mid(CboSubProduct.Text, InStr(Trim(CboSubProduct.Text), "`") + 1))) & " "
            End If

            If Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) > 0 Then
                InsSql = InsSql & " and D.Subcode in(select subcode from " & conset.MAINDB & ".Dbo.SubProduct where " _
                       & "Procode=" & Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) & ") "
            End If

            If Not Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)) = "" Then
                InsSql = InsSql & " and D.Subcode in(select subcode from " & conset.MAINDB & ".Dbo.SubProduct where Procode in(select Procode from  " _
                       & "" & conset.MAINDB & ".Dbo.Product where category='" & Replace(Trim(Mid(CboCategory.Text, InStr(Trim(CboCategory.Text), "`") + 1)), "'", "''") & "')) "
            End If
            InsSql = InsSql & " order by subcode,Sno,RDate "

            ' The work table is rebuilt under the same per-node name, so this mode's columns
            ' (InCome, Expenses) replace those left by the Hrs/KM mode.
            Call conset.SKCLEAR("SKVehProLoss" & conset.Node_Id, conset.TranCon)
            Call conset.SKCREATE(InsSql, conset.TranCon)

            ' The opening pieces (ledger net plus billing, discount, bata and incentive) are
            ' summed per vehicle and netted again onto one side. For example, income 10000 and
            ' expenses 3000 give InCome 7000 and Expenses 0, while income 2000 and expenses 3500
            ' give InCome 0 and Expenses 1500.
            InsSql = "select 1 Sno,CONVERT(VARCHAR(10), RDATE, 103) TranDate,Rdate,AcName,"
            InsSql = InsSql & "(case when isnull(sum(InCome),0)-isnull(sum(Expenses),0) >=0 then isnull(sum(InCome),0)-isnull(sum(Expenses),0) else 0 end) "
            InsSql = InsSql & "InCome,(case when isnull(sum(InCome),0)-isnull(sum(Expenses),0) <0 then (isnull(sum(InCome),0)-isnull(sum(Expenses),0))*-1 else 0 end) Expenses,SubCode "
            InsSql = InsSql & "from SKVehProLoss" & Trim(conset.Node_Id) & " where sno=1 group by sno,RDate,VehicleNo,AcName,SubCode "
            InsSql = InsSql & " union all "
            ' Daily rows are copied as stored; rows where both amounts are zero or null are
            ' dropped.
            InsSql = InsSql & " select 2 Sno,CONVERT(VARCHAR(10), RDATE, 103) TranDate,RDate,AcName,InCome,Expenses,SubCode from SKVehProLoss" & Trim(conset.Node_Id) & " " _
                & "where sno=2 and (isnull(income,0)<>0 or isnull(expenses,0)<>0)"
            InsSql = InsSql & " union all "
            ' CURRENT PERIOD keeps gross sums on both sides instead of netting them, unlike the
            ' opening, closing and grand-total rows.
            InsSql = InsSql & " select 3 Sno,Null TranDate,Null Rdate,'CURRENT PERIOD' AcName,isnull(sum(InCome),0) InCome,isnull(sum(Expenses),0) Expenses,SubCode "
            InsSql = InsSql & "from SKVehProLoss" & Trim(conset.Node_Id) & " where sno=2 group by SubCode "

            InsSql = InsSql & " union all "
            ' The closing pieces are summed per vehicle and netted the same way, and come out as
            ' Sno 4.
            InsSql = InsSql & " select 4 Sno,CONVERT(VARCHAR(10), RDATE, 103) TranDate,Rdate,AcName,(case when isnull(sum(InCome),0)-isnull(sum(Expenses),0) >=0 then isnull(sum(InCome),0)-isnull(sum(Expenses),0) else 0 end) "
            InsSql = InsSql & "InCome,(case when isnull(sum(InCome),0)-isnull(sum(Expenses),0) <0 then (isnull(sum(InCome),0)-isnull(sum(Expenses),0))*-1 else 0 end) Expenses,SubCode "
            InsSql = InsSql & "from SKVehProLoss" & Trim(conset.Node_Id) & " where sno=3 group by sno,RDate,VehicleNo,AcName,SubCode "

            InsSql = InsSql & " union all "
            ' All Sno 4 work rows share the AcName 'GRAND TOTAL', so grouping by AcName yields one
            ' netted row. It gets the high SubCode so it sorts last.
            InsSql = InsSql & " select 5 Sno,Null TranDate,Null Rdate,AcName,(case when isnull(sum(InCome),0)-isnull(sum(Expenses),0) >=0 then isnull(sum(InCome),0)-isnull(sum(Expenses),0) else 0 end) "
            InsSql = InsSql & "InCome,(case when isnull(sum(InCome),0)-isnull(sum(Expenses),0) <0 then (isnull(sum(InCome),0)-isnull(sum(Expenses),0))*-1 else 0 end) Expenses,9999999999 SubCode "
            InsSql = InsSql & "from SKVehProLoss" & Trim(conset.Node_Id) & " where sno=4 group by AcName "

            InsSql = InsSql & " union all "
            ' These header rows work as in the Hrs/KM query, with the two amount columns left
            ' NULL.
            InsSql = InsSql & " select distinct 0 Sno,Null TranDate,Null RDate,VehicleNo AcName,Null InCome,Null Expenses,SubCode "
            InsSql = InsSql & "from SKVehProLoss" & Trim(conset.Node_Id) & "  WHERE ISNULL(SNO,0) NOT IN(4) "
            InsSql = InsSql & " order by SubCode,Sno,RDate "
        End If
        ' The adapter runs the final query on CN. Fill names the DataTable SKVehPL plus Node_Id,
        ' and the grid binding below looks it up by that same name.
        da = New SqlClient.SqlDataAdapter(InsSql, CN)
        RPt = New DataSet
        ' The connection is opened explicitly. Finally disposes it even when Fill throws, and the
        ' exception then still leaves the handler.
        CN.Open()
        Try
            da.Fill(RPt, "SKVehPL" & conset.Node_Id)
        Finally
            CN.Dispose()
        End Try

        With Msf
            ' Clearing DataSource first makes the grid drop the previous columns before binding a
            ' table whose column set differs between modes: seven columns in profit and loss,
            ' eight in Hrs/KM.
            .DataSource = Nothing
            .DataSource = RPt.Tables("SKVehPL" & conset.Node_Id)
            .Refresh()
        End With
        ' The column indices follow the select order of the final query. In profit and loss the
        ' columns are Sno, TranDate, Rdate, AcName, InCome, Expenses and SubCode, and Sno, the raw
        ' Rdate and SubCode are hidden. The other layout adds the quantity and rate columns, which
        ' moves SubCode to index 7.
        If RadioPL.Checked = True Then
            With Msf
                .Cols(0).Visible = False
                .Cols(1).Width = 110
                .Cols(2).Visible = False
                .Cols(3).Width = 400
                .Cols(4).Width = 200
                .Cols(5).Width = 200
                .Cols(6).Visible = False
            End With
        Else
            With Msf
                .Cols(0).Visible = False
                .Cols(1).Width = 110
                .Cols(2).Visible = False
                .Cols(3).Width = 300
                .Cols(4).Width = 250
                .Cols(5).Width = 150
                .Cols(6).Width = 150
                .Cols(7).Visible = False
            End With
        End If

        ' Eight named styles are added to the grid on every click, one per background colour used
        ' below.
        Dim stys7 As C1.Win.C1FlexGrid.CellStyle = Nothing
        stys7 = Msf.Styles.Add("Yellow")
        stys7.BackColor = Color.Yellow
        Dim stys1 As C1.Win.C1FlexGrid.CellStyle = Nothing
        stys1 = Msf.Styles.Add("Cyan")
        stys1.BackColor = Color.Cyan
        Dim stys3 As C1.Win.C1FlexGrid.CellStyle = Nothing
        stys3 = Msf.Styles.Add("White")
        stys3.BackColor = Color.White
        Dim stys As C1.Win.C1FlexGrid.CellStyle = Nothing
        stys = Msf.Styles.Add("Blue")
        stys.BackColor = Color.MediumPurple
        Dim stys2 As C1.Win.C1FlexGrid.CellStyle = Nothing
        stys2 = Msf.Styles.Add("Green")
        stys2.BackColor = Color.LimeGreen
        Dim stys4 As C1.Win.C1FlexGrid.CellStyle = Nothing
        stys4 = Msf.Styles.Add("Rose")
        stys4.BackColor = Color.DeepPink
        Dim stys5 As C1.Win.C1FlexGrid.CellStyle = Nothing
        stys5 = Msf.Styles.Add("Gray")
        stys5.BackColor = Color.LightGray
        Dim stys6 As C1.Win.C1FlexGrid.CellStyle = Nothing
        stys6 = Msf.Styles.Add("Orange")
        stys6.BackColor = Color.Orange
        ' The loop starts at row 1, skipping header row 0. The Sno in column 0 still holds data
        ' while hidden and selects the colour: 0 yellow header, 1 green opening, 2 white daily, 3
        ' cyan period, 4 orange closing, 5 pink grand total. Values 6, 7 and 9999 map to cyan,
        ' purple and grey, and any other value is white.
        For cnt = 1 To Msf.Rows.Count - 1
            If Val(Msf.Item(cnt, 0)) = 1 Then
                For K = 0 To Msf.Cols.Count - 1
                    Msf.SetCellStyle(cnt, K, stys2)
                Next
            ElseIf Val(Msf.Item(cnt, 0)) = 2 Then
                For K = 0 To Msf.Cols.Count - 1
                    Msf.SetCellStyle(cnt, K, stys3)
                Next
            ElseIf Val(Msf.Item(cnt, 0)) = 0 Then
                For K = 0 To Msf.Cols.Count - 1
                    Msf.SetCellStyle(cnt, K, stys7)
                Next
            ElseIf Val(Msf.Item(cnt, 0)) = 3 Then
                For K = 0 To Msf.Cols.Count - 1
                    Msf.SetCellStyle(cnt, K, stys1)
                Next
            ElseIf Val(Msf.Item(cnt, 0)) = 4 Then
                For K = 0 To Msf.Cols.Count - 1
                    Msf.SetCellStyle(cnt, K, stys6)
                Next
            ElseIf Val(Msf.Item(cnt, 0)) = 5 Then
                For K = 0 To Msf.Cols.Count - 1
                    Msf.SetCellStyle(cnt, K, stys4)
                Next
            ElseIf Val(Msf.Item(cnt, 0)) = 6 Then
                For K = 0 To Msf.Cols.Count - 1
                    Msf.SetCellStyle(cnt, K, stys1)
                Next
            ElseIf Val(Msf.Item(cnt, 0)) = 7 Then
                For K = 0 To Msf.Cols.Count - 1
                    Msf.SetCellStyle(cnt, K, stys)
                Next
            ElseIf Val(Msf.Item(cnt, 0)) = 9999 Then
                For K = 0 To Msf.Cols.Count - 1
                    Msf.SetCellStyle(cnt, K, stys5)
                Next
            Else
                For K = 0 To Msf.Cols.Count - 1
                    Msf.SetCellStyle(cnt, K, stys3)
                Next
            End If
        Next
        ' Free merging is switched on only after the data is bound and every row has its style.
        Msf.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free

        Msf.Refresh()
        ' The message shows once the grid is filled and styled, and focus then moves to the grid.
        MsgBox("Process Finished")
        Msf.Focus()
    End Sub

End Class
