' Builds a vehicle log book grid for one vehicle when View is clicked. The handler first settles
' the cash counter, then reads the non-deleted TravelsBill trips in the chosen date range,
' filtered by vehicle name and optionally by driver. It writes one grid row per trip: distance,
' diesel litres and cost, cash paid, a salary tier, toll and other costs, balances, and per-unit
' cost and profit. A cyan TOTAL row follows. Every value is addressed by a fixed column index, so
' the header layout, the per-row arithmetic and the total row must all change together.
Imports System.Data.SqlClient
Imports System.Management
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic
Imports System.Drawing
Imports System.Security
Imports System.Windows.Forms
Imports WeighmentLink
Imports System.DateTime
Imports C1.Win.C1FlexGrid
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Public Class FrmVehicleLogBook
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs in three stages: settle the cash counter, check the vehicle, then build the report. In
    ''' every cash-counter branch, execution still goes on to the vehicle check.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        ' A combo holding exactly one counter is selected automatically, so the blank-text branch
        ' below is skipped.
        If CboCashCounter.Items.Count = 1 Then CboCashCounter.Text = CboCashCounter.Items.Item(0)
        If Trim(CboCashCounter.Text) = "" Then
            ' Reloads the combo with the active cash counters of the current node (Active not
            ' 'N'), giving each a Name and a Code, before choosing how to proceed.
            CboCashCounter = conset.FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Trim(conset.Node_Id) & "'", conset.MainCon, "")
            If CboCashCounter.Items.Count = 1 Then
                CboCashCounter.Text = CboCashCounter.Items.Item(0)
                ' Passes the selection to the combo's KeyDown handler with conset.E1, the same
                ' call the non-blank branch below makes.
                CboCashCounter_KeyDown(CboCashCounter, conset.E1)
            ElseIf CboCashCounter.Items.Count < 1 Then
                MsgBox("Cash Counters Not Exist")
            Else
                MsgBox("More than Cash Counters Exist")
                ' With several counters the user must pick one, so focus moves to the combo.
                CboCashCounter.Focus()
            End If
        Else
            CboCashCounter_KeyDown(CboCashCounter, conset.E1)
        End If
        ' This local alias shadows the form's grid field. Every write below goes to the same grid
        ' object through it.
        Dim MsfReport As C1FlexGrid = Me.MsfReport
        ' The report needs a vehicle name. With a blank name, only the message is shown and the
        ' grid is left as it was.
        If Trim(CboSubProduct.Text) = "" Then
            MsgBox("Invalid Vehicle No")
        Else
            ViewDate = False
            Dim S2 As CellStyle = Nothing
            ' Named styles are added on every click. Of these, only the Cyan style (S1) is
            ' applied, to the total row.
            S2 = MsfReport.Styles.Add("Yellow")
            S2.BackColor = Color.Yellow
            Dim S1 As CellStyle = Nothing
            S1 = MsfReport.Styles.Add("Cyan")
            S1.BackColor = Color.Cyan
            Dim s0 As CellStyle = Nothing
            s0 = MsfReport.Styles.Add("White")
            s0.BackColor = Color.White
            Dim S As CellStyle = Nothing
            S = MsfReport.Styles.Add("Blue")
            S.BackColor = Color.MediumPurple
            Dim s3 As CellStyle = Nothing
            s3 = MsfReport.Styles.Add("Green")
            s3.BackColor = Color.LightGreen
            Dim s9 As CellStyle = Nothing
            s9 = MsfReport.Styles.Add("Rose")
            s9.BackColor = Color.DeepPink
            Dim s8 As CellStyle = Nothing
            s8 = MsfReport.Styles.Add("Gray")
            s8.BackColor = Color.LightGray
            Dim s4 As CellStyle = Nothing
            s4 = MsfReport.Styles.Add("Orange")
            s4.BackColor = Color.Orange
            Dim s5 As CellStyle = Nothing
            s5 = MsfReport.Styles.Add("Red")
            s5.BackColor = Color.LightPink
            Dim scon As New SqlConnection
            Dim SQLSTR As String = ""
            ' This connection is opened and closed around the report. The reader itself comes from
            ' conset.SKDATA on conset.TranCon.
            scon.ConnectionString = conset.TranStr
            scon.Open()
            MsfReport.Visible = True
            ' Correlated subqueries pull, per trip, the driver name (Customer), vehicle name and
            ' default weight (SubProduct), division name as TipperName, and AVG. AVG is Pieces
            ' from the newest active VehicleMilage row whose FrDate is on or before the trip's
            ' RDate. Dates are passed as day/abbreviated-month/year text.
            SQLSTR = "select 0 Sno,(select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer where Cuscode=D.DriverCode) DriverName" _
                & ",(select top 1 SubProName from " & conset.MAINDB & ".Dbo.SubProduct where Subcode=D.SubCode) VehName" _
                & ",(select top 1 DefaultWeight from " & conset.MAINDB & ".Dbo.SubProduct where Subcode=D.SubCode) DefaultWeight" _
                & ",(select top 1 Division from " & conset.MAINDB & ".Dbo.Division where DivisionCode=(select top 1 DivisionCode from " & conset.MAINDB & ".Dbo.SubProduct where Subcode=D.SubCode)) TipperName" _
                & ",(select top 1 Pieces from " & conset.MAINDB & ".Dbo.VehicleMilage where Subcode=D.SubCode" _
                & " and isnull(Active,'')<>'N' and FrDate<=D.RDate Order by FrDate Desc) AVG,* from TravelsBill D" _
                & " where isnull(de,'')<>'Y' and Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            ' The driver code is the number after the backtick, e.g. "Ravi`12" yields 12 and adds
            ' DriverCode=12. With no backtick, InStr gives 0, Mid starts at 1, and Val of a name
            ' like "Kumar" is 0, so no driver filter is added.
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
                SQLSTR = SQLSTR & " and isnull(D.DriverCode,0)=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
            End If
            If Trim(CboSubProduct.Text) <> "" Then
                ' Always applied in this branch. Single quotes are doubled, and every SubCode
                ' sharing that vehicle name is matched.
                SQLSTR = SQLSTR & " and isnull(D.SubCode,0) in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where SubProName='" & Replace(Trim(CboSubProduct.Text), "'", "''") & "') "
            End If
            ' Sno is the constant 0, so rows are in effect ordered by SubCode, then opening
            ' reading (FrKm), then date.
            SQLSTR = SQLSTR & " order by Sno,SubCode,FrKm,RDate,DriverName,DriverCode,RecIssNo "
            Dim SREAD As SqlDataReader
            SREAD = conset.SKDATA(SQLSTR, conset.TranCon)
            ' Resets the grid to only the header row and 37 columns. Every index used below must
            ' stay under 37.
            MsfReport.Clear()
            MsfReport.Rows.Count = 1
            MsfReport.Cols.Count = 37
            MsfReport.Row = MsfReport.Rows.Count - 1
            ' Header captions define the column map. Columns 0-9, 27-30 and 32-36 are shown.
            ' Columns 10-26 and 31 are hidden working or key columns.
            MsfReport.Item(MsfReport.Row, 0) = "Sno"
            MsfReport.Cols(0).Width = 30
            MsfReport.Item(MsfReport.Row, 1) = "BillNo"
            MsfReport.Cols(1).Width = 60
            MsfReport.Item(MsfReport.Row, 2) = "Open"
            MsfReport.Cols(2).Width = 75
            MsfReport.Item(MsfReport.Row, 3) = "Close"
            MsfReport.Cols(3).Width = 75
            MsfReport.Item(MsfReport.Row, 4) = "Usage"
            MsfReport.Cols(4).Width = 60
            MsfReport.Item(MsfReport.Row, 5) = "Avg/Mile"
            MsfReport.Cols(5).Width = 60
            MsfReport.Item(MsfReport.Row, 6) = "Total Diesel LTR"
            MsfReport.Cols(6).Width = 100
            MsfReport.Item(MsfReport.Row, 7) = "CashPaid To Driver"
            MsfReport.Cols(7).Width = 125
            MsfReport.Item(MsfReport.Row, 8) = "Diesel Cost"
            MsfReport.Cols(8).Width = 100
            MsfReport.Item(MsfReport.Row, 9) = "Diesel Rate"
            MsfReport.Cols(9).Width = 75
            ' Column 10 is the hidden source of cash paid. Visible column 7 is copied from it on
            ' each row and on the total row.
            MsfReport.Item(MsfReport.Row, 10) = "CashPaid To Driver"
            MsfReport.Cols(10).Width = 125
            MsfReport.Cols(10).Visible = False

            MsfReport.Item(MsfReport.Row, 11) = "Balance To DriverA/c"
            MsfReport.Cols(11).Width = 135
            MsfReport.Cols(11).Visible = False

            MsfReport.Item(MsfReport.Row, 12) = "Select"
            MsfReport.Cols(12).Visible = False

            MsfReport.Item(MsfReport.Row, 13) = "RDate"
            MsfReport.Cols(13).Visible = False
            MsfReport.Item(MsfReport.Row, 14) = "RecIssNo"
            MsfReport.Cols(14).Visible = False
            MsfReport.Item(MsfReport.Row, 15) = "YearControl"
            MsfReport.Cols(15).Visible = False
            MsfReport.Item(MsfReport.Row, 16) = "RefNo"
            MsfReport.Cols(16).Visible = False
            MsfReport.Item(MsfReport.Row, 17) = "VehicleNo"
            MsfReport.Cols(17).Visible = False
            MsfReport.Item(MsfReport.Row, 18) = "TipperName"
            MsfReport.Cols(18).Visible = False
            MsfReport.Item(MsfReport.Row, 19) = "BalanceDriverA/c"
            MsfReport.Cols(19).Visible = False
            MsfReport.Item(MsfReport.Row, 20) = "DriverName"
            MsfReport.Cols(20).Visible = False
            MsfReport.Item(MsfReport.Row, 21) = "DriverCusCode"
            MsfReport.Cols(21).Visible = False
            MsfReport.Item(MsfReport.Row, 22) = "BillNo"
            MsfReport.Cols(22).Visible = False
            MsfReport.Item(MsfReport.Row, 23) = "CusCode"
            MsfReport.Cols(23).Visible = False
            MsfReport.Item(MsfReport.Row, 24) = "Rno"
            MsfReport.Cols(24).Visible = False
            MsfReport.Item(MsfReport.Row, 25) = "SubCode"
            MsfReport.Cols(25).Visible = False
            ' Hidden column 26 holds the same cash value again. The balance-to-driver formula
            ' subtracts costs from this column.
            MsfReport.Item(MsfReport.Row, 26) = "Cash Paid To Driver"
            MsfReport.Cols(26).Width = 125
            MsfReport.Cols(26).Visible = False
            MsfReport.Item(MsfReport.Row, 27) = "Salary"
            MsfReport.Cols(27).Width = 100
            MsfReport.Item(MsfReport.Row, 28) = "TollGate"
            MsfReport.Cols(28).Width = 100
            MsfReport.Item(MsfReport.Row, 29) = "Others"
            MsfReport.Cols(29).Width = 100
            MsfReport.Item(MsfReport.Row, 30) = "Balance To Driver"
            MsfReport.Cols(30).Width = 125
            ' Hidden running sum of column 30, kept row by row.
            MsfReport.Item(MsfReport.Row, 31) = "RunningBalance"
            MsfReport.Cols(31).Width = 135
            MsfReport.Cols(31).Visible = False
            MsfReport.Item(MsfReport.Row, 32) = "Tipper Capacity"
            MsfReport.Cols(32).Width = 100
            MsfReport.Item(MsfReport.Row, 33) = "Avg Cost Per Unit"
            MsfReport.Cols(33).Width = 125
            MsfReport.Item(MsfReport.Row, 34) = "Revenue Per Unit"
            MsfReport.Cols(34).Width = 125
            MsfReport.Item(MsfReport.Row, 35) = "PL Per Unit"
            MsfReport.Cols(35).Width = 125
            MsfReport.Item(MsfReport.Row, 36) = "Trip Profit"
            MsfReport.Cols(36).Width = 125

            Dim i As Integer = 0, K As Integer = 0
            Dim CommPayHead As String = "xxxxxxxxxxx", CommPayHead1 As String = ""
            Dim J As Integer = 0, P As Integer = 0, GAmt As Double = 0
            Dim Qty As Double = 0, CashPaid As Double = 0, OpBalAmt As Double = 0
            Dim OpBalWT As Double = 0, OpBalBg As Double = 0
            Dim TollGate As Double = 0, Others As Double = 0
            Dim VehAmt As Double = 0
            Dim TotAmt As Double = 0, TotAmt1 As Double = 0, TotAmt2 As Double = 0
            ' One grid row per trip. Accumulators for the total row are updated as each row is
            ' written.
            While SREAD.Read
                MsfReport.Rows.Count = MsfReport.Rows.Count + 1
                MsfReport.Row = MsfReport.Rows.Count - 1
                ' The serial is the grid row index, so trips are numbered from 1 because the
                ' header is row 0.
                MsfReport.Item(MsfReport.Row, 0) = MsfReport.Row
                MsfReport.Item(MsfReport.Row, 1) = Trim(SREAD.Item("RecIssNo") & "")
                MsfReport.Item(MsfReport.Row, 2) = Val(SREAD.Item("FrKm") & "")
                MsfReport.Item(MsfReport.Row, 3) = Val(SREAD.Item("ToKm") & "")
                ' Usage is filled only when a closing reading exists. Otherwise the cell stays
                ' blank, and Val reads it as 0 in every later step.
                If Val(SREAD.Item("ToKm") & "") <> 0 Then
                    MsfReport.Item(MsfReport.Row, 4) = Val(Format(Val(Format(Val(SREAD.Item("ToKm") & ""), "0.000")) - Val(Format(Val(SREAD.Item("FrKm") & ""), "0.000")), "0.000"))
                End If
                ' Running distance total, rounded to 3 decimals at each step.
                GAmt = Val(Format(Val(Format(Val(GAmt), "0.000")) + Val(Format(Val(MsfReport.Item(MsfReport.Row, 4) & ""), "0.000")), "0.000"))
                MsfReport.Item(MsfReport.Row, 5) = Val(SREAD.Item("Avg") & "")
                ' Litres = usage / AVG, e.g. 120 / 4 = 30.00. A zero AVG leaves litres blank,
                ' which avoids a division by zero.
                If Val(SREAD.Item("Avg") & "") <> 0 Then
                    MsfReport.Item(MsfReport.Row, 6) = Format(Val(MsfReport.Item(MsfReport.Row, 4) & "") / Val(SREAD.Item("Avg") & ""), "0.00")
                    OpBalWT = Val(Format(Val(Format(Val(OpBalWT), "0.00")) + Val(Format(Val(MsfReport.Item(MsfReport.Row, 6) & ""), "0.00")), "0.00"))
                End If
                ' Diesel cost = litres × OilRate, e.g. 30 × 95.50 = 2865.00. Blank litres give
                ' 0.00.
                MsfReport.Item(MsfReport.Row, 8) = Format(Val(MsfReport.Item(MsfReport.Row, 6) & "") * Val(SREAD.Item("OilRate") & ""), "0.00")
                OpBalAmt = Val(Format(Val(Format(Val(OpBalAmt), "0.00")) + Val(Format(Val(MsfReport.Item(MsfReport.Row, 8) & ""), "0.00")), "0.00"))
                MsfReport.Item(MsfReport.Row, 9) = Format(Val(SREAD.Item("OilRate") & ""), "0.00")
                ' Cash paid to the driver is OilAmt minus WaitingAmt. CashPaid sums these values
                ' without rounding the total itself.
                MsfReport.Item(MsfReport.Row, 10) = Format(Val(SREAD.Item("OilAmt") & "") - Val(SREAD.Item("WaitingAmt") & ""), "0.00")
                CashPaid = Val(Format(Val(CashPaid), "0.00")) + Val(Format(Val(MsfReport.Item(MsfReport.Row, 10) & ""), "0.00"))

                MsfReport.Item(MsfReport.Row, 11) = Format(Val(MsfReport.Item(MsfReport.Row, 8) & "") - Val(MsfReport.Item(MsfReport.Row, 10) & ""), "0.00")
                ' Running balance adds this row's column 11 to the previous row's column 19. On
                ' the first trip, the previous row is the header text, and Val reads it as 0.
                MsfReport.Item(MsfReport.Row, 19) = Format(Val(MsfReport.Item(MsfReport.Row, 11) & "") + Val(MsfReport.Item(MsfReport.Row - 1, 19) & ""), "0.00")

                MsfReport.Item(MsfReport.Row, 13) = SREAD.Item("RDate")
                MsfReport.Item(MsfReport.Row, 14) = Trim(SREAD.Item("RecIssNo") & "")
                MsfReport.Item(MsfReport.Row, 15) = Trim(SREAD.Item("YearControl") & "")
                MsfReport.Item(MsfReport.Row, 16) = Val(SREAD.Item("RefNo") & "")
                MsfReport.Item(MsfReport.Row, 17) = Trim(SREAD.Item("VehName") & "")
                MsfReport.Item(MsfReport.Row, 18) = Trim(SREAD.Item("TipperName") & "")
                MsfReport.Item(MsfReport.Row, 20) = Trim(SREAD.Item("DriverName") & "")
                MsfReport.Item(MsfReport.Row, 21) = Val(SREAD.Item("DriverCode") & "")
                MsfReport.Item(MsfReport.Row, 22) = Trim(SREAD.Item("BillNo") & "")
                MsfReport.Item(MsfReport.Row, 23) = Val(SREAD.Item("CusCode") & "")
                MsfReport.Item(MsfReport.Row, 24) = Val(SREAD.Item("RNo") & "")
                MsfReport.Item(MsfReport.Row, 25) = Val(SREAD.Item("SubCode") & "")
                MsfReport.Item(MsfReport.Row, 26) = Format(Val(SREAD.Item("OilAmt") & "") - Val(SREAD.Item("WaitingAmt") & ""), "0.00")
                ' Salary tier by usage: up to 30 gives 100, up to 60 gives 150, up to 90 gives
                ' 200, otherwise 250. For example, 45 gives 150, and a blank usage gives 100.
                If Val(MsfReport.Item(MsfReport.Row, 4) & "") <= 30 Then
                    MsfReport.Item(MsfReport.Row, 27) = 100
                ElseIf Val(MsfReport.Item(MsfReport.Row, 4) & "") > 30 And Val(MsfReport.Item(MsfReport.Row, 4) & "") <= 60 Then
                    MsfReport.Item(MsfReport.Row, 27) = 150
                ElseIf Val(MsfReport.Item(MsfReport.Row, 4) & "") > 60 And Val(MsfReport.Item(MsfReport.Row, 4) & "") <= 90 Then
                    MsfReport.Item(MsfReport.Row, 27) = 200
                Else : MsfReport.Item(MsfReport.Row, 27) = 250
                End If
                VehAmt = Val(Format(Val(Format(Val(VehAmt), "0.00")) + Val(Format(Val(MsfReport.Item(MsfReport.Row, 27) & ""), "0.00")), "0.00"))
                MsfReport.Item(MsfReport.Row, 28) = Format(Val(SREAD.Item("TollGateAmt") & ""), "0.00")
                TollGate = Val(Format(Val(Format(Val(TollGate), "0.00")) + Val(Format(Val(MsfReport.Item(MsfReport.Row, 28) & ""), "0.00")), "0.00"))
                MsfReport.Item(MsfReport.Row, 29) = Format(Val(SREAD.Item("ExAmount") & ""), "0.00")
                Others = Val(Format(Val(Format(Val(Others), "0.00")) + Val(Format(Val(MsfReport.Item(MsfReport.Row, 29) & ""), "0.00")), "0.00"))
                ' Balance to driver = cash − (diesel + salary + toll + others). For example, 5000
                ' − (2865 + 150 + 200 + 85) = 1700.00.
                MsfReport.Item(MsfReport.Row, 30) = Format(Val(Format(Val(MsfReport.Item(MsfReport.Row, 26) & ""), "0.00")) - Val(Val(Format(Val(MsfReport.Item(MsfReport.Row, 8) & ""), "0.00")) + Val(Format(Val(MsfReport.Item(MsfReport.Row, 27) & ""), "0.00")) + Val(Format(Val(MsfReport.Item(MsfReport.Row, 28) & ""), "0.00")) + Val(Format(Val(MsfReport.Item(MsfReport.Row, 29) & ""), "0.00"))), "0.00")
                ' Same running pattern as column 19. The header caption "RunningBalance" also
                ' reads as 0 for the first trip.
                MsfReport.Item(MsfReport.Row, 31) = Format(Val(MsfReport.Item(MsfReport.Row, 30) & "") + Val(MsfReport.Item(MsfReport.Row - 1, 31) & ""), "0.00")
                MsfReport.Item(MsfReport.Row, 32) = Val(SREAD.Item("DefaultWeight") & "")
                MsfReport.Item(MsfReport.Row, 7) = MsfReport.Item(MsfReport.Row, 10)
                ' With zero capacity (DefaultWeight), the cost per unit is left blank, which
                ' avoids a division by zero. Profit per unit then treats that cost as 0.
                If Val(MsfReport.Item(MsfReport.Row, 32) & "") = 0 Then
                Else : MsfReport.Item(MsfReport.Row, 33) = Val(Format(Val(Format(Val(MsfReport.Item(MsfReport.Row, 8) & ""), "0.00")) + Val(Format(Val(MsfReport.Item(MsfReport.Row, 27) & ""), "0.00")) + Val(Format(Val(MsfReport.Item(MsfReport.Row, 28) & ""), "0.00")) + Val(Format(Val(MsfReport.Item(MsfReport.Row, 29) & ""), "0.00")), "0.00")) / Val(Format(Val(MsfReport.Item(MsfReport.Row, 32) & ""), "0.00"))
                End If
                MsfReport.Item(MsfReport.Row, 34) = Format(Val(SREAD.Item("RatePerKM") & ""), "0.00")
                ' Profit per unit = revenue per unit (RatePerKM) − cost per unit. For example, 400
                ' − 330 = 70.00.
                MsfReport.Item(MsfReport.Row, 35) = Format(Val(Format(Val(MsfReport.Item(MsfReport.Row, 34) & ""), "0.00")) - Val(Format(Val(MsfReport.Item(MsfReport.Row, 33) & ""), "0.00")), "0.00")
                ' Trip profit scales profit per unit by ExKM. For example, 70 × 12 = 840.00.
                MsfReport.Item(MsfReport.Row, 36) = Format(Val(Format(Val(MsfReport.Item(MsfReport.Row, 35) & ""), "0.00")) * Val(SREAD.Item("ExKM") & ""), "0.00")

                ' Format returns text, which is converted back to Double on assignment, so each
                ' total is rounded to 2 decimals per step.
                TotAmt = Format(Val(Format(Val(TotAmt), "0.00")) + Val(Format(Val(MsfReport.Item(MsfReport.Row, 33) & ""), "0.00")), "0.00")
                TotAmt1 = Format(Val(Format(Val(TotAmt1), "0.00")) + Val(Format(Val(MsfReport.Item(MsfReport.Row, 35) & ""), "0.00")), "0.00")
                TotAmt2 = Format(Val(Format(Val(TotAmt2), "0.00")) + Val(Format(Val(MsfReport.Item(MsfReport.Row, 36) & ""), "0.00")), "0.00")
            End While
            ' Adds the TOTAL row after the last trip. With no trips, it becomes row 1, directly
            ' under the header.
            MsfReport.Rows.Count = MsfReport.Rows.Count + 1
            MsfReport.Row = MsfReport.Rows.Count - 1
            K = MsfReport.Row
            i = i + 1
            MsfReport.Item(MsfReport.Row, 3) = "TOTAL"
            MsfReport.Item(MsfReport.Row, 4) = Val(GAmt)
            MsfReport.Item(MsfReport.Row, 6) = Val(OpBalWT)
            MsfReport.Item(MsfReport.Row, 8) = Format(Val(OpBalAmt), "0.00")
            MsfReport.Item(MsfReport.Row, 10) = Format(Val(CashPaid), "0.00")
            ' Running-balance columns carry the last trip's value instead of a sum. With no trips,
            ' the row above is the header, so the value is 0.00.
            MsfReport.Item(MsfReport.Row, 19) = Format(Val(MsfReport.Item(MsfReport.Row - 1, 19) & ""), "0.00")
            MsfReport.Item(MsfReport.Row, 26) = Format(Val(CashPaid), "0.00")
            MsfReport.Item(MsfReport.Row, 27) = Val(Format(VehAmt, "0.00"))
            MsfReport.Item(MsfReport.Row, 28) = Format(Val(TollGate), "0.00")
            MsfReport.Item(MsfReport.Row, 29) = Format(Val(Others), "0.00")
            ' Recomputed from the total row's own sums with the same formula as each trip row. The
            ' result equals the sum of the per-row balances apart from rounding.
            MsfReport.Item(MsfReport.Row, 30) = Format(Val(Format(Val(MsfReport.Item(MsfReport.Row, 26) & ""), "0.00")) - Val(Val(Format(Val(MsfReport.Item(MsfReport.Row, 8) & ""), "0.00")) + Val(Format(Val(MsfReport.Item(MsfReport.Row, 27) & ""), "0.00")) + Val(Format(Val(MsfReport.Item(MsfReport.Row, 28) & ""), "0.00")) + Val(Format(Val(MsfReport.Item(MsfReport.Row, 29) & ""), "0.00"))), "0.00")
            MsfReport.Item(MsfReport.Row, 31) = Format(Val(MsfReport.Item(MsfReport.Row - 1, 31) & ""), "0.00")
            MsfReport.Item(MsfReport.Row, 7) = MsfReport.Item(MsfReport.Row, 10)
            ' These totals are sums of per-unit figures across trips, not total cost divided by
            ' total capacity.
            MsfReport.Item(MsfReport.Row, 33) = Format(Val(TotAmt), "0.00")
            MsfReport.Item(MsfReport.Row, 35) = Format(Val(TotAmt1), "0.00")
            MsfReport.Item(MsfReport.Row, 36) = Format(Val(TotAmt2), "0.00")
            P = MsfReport.Row
            ' Colours every one of the 37 columns of the TOTAL row cyan, including hidden ones.
            For j = 0 To MsfReport.Cols.Count - 1
                MsfReport.SetCellStyle(P, j, S1)
            Next
            MsfReport.Visible = True
            ' Clears only the local alias. The form's grid and its contents remain.
            MsfReport = Nothing
            scon.Close()
        End If
    End Sub

End Class
