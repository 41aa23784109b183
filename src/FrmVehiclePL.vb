' Builds a vehicle profit and loss report for a date range, one summary row per vehicle in the Msf
' grid. The View handler walks every item in CboSubProduct. For each vehicle it reads its trips
' from TravelsBill into MsfReport, ending with a total line, then sums that vehicle's expenses and
' revenue and appends a row to Msf, with a grand total row last. The Enter key chains the filter
' combos: sub name fills divisions, division fills vehicles, then focus moves to driver, from date
' and to date, which runs the view. Ctrl+P prints either grid and F4 exports it to an Excel file.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Data.OleDb
Imports C1.Win.C1FlexGrid
Public Class FrmVehiclePL
    Dim ViewDate As Boolean
    Private Sub FrmVehiclePL_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub

    ''' <summary>
    ''' Clears the VFrmVehiclePL flag and shows MainForm's picture again before calling
    ''' MainForm.ViewSet; CmdExit only minimizes, so this runs only when the form is truly closed.
    ''' </summary>
    Private Sub FrmVehiclePL_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VFrmVehiclePL = False
        MainForm.ViewSet()
    End Sub

    ''' <summary>
    ''' Fills the sub name combo from active SubProduct rows with PDepartmentCode 2, passing "ALL"
    ''' as the extra argument; F1 in CboSubName repeats the same call.
    ''' </summary>
    Private Sub FrmVehiclePL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        CboSubName = FillComboBoxNormal(CboSubName, "Select Distinct SubShName Name from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=2 Order by Name", MainCon, "ALL")

    End Sub

    ''' <summary>
    ''' Builds both grids from scratch on each call. Per-vehicle figures are reset inside the loop,
    ''' while the grand totals declared here keep adding across all vehicles until the final TOTAL
    ''' row.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim DieselCostTot As Double
        Dim TotDriverSal As Double
        Dim TollGateTot As Double
        Dim OthExpTot As Double
        Dim RevTot As Double
        Dim PlTot As Double
        ' A cash counter combo holding exactly one entry is selected directly, so the blank-text
        ' branch below is skipped.
        If CboCashCounter.Items.Count = 1 Then
            CboCashCounter.Text = CboCashCounter.Items(0)
        End If
        ' With no counter chosen, the list is rebuilt for this machine's Node_Id; the Replace
        ' doubles single quotes so the value stays inside the SQL literal. A single match is
        ' selected and its KeyDown handler runs with E1 to check the branch. Otherwise only a
        ' message is shown and the report is still built after this block.
        If Trim(CboCashCounter.Text) = "" Then
            CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_Id), "'", "''") & "'", MainCon, "")
            If CboCashCounter.Items.Count = 1 Then
                CboCashCounter.Text = CboCashCounter.Items(0)
                CboCashCounter_KeyDown(CboCashCounter, E1)
            Else
                MsgBox("More than Cash Counters Exist")
                CboCashCounter.Focus()
            End If
        Else
            CboCashCounter_KeyDown(CboCashCounter, E1)
        End If
        ' Msf gets one header row and 11 columns; hidden column 10 holds each vehicle's SubCode.
        With Msf
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 11
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "S.NO"
            .Cols(0).Width = 45
            .Item(.Row, 1) = "TIPPER NAME"
            .Cols(1).Width = 175
            .Item(.Row, 2) = "TIPPER NO"
            .Cols(2).Width = 125
            .Item(.Row, 3) = "DIESEL COST"
            .Cols(3).Width = 120
            .Item(.Row, 4) = "DRIVER SALARY"
            .Cols(4).Width = 120
            .Item(.Row, 5) = "TOLL GATE"
            .Cols(5).Width = 120
            .Item(.Row, 6) = "OTHER EXPENSE"
            .Cols(6).Width = 120
            .Item(.Row, 7) = "TOTAL EXPENSE"
            .Cols(7).Width = 120
            .Item(.Row, 8) = "REVENUE"
            .Cols(8).Width = 120
            .Item(.Row, 9) = "PROFIT AND LOSS"
            .Cols(9).Width = 120
            .Item(.Row, 10) = "SubCode"
            .Cols(10).Visible = False
        End With

        ' ExpTot is not in the reset list below; it starts at 0 from this declaration and sums
        ' VehExp over every vehicle.
        Dim SubCode As Integer
        Dim TipperName As String
        Dim VehExp As Double
        Dim DieselCost As Double
        Dim DiselCostTot As Double
        Dim ExpTot As Double
        Dim TipTot As Double
        Dim VehName As String
        Dim TipperNam As String
        Dim DriverSalTot As Double
        Dim TollGateAmt As Double
        Dim OthAmt As Double
        Dim REvenue As Double
        DieselCostTot = 0
        TotDriverSal = 0
        TollGateTot = 0
        OthExpTot = 0
        RevTot = 0
        PlTot = 0
        ' Every item in the vehicle list is reported, not just the selected one. Setting Text lets
        ' the queries and print headings read the current vehicle, so after the loop
        ' CboSubProduct.Text is the last item.
        For RowIndex = 0 To CboSubProduct.Items.Count - 1
            CboSubProduct.Text = CboSubProduct.Items(RowIndex)
            With MsfReport
                ' A blank item ends the whole handler here, leaving Msf with only the vehicles
                ' done so far and no grand total row.
                If Trim(CboSubProduct.Text) = "" Then
                    MsgBox("Invalid Vehicle No")
                    Exit Sub
                End If
                ViewDate = 0
                ' Opening and closing a connection built from TranStr throws here if the string
                ' cannot connect, before any query runs; the reads themselves go through TranCon.
                Dim tran As New System.Data.SqlClient.SqlConnection
                Dim StrSer As String = ""
                tran.ConnectionString = TranStr
                tran.Open()
                tran.Close()
                .Visible = True
                ' Each trip row gets driver name, vehicle name, division (as TipperName) and the
                ' vehicle's Pieces value (as AVG) from MAINDB lookups. Rows flagged de='Y' are
                ' excluded, and dates are written as dd/MMM/yyyy text for an inclusive BETWEEN.
                StrSer = "select 0 Sno,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where Cuscode=D.DriverCode) DriverName,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where Subcode=D.SubCode) VehName,(select top 1 Division from " & MAINDB & ".Dbo.Division where DivisionCode=(select top 1 DivisionCode from " & MAINDB & ".Dbo.SubProduct where Subcode=D.SubCode)) TipperName,(select top 1 Pieces from " & MAINDB & ".Dbo.SubProduct where Subcode=D.SubCode) AVG,* from TravelsBill D where isnull(de,'')<>'Y' and Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                ' The driver code is read from the text after the backtick. With "NAME`25" the
                ' filter becomes DriverCode=25. With no backtick, InStr gives 0, Mid takes the
                ' whole text, and Val of a name or "ALL" gives 0, so no driver filter is added.
                If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
                    StrSer = StrSer & " and isnull(D.DriverCode,0)=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
                End If
                ' Matches every SubCode whose SubProName equals the vehicle text, so same-named
                ' vehicles are reported together.
                If Trim(CboSubProduct.Text) <> "" Then
                    StrSer = StrSer & " and isnull(D.SubCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where SubProName='" & Replace(Trim(CboSubProduct.Text), "'", "''") & "') "
                End If
                ' Sno is the constant 0, so rows are ordered by SubCode and then starting
                ' odometer, which fixes the order of the running balance in column 19.
                StrSer = StrSer & " order by Sno,SubCode,FrKm,RDate,DriverName,DriverCode,RecIssNo "
                Dim CusName As String
                Dim Sno As Integer
                Dim NewRow As Integer
                Dim OldRow As Integer
                Dim TotRow As Integer
                Dim TotKm As Double
                Dim DieselKM As Double
                Dim FrKm As Double
                Dim KM As Double
                Dim Dr As SqlClient.SqlDataReader
                DieselKM = 0
                KM = 0
                FrKm = 0
                DieselCost = 0
                DiselCostTot = 0
                TotKm = 0
                TipTot = 0
                Sno = 0
                NewRow = 0
                OldRow = 0
                SubCode = 0
                TipperName = "xxxxxxxxxxx"
                TotRow = 0
                DriverSalTot = 0
                TollGateAmt = 0
                OthAmt = 0
                REvenue = 0
                VehName = ""
                TipperNam = ""
                CusName = ""
                Dr = SKDATA(StrSer, TranCon)
                ' MsfReport is cleared for each vehicle, so after the loop it shows only the last
                ' vehicle's trips. Hidden columns 7, 10 to 19 and 21 to 25 carry raw values from
                ' each trip row.
                .Clear()
                .Rows.Count = 1
                .Cols.Count = 26
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "Sno"
                .Cols(0).Width = 30
                .Item(.Row, 1) = "Date"
                .Cols(1).Width = 100
                .Item(.Row, 2) = "Open"
                .Cols(2).Width = 100
                .Item(.Row, 3) = "Close"
                .Cols(3).Width = 100
                .Item(.Row, 4) = "Usage"
                .Cols(4).Width = 100
                .Item(.Row, 5) = "AVG/MILE"
                .Cols(5).Width = 75
                .Item(.Row, 6) = "Total Diesel"
                .Cols(6).Width = 75
                .Item(.Row, 7) = "DIESEL COST"
                .Cols(7).Width = 60
                .Cols(7).Visible = False
                .Item(.Row, 8) = "Diesel Cost"
                .Cols(8).Width = 90
                .Item(.Row, 9) = "Rate/KM"
                .Cols(9).Width = 60
                .Item(.Row, 10) = "CashPaid To Driver"
                .Cols(10).Width = 125
                .Cols(10).Visible = False
                .Item(.Row, 11) = "Balance To DriverA/c"
                .Cols(11).Width = 135
                .Cols(11).Visible = False
                .Item(.Row, 12) = "Select"
                .Cols(12).Visible = False
                .Item(.Row, 13) = "RDate"
                .Cols(13).Visible = False
                .Item(.Row, 14) = "RecIssNo"
                .Cols(14).Visible = False
                .Item(.Row, 15) = "YearControl"
                .Cols(15).Visible = False
                .Item(.Row, 16) = "RefNo"
                .Cols(16).Visible = False
                .Item(.Row, 17) = "VehicleNo"
                .Cols(17).Visible = False
                .Item(.Row, 18) = "TipperName"
                .Cols(18).Visible = False
                .Item(.Row, 19) = "BalanceDriverA/c"
                .Cols(19).Visible = False
                .Item(.Row, 20) = "DriverName"
                .Item(.Row, 21) = "DriverCusCode"
                .Cols(21).Visible = False
                .Item(.Row, 22) = "BillNo"
                .Cols(22).Visible = False
                .Item(.Row, 23) = "CusCode"
                .Cols(23).Visible = False
                .Item(.Row, 24) = "Rno"
                .Cols(24).Visible = False
                .Item(.Row, 25) = "SubCode"
                .Cols(25).Visible = False
                While Dr.Read
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    ' The serial number is the grid row index, counting from 1 below the header.
                    .Item(.Row, 0) = .Row
                    .Item(.Row, 1) = Format(Dr("RDate"), "dd/MMM/yyyy")
                    .Item(.Row, 2) = Val(Dr("FrKm") & "")
                    .Item(.Row, 3) = Val(Dr("ToKm") & "")
                    ' Usage is ToKm minus FrKm, each rounded to three decimals; FrKm 1200.5 and
                    ' ToKm 1245.25 give 44.75.
                    .Item(.Row, 4) = Val(Format(Val(Format(Val(Dr("ToKm") & ""), "0.000")) - Val(Format(Val(Dr("FrKm") & ""), "0.000")), "0.000"))
                    TotKm = Val(Format(Val(Format(Val(TotKm), "0.000")) + Val(Format(Val(.Item(.Row, 4) & ""), "0.000")), "0.000"))
                    .Item(.Row, 5) = Val(Dr("Avg") & "")
                    ' Litres equal usage divided by AVG: 44.75 / 4 gives 11.19. When AVG is 0 the
                    ' cell stays empty, so the cost below becomes 0. DiselCostTot sums litres
                    ' despite its name.
                    If Val(Dr("Avg") & "") <> 0 Then
                        .Item(.Row, 6) = Format(Val(.Item(.Row, 4) & "") / Val(Dr("Avg") & ""), "0.00")
                        DiselCostTot = Val(Format(Val(Format(Val(DiselCostTot), "0.00")) + Val(Format(Val(.Item(.Row, 6) & ""), "0.00")), "0.00"))
                    End If
                    ' Cost equals litres times OilRate: 11.19 × 90 = 1007.10. The amount goes into
                    ' both DieselCost (for the MsfReport total) and TipTot (for the Msf diesel
                    ' column).
                    .Item(.Row, 8) = Format(Val(.Item(.Row, 6) & "") * Val(Dr("OilRate") & ""), "0.00")
                    DieselCost = Val(Format(Val(Format(Val(DieselCost), "0.00")) + Val(Format(Val(.Item(.Row, 8) & ""), "0.00")), "0.00"))
                    TipTot = Val(Format(Val(Format(Val(TipTot), "0.00")) + Val(Format(Val(.Item(.Row, 8) & ""), "0.00")), "0.00"))
                    ' Rate per km is OilRate divided by AVG: 90 / 4 = 22.50. It is left empty when
                    ' AVG is 0.
                    If Val(.Item(.Row, 5) & "") <> 0 Then
                        .Item(.Row, 9) = Format(Val(Dr("OilRate") & "") / Val(.Item(.Row, 5) & ""), "0.00")
                    End If
                    ' Column 10 is OilAmt minus WaitingAmt, and column 11 is this row's diesel
                    ' cost minus column 10.
                    .Item(.Row, 10) = Format(Val(Dr("OilAmt") & "") - Val(Dr("WaitingAmt") & ""), "0.00")
                    .Item(.Row, 11) = Format(Val(.Item(.Row, 8) & "") - Val(.Item(.Row, 10) & ""), "0.00")
                    ' Driver salary is charged per trip by usage band: up to 30 adds 100, above 30
                    ' up to 60 adds 150, above 60 up to 90 adds 200, and anything higher adds 250.
                    ' A 44.75 trip adds 150, and a zero or negative usage adds 100.
                    If Val(.Item(.Row, 4) & "") <= 30 Then
                        DriverSalTot = Val(DriverSalTot) + 100
                    ElseIf Val(.Item(.Row, 4) & "") > 30 And Val(.Item(.Row, 4) & "") <= 60 Then
                        DriverSalTot = Val(DriverSalTot) + 150
                    ElseIf Val(.Item(.Row, 4) & "") > 60 And Val(.Item(.Row, 4) & "") <= 90 Then
                        DriverSalTot = Val(DriverSalTot) + 200
                    Else
                        DriverSalTot = Val(DriverSalTot) + 250
                    End If
                    ' The running balance adds this row's column 11 to the previous row's column
                    ' 19. On the first trip the previous row is the header text, which Val turns
                    ' into 0.
                    .Item(.Row, 19) = Format(Val(.Item(.Row, 11) & "") + Val(.Item(.Row - 1, 19) & ""), "0.00")
                    .Item(.Row, 13) = Dr("RDate")
                    .Item(.Row, 14) = Trim(Dr("RecIssNo") & "")
                    .Item(.Row, 15) = Trim(Dr("YearControl") & "")
                    .Item(.Row, 16) = Val(Dr("RefNo") & "")
                    .Item(.Row, 17) = Trim(Dr("VehName") & "")
                    .Item(.Row, 18) = Trim(Dr("TipperName") & "")
                    .Item(.Row, 20) = Trim(Dr("DriverName") & "")
                    .Item(.Row, 21) = Val(Dr("DriverCode") & "")
                    .Item(.Row, 22) = Trim(Dr("BillNo") & "")
                    .Item(.Row, 23) = Val(Dr("CusCode") & "")
                    .Item(.Row, 24) = Val(Dr("RNo") & "")
                    .Item(.Row, 25) = Val(Dr("SubCode") & "")
                    ' These keep the last trip row's values. With no trips, SubCode stays 0
                    ' until the master lookup below.
                    SubCode = Val(Dr("SubCode") & "")
                    VehName = Trim(Dr("VehName") & "")
                    TipperNam = Trim(Dr("TipperName") & "")
                End While
                ' The total line goes under the trips even when there are none; then TotKm, litres
                ' and cost are all 0 and both division cells stay empty.
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                TotRow = .Row
                Sno = Sno + 1
                .Item(.Row, 3) = "TOTAL"
                .Item(.Row, 4) = Val(TotKm)
                .Item(.Row, 6) = Val(DiselCostTot)
                ' Average rate per litre = cost / litres. With no litres, the cell is left
                ' empty. The same happens to the per-km figure below when TotKm is 0.
                If Val(DiselCostTot) <> 0 Then
                    .Item(.Row, 7) = Format(Val(DieselCost) / Val(DiselCostTot), "0.00")
                End If
                .Item(.Row, 8) = Format(Val(DieselCost), "0.00")
                If Val(TotKm) <> 0 Then
                    .Item(.Row, 9) = Format(Val(DieselCost) / Val(TotKm), "0.00")
                End If
                .Item(.Row, 10) = Format(Val(.Item(.Row, 8) & "") - Val(.Item(.Row, 9) & ""), "0.00")
                ' Copies the last trip's running balance; with no trips the row above is the
                ' header, so this shows 0.00.
                .Item(.Row, 19) = Format(Val(.Item(.Row - 1, 19) & ""), "0.00")
                OldRow = .Row
                Dim TotOth As Integer
                ' TotOth is the MeterialCode used to split vehicle expenses: rows with exactly
                ' this code sum into TollGate and all others into Others.
                TotOth = 38

                ' Reads SubCode and the division name again from the master table, so the summary
                ' row gets them even when the vehicle had no trips. It runs before the two sums, so
                ' those sums use the SubCode from the master table.
                StrSer = "Select SubCode,(select top 1 Division from " & MAINDB & ".Dbo.Division where DivisionCode=D.DivisionCode) TipperName from " & MAINDB & ".Dbo.SubProduct D where SubProName='" & Replace(Trim(CboSubProduct.Text), "'", "''") & "'"
                Dr = SKDATA(StrSer, MainCon)
                If Dr.Read Then
                    SubCode = Val(Dr("SubCode") & "")
                    TipperNam = Trim(Dr("TipperName") & "")
                End If

                ' isnull maps a missing MeterialCode to 0, which counts it under Others. SUM over
                ' no rows returns NULL, and the & "" idiom turns DBNull into an empty string, so
                ' Val yields 0.
                StrSer = "select sum(case when isnull(MeterialCode,0) not in(" & Val(TotOth) & ") then Amount else 0 end) Others,sum(case when isnull(MeterialCode,0) in(" & Val(TotOth) & ") then Amount else 0 end) TollGate from VehicleExpenses where isnull(de,'')<>'Y' and SubCode=" & SubCode & " and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                Dr = SKDATA(StrSer, TranCon)
                If Dr.Read Then
                    TollGateAmt = Val(Dr("TollGate") & "")
                    OthAmt = Val(Dr("Others") & "")
                End If
                ' Revenue sums TravelsBill.Amount for the vehicle's SubCode and date range only.
                ' Unlike the trip query, CmbParty's driver code is not applied here.
                StrSer = "select sum(Amount) Amount from TravelsBill where isnull(de,'')<>'Y' and SubCode=" & SubCode & " and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                Dr = SKDATA(StrSer, TranCon)
                If Dr.Read Then
                    REvenue = Val(Dr("Amount") & "")
                End If

                ' One summary row per vehicle. Expense is diesel plus salary plus toll plus
                ' others, and P&L is revenue minus expense. Diesel 1007.10, salary 150, toll 200
                ' and others 50 give 1407.10; with revenue 2000 the P&L is 592.90.
                With Msf
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = .Row
                    .Item(.Row, 1) = TipperNam
                    .Item(.Row, 2) = Trim(CboSubProduct.Text)
                    .Item(.Row, 3) = TipTot
                    .Item(.Row, 4) = DriverSalTot
                    .Item(.Row, 5) = TollGateAmt
                    .Item(.Row, 6) = OthAmt
                    VehExp = Val(TipTot) + Val(DriverSalTot) + Val(TollGateAmt) + Val(OthAmt)
                    .Item(.Row, 7) = VehExp
                    .Item(.Row, 8) = REvenue
                    .Item(.Row, 9) = Format(Val(Format(Val(REvenue), "0.00")) - Val(Format(Val(VehExp), "0.00")), "0.00")
                    .Item(.Row, 10) = SubCode

                    ' Grand totals are rounded to two decimals at each step. VehExp is recomputed
                    ' with the same sum already shown in column 7.
                    DieselCostTot = Val(Format(Val(DieselCostTot) + Val(TipTot), "0.00"))
                    TotDriverSal = Val(Format(Val(TotDriverSal) + Val(DriverSalTot), "0.00"))
                    TollGateTot = Val(Format(Val(TollGateTot) + Val(TollGateAmt), "0.00"))
                    OthExpTot = Val(Format(Val(OthExpTot) + Val(OthAmt), "0.00"))
                    VehExp = Val(TipTot) + Val(DriverSalTot) + Val(TollGateAmt) + Val(OthAmt)
                    ExpTot = Val(Format(Val(ExpTot) + Val(VehExp), "0.00"))
                    RevTot = Val(Format(Val(RevTot) + Val(REvenue), "0.00"))
                    PlTot = Val(PlTot) + Val(Format(Val(Format(Val(REvenue), "0.00")) - Val(Format(Val(VehExp), "0.00")), "0.00"))
                End With
            End With
        Next
        ' Named styles are added on every View, but only S1 (cyan) is applied, to every cell of
        ' the grand total row.
        With Msf
            Dim S As CellStyle
            S = Nothing
            S = .Styles.Add("Yellow")
            S.BackColor = Color.Yellow

            Dim S1 As CellStyle
            S1 = Nothing
            S1 = .Styles.Add("Cyan")
            S1.BackColor = Color.Cyan
            Dim S4 As CellStyle
            S4 = Nothing
            S4 = .Styles.Add("White")
            S4.BackColor = Color.White

            Dim B As CellStyle
            B = Nothing
            B = .Styles.Add("Blue")
            B.BackColor = Color.MediumPurple
            Dim S2 As CellStyle
            S2 = Nothing
            S2 = .Styles.Add("Green")
            S2.BackColor = Color.LightGreen
            Dim S6 As CellStyle
            S6 = Nothing
            S6 = .Styles.Add("Rose")
            S6.BackColor = Color.DeepPink
            Dim S3 As CellStyle
            S3 = Nothing
            S3 = .Styles.Add("Gray")
            S3.BackColor = Color.LightGray
            Dim S5 As CellStyle
            S5 = Nothing
            S5 = .Styles.Add("Orange")
            S5.BackColor = Color.Orange
            Dim S7 As CellStyle
            S7 = Nothing
            S7 = .Styles.Add("Red")
            S7.BackColor = Color.LightPink
            ' The grand total row has no serial number; its P&L is the sum of each vehicle's
            ' rounded P&L.
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            .Item(.Row, 1) = "TOTAL"
            .Item(.Row, 3) = DieselCostTot
            .Item(.Row, 4) = TotDriverSal
            .Item(.Row, 5) = TollGateTot
            .Item(.Row, 6) = OthExpTot
            .Item(.Row, 7) = ExpTot
            .Item(.Row, 8) = RevTot
            .Item(.Row, 9) = Format(Val(PlTot), "0.00")
            For i = 0 To .Cols.Count - 1
                .SetCellStyle(.Row, i, S1)
            Next
        End With

    End Sub

    ''' <summary>
    ''' Enter moves to the from date. F1 lists customers in category DRIVER with "ALL" and extra
    ''' argument 1; the View handler later reads a driver code after a backtick in this combo's
    ''' text.
    ''' </summary>
    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = 13 Then
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y'  and Category in('DRIVER')  Order by Name", MainCon, "ALL", 1)
        End If

    End Sub


    ''' <summary>
    ''' Entering a combo paints it yellow and leaving it paints it white, through BackColorSk.
    ''' </summary>
    Private Sub CboSubName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubName.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter with a specific sub name lists only its divisions. If exactly one exists, it is
    ''' selected and CboDivision's Enter handling runs with the same event, moving the chain on
    ''' without opening a dropdown. Blank or ALL lists every division with an "ALL" entry. SendKeys
    ''' F4 opens the dropdown of the newly focused combo.
    ''' </summary>
    Private Sub CboSubName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSubName.KeyDown
        If e.KeyCode = 13 Then
            If Trim(CboSubName.Text) <> "" And UCase(Trim(CboSubName.Text)) <> "ALL" Then
                CboDivision = FillComboBoxNormal(CboDivision, "Select Distinct Division Name from Division where DivisionCode in(Select DivisionCode from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=2 and isnull(SubShName,'')='" & Replace(Trim(CboSubName.Text), "'", "''") & "') " & " Order by Name", MainCon, "")
                If CboDivision.Items.Count = 1 Then
                    CboDivision.Text = CboDivision.Items(0)
                    CboDivision_KeyDown(CboDivision, e)
                    Exit Sub
                End If
            Else
                CboDivision = FillComboBoxNormal(CboDivision, "Select Distinct Division Name from Division where DivisionCode in(Select DivisionCode from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=2) Order by Name", MainCon, "ALL")
            End If
            CboDivision.Focus()
            SendKeys.Send("{F4}")
        ElseIf e.KeyCode = Keys.F1 Then
            CboSubName = FillComboBoxNormal(CboSubName, "Select Distinct SubShName Name from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=2 Order by Name", MainCon, "ALL")
        End If

    End Sub

    Private Sub CboSubName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubName.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Sets backcolor on whatever control is passed, through late binding: 1 gives yellow, 2 gives
    ''' transparent, and any other value gives white.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Yellow
        ElseIf Pattern = 2 Then
            Str.backcolor = Color.Transparent
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    Private Sub CboDivision_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDivision.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter rebuilds the vehicle list from the four combinations of division and sub name, where
    ''' blank or ALL means no filter. This list decides which vehicles the View loop reports. A
    ''' single match is selected and passed on, which moves focus to the driver combo.
    ''' </summary>
    Private Sub CboDivision_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDivision.KeyDown
        If e.KeyCode = 13 Then
            If Trim(CboDivision.Text) <> "" And UCase(Trim(CboDivision.Text)) <> "ALL" Then
                If Trim(CboSubName.Text) <> "" And UCase(Trim(CboSubName.Text)) <> "ALL" Then
                    CboSubProduct = FillComboBoxNormal(CboSubProduct, "Select Distinct SubProName Name from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=2 and isnull(SubShName,'')='" & Replace(Trim(CboSubName.Text), "'", "''") & "' and DivisionCode in(select top 1 DivisionCode from Division where Division='" & Replace(Trim(CboDivision.Text), "'", "''") & "') Order by Name", MainCon, "")
                    If CboSubProduct.Items.Count = 1 Then
                        CboSubProduct.Text = CboSubProduct.Items(0)
                        CboSubProduct_KeyDown(CboSubProduct, e)
                        Exit Sub
                    End If
                Else
                    CboSubProduct = FillComboBoxNormal(CboSubProduct, "Select Distinct SubProName Name from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=2 and DivisionCode in(select top 1 DivisionCode from Division where Division='" & Replace(Trim(CboDivision.Text), "'", "''") & "') Order by Name", MainCon, "")
                End If
            Else
                If Trim(CboSubName.Text) <> "" And UCase(Trim(CboSubName.Text)) <> "ALL" Then
                    CboSubProduct = FillComboBoxNormal(CboSubProduct, "Select Distinct SubProName Name from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=2 and isnull(SubShName,'')='" & Replace(Trim(CboSubName.Text), "'", "''") & "' Order by Name", MainCon, "")
                Else
                    CboSubProduct = FillComboBoxNormal(CboSubProduct, "Select Distinct SubProName Name from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=2  Order by Name", MainCon, "")
                End If
            End If
            CboSubProduct.Focus()
            SendKeys.Send("{F4}")
        ElseIf e.KeyCode = Keys.F1 Then
            If Trim(CboSubName.Text) <> "" And UCase(Trim(CboSubName.Text)) <> "ALL" Then
                CboDivision = FillComboBoxNormal(CboDivision, "Select Distinct Division Name from Division Name where DivisionCode in(Select DivisionCode from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=2 and isnull(SubShName,'')='" & Replace(Trim(CboSubName.Text), "'", "''") & "') " & " Order by Name", MainCon, "ALL")
            Else
                CboDivision = FillComboBoxNormal(CboDivision, "Select Distinct Division Name from Division Name where DivisionCode in(Select DivisionCode from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=2) Order by Name", MainCon, "ALL")
            End If
        End If

    End Sub

    Private Sub CboDivision_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDivision.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboSubProduct_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProduct.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves to the driver combo. F1 rebuilds the vehicle list with the same four-way filter
    ''' used when Enter is pressed in CboDivision.
    ''' </summary>
    Private Sub CboSubProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSubProduct.KeyDown
        If e.KeyCode = 13 Then
            CmbParty.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            If Trim(CboDivision.Text) <> "" And UCase(Trim(CboDivision.Text)) <> "ALL" Then
                If Trim(CboSubName.Text) <> "" And UCase(Trim(CboSubName.Text)) <> "ALL" Then
                    CboSubProduct = FillComboBoxNormal(CboSubProduct, "Select Distinct SubProName Name from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=2 and isnull(SubShName,'')='" & Replace(Trim(CboSubName.Text), "'", "''") & "' and DivisionCode in(select top 1 DivisionCode from Division where Division='" & Replace(Trim(CboDivision.Text), "'", "''") & "') Order by Name", MainCon, "")
                Else
                    CboSubProduct = FillComboBoxNormal(CboSubProduct, "Select Distinct SubProName Name from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=2 and DivisionCode in(select top 1 DivisionCode from Division where Division='" & Replace(Trim(CboDivision.Text), "'", "''") & "') Order by Name", MainCon, "")
                End If
            Else
                If Trim(CboSubName.Text) <> "" And UCase(Trim(CboSubName.Text)) <> "ALL" Then
                    CboSubProduct = FillComboBoxNormal(CboSubProduct, "Select Distinct SubProName Name from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=2 and isnull(SubShName,'')='" & Replace(Trim(CboSubName.Text), "'", "''") & "' Order by Name", MainCon, "")
                Else
                    CboSubProduct = FillComboBoxNormal(CboSubProduct, "Select Distinct SubProName Name from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=2  Order by Name", MainCon, "")
                End If
            End If
        End If

    End Sub

    Private Sub CboSubProduct_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProduct.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Enter walks the date pickers in order, and Enter on the to date focuses View and runs it
    ''' with SKClick as the event arguments.
    ''' </summary>
    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = 13 Then
            DtpToDate.Focus()
        End If
    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = 13 Then
            CmdView.Focus()
            CmdView_Click(CmdView, SKClick)
        End If
    End Sub

    ''' <summary>
    ''' Exit only minimizes the form and restores MainForm's picture, so FormClosed does not run and
    ''' VFrmVehiclePL keeps its value.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    ''' <summary>
    ''' Ctrl+P prints the trip grid headed with the current vehicle text, which after View is the
    ''' last vehicle, matching the trips MsfReport holds. F4 asks for an .xls path, and a cancelled
    ''' dialog leaves the path empty and stops. Otherwise the grid is saved before Excel is started,
    ''' so the file remains even when NewExcel returns Nothing.
    ''' </summary>
    Private Sub MsfReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown
        If e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            Dim HeadStr As String
            Dim VnamePrnt As String
            VnamePrnt = Trim(CboSubProduct.Text)
            HeadStr = "VEHICLE REPORT " & VnamePrnt & " FROM " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy") & ""
            MsfReport.PrintGrid("VEHICLEREPORT", , HeadStr, vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim FSave As New SaveFileDialog
            Dim Fpath As String = ""
            FSave.Filter = "(*.xls)|*.xls"
            If FSave.ShowDialog = Windows.Forms.DialogResult.OK Then
                Fpath = FSave.FileName
            End If
            FSave.Dispose()
            If Trim(Fpath) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            MsfReport.SaveExcel(Fpath, "VEHICLEREPORT")
            Dim xlApp As Object
            xlApp = NewExcel()
            If xlApp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. " & "This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            xlApp.Workbooks.Open(Fpath)
            xlApp.Visible = True
        End If
    End Sub


    Private Sub CboCashCounter_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Gaining focus sends F4, which drops down the combo's list; CboBranch does the same.
    ''' </summary>
    Private Sub CboCashCounter_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.GotFocus
        SendKeys.Send("{f4}")
    End Sub

    ''' <summary>
    ''' Enter or Tab (key 9) requires a cash counter. A blank branch is filled from the branch of
    ''' this node's active counter. Several branches with none chosen move focus there; exactly one
    ''' is selected and validated; none shows a message and stops.
    ''' </summary>
    Private Sub CboCashCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCashCounter.KeyDown
        If e.KeyCode = 13 Or e.KeyCode = 9 Then
            If Trim(CboCashCounter.Text) <> "" Then
                If Trim(CboBranch.Text) = "" Then
                    CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Replace(Trim(Node_Id), "'", "''") & "' and isnull(active,'')<>'N')", MainCon, "")
                End If
                If CboBranch.Items.Count > 1 Then
                    If CboBranch.Text = "" Then
                        CboBranch.Focus()
                    Else
                        CboBranch_KeyDown(CboBranch, e)
                    End If
                ElseIf CboBranch.Items.Count = 1 Then
                    CboBranch.Text = CboBranch.Items(0)
                    CboBranch_KeyDown(CboBranch, e)
                Else
                    MsgMessage = "Please Create Branch"
                    MsgTitle = "J.Carter"
                    MsgShow = "1"
                    FrmMsgBox.ShowDialog()
                    Exit Sub
                End If
            Else
                MsgMessage = "Please Fill CashCounter"
                MsgTitle = "J.Carter"
                MsgShow = "1"
                FrmMsgBox.ShowDialog()
                CboCashCounter.Focus()
            End If
        End If

    End Sub

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboBranch_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.GotFocus
        SendKeys.Send("{f4}")
    End Sub

    ''' <summary>
    ''' Enter or Tab only checks that a branch is chosen, showing a message and refocusing when it
    ''' is blank.
    ''' </summary>
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = 13 Or e.KeyCode = 9 Then
            If Trim(CboBranch.Text) = "" Then
                MsgMessage = "Please Fill BranchName"
                MsgTitle = "J.Carter"
                MsgShow = "1"
                FrmMsgBox.ShowDialog()
                CboBranch.Focus()
            End If
        End If

    End Sub

    Private Sub CboSubProduct_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSubProduct.SelectedIndexChanged

    End Sub

    Private Sub CboDivision_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboDivision.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Same print and export keys as MsfReport, for the summary grid. The heading still names
    ''' CboSubProduct.Text, which after View is the last vehicle, although Msf holds every vehicle.
    ''' </summary>
    Private Sub Msf_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            Dim HeadStr As String
            Dim VnamePrnt As String
            VnamePrnt = Trim(CboSubProduct.Text)
            HeadStr = "VEHICLE PROFIT AND LOSS REPORT " & VnamePrnt & " FROM " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy") & ""
            Msf.PrintGrid("VEHICLEPLREPORT", , HeadStr, vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim FSave As New SaveFileDialog
            Dim Fpath As String = ""
            FSave.Filter = "(*.xls)|*.xls"
            If FSave.ShowDialog = Windows.Forms.DialogResult.OK Then
                Fpath = FSave.FileName
            End If
            FSave.Dispose()
            If Trim(Fpath) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            Msf.SaveExcel(Fpath, "VEHICLEPLREPORT")
            Dim xlApp As Object
            xlApp = NewExcel()
            If xlApp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. " & "This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            xlApp.Workbooks.Open(Fpath)
            xlApp.Visible = True
        End If
    End Sub
End Class
