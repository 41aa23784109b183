' Builds a per-driver trip statement in a C1FlexGrid from TravelsBill rows. Cascading combo boxes
' narrow the vehicle filter in the order sub name, division, sub product, and each Enter key moves
' focus and drops down the next list. View computes, for each trip, the distance, diesel quantity
' and cost, a salary slab, a balance and a running balance. Trips from a fixed start date up to
' the To date are loaded so the running balance includes earlier trips, and rows before the From
' date are then hidden. From the grid, Ctrl+P prints and F4 exports to an .xls file that opens in
' Excel.
Imports System.Data.SqlClient
Imports System.IO
Public Class FrmDriversAccount
    Dim ViewDate As Boolean
    Private Sub FrmDriversAccount_Activated(sender As Object, e As EventArgs) Handles Me.Activated

    End Sub

    ''' <summary>
    ''' Shows MainForm's picture again, clears the global VFrmDriversAccount flag and lets
    ''' MainForm.ViewSet refresh. CmdExit only minimizes the form, so this runs only on a real
    ''' close.
    ''' </summary>
    Private Sub FrmDriversAccount_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VFrmDriversAccount = False
        MainForm.ViewSet()
    End Sub

    ''' <summary>
    ''' Sub names come from active products with PDepartmentCode 2, and an "ALL" entry is added.
    ''' CmdView reads the driver code after a backtick in CmbParty's text.
    ''' </summary>
    Private Sub FrmDriversAccount_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CboSubName = FillComboBoxNormal(CboSubName, "Select Distinct SubShName Name from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=2 Order by Name", MainCon, "ALL")
        CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y'  and Category in('DRIVER')  Order by Name", MainCon, "ALL", 1)
    End Sub

    ''' <summary>
    ''' Runs the report in three steps: query the trips, fill one grid row per trip while
    ''' accumulating the totals, then append a total row and hide rows dated before the From date.
    ''' </summary>
    Private Sub CmdView_Click(sender As Object, e As EventArgs) Handles CmdView.Click
        Dim TotTgAmt As Double
        Dim k As Integer
        Dim TOTop As Integer
        Dim TOTDnHt As Integer
        Dim ExAmount As Double
        Dim DelBillDate As String
        Dim TotOilAmt As Double
        Dim TotOilAmt1 As Double, TotDieselAmt As Double, TotCashAmt As Double

        ' Only blank text is rejected. "ALL" passes here and, through the code parse below, turns
        ' off the driver filter.
        If Trim(CmbParty.Text) = "" Then
            MsgBox("Invalid Driver")
            Exit Sub
        End If

        ViewDate = False

        With MsfReport
            Dim Style2 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Style2 = MsfReport.Styles.Add("Yellow")
            Style2.BackColor = Color.Yellow

            Dim Style1 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Style1 = MsfReport.Styles.Add("Cyan")
            Style1.BackColor = Color.Cyan

            Dim Style9 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Style9 = MsfReport.Styles.Add("White")
            Style9.BackColor = Color.White

            Dim Style3 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Style3 = MsfReport.Styles.Add("Blue")
            Style3.BackColor = Color.MediumPurple

            Dim Style6 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Style6 = MsfReport.Styles.Add("Green")
            Style6.BackColor = Color.LightGreen

            Dim Style8 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Style8 = MsfReport.Styles.Add("Rose")
            Style8.BackColor = Color.DeepPink

            Dim Style7 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Style7 = MsfReport.Styles.Add("Gray")
            Style7.BackColor = Color.LightGray

            Dim Style4 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Style4 = MsfReport.Styles.Add("Orange")
            Style4.BackColor = Color.Orange

            Dim Style5 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Style5 = MsfReport.Styles.Add("Red")
            Style5.BackColor = Color.LightPink


            Dim SkSqlCn As New SqlClient.SqlConnection
            Dim SKINDIANLocal As SqlClient.SqlDataReader

            Dim Sqlstr As String

            Sqlstr = ""
            SkSqlCn.ConnectionString = TranStr
            SkSqlCn.Open()

            MsfReport.Visible = True
            ' The lookups read MAINDB's Customer, SubProduct and Division tables. AVG takes Pieces
            ' from the newest active VehicleMilage row whose FrDate is on or before the trip date.
            ' Deleted rows (de = 'Y') are skipped. The From date is deliberately left out of the
            ' WHERE clause so that earlier trips still feed the running balance.
            Sqlstr = "select 0 Sno,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where Cuscode=D.DriverCode) DriverName" & _
                ",(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where Subcode=D.SubCode) VehName" & _
                ",(select top 1 Division from " & MAINDB & ".Dbo.Division where DivisionCode=(select top 1 DivisionCode from " & MAINDB & ".Dbo.SubProduct where Subcode=D.SubCode)) TipperName" & _
                ",(select top 1 Pieces from " & MAINDB & ".Dbo.VehicleMilage where Subcode=D.SubCode and isnull(Active,'')<>'N' and FrDate<=D.RDate Order by FrDate Desc) AVG" & _
                ",* from TravelsBill D where isnull(de,'')<>'Y' and Rdate Between '02/Jul/2018' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            ' Takes the text after the backtick as the driver code. For "Name`12", InStr gives 5,
            ' Mid from 6 gives "12", and the filter becomes DriverCode = 12. For "ALL" there is no
            ' backtick, so InStr is 0, Mid returns the whole text, Val is 0 and no driver filter
            ' is added.
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
                Sqlstr = Sqlstr & " and isnull(D.DriverCode,0)=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ""
            End If
            ' Any non-empty sub product text is matched exactly against SubProName, with
            ' apostrophes doubled so the text stays inside its SQL literal.
            If Trim(CboSubProduct.Text) <> "" Then
                Sqlstr = Sqlstr & " and isnull(D.SubCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where SubProName='" & Replace(Trim(CboSubProduct.Text), "'", "''") & "') "
            End If

            ' Sno is a constant 0, so rows are ordered by driver, then date, then opening km. The
            ' running balance follows this order and does not reset when the driver changes.
            Sqlstr = Sqlstr & " order by Sno,DriverName,DriverCode,RDate,FrKm,RecIssNo "

            ' The reader comes from SKDATA on TranCon and is read to the end in the loop below.
            SKINDIANLocal = SKDATA(Sqlstr, TranCon)
            SkSqlCn.Close()
            ' Resets the grid to a single header row with 22 columns. Every View rebuilds the grid
            ' from scratch.
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 22
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Trip"
            .Cols(0).Width = 30
            .Item(.Row, 1) = "Date"
            .Cols(1).Width = 100
            .Item(.Row, 2) = "Open"
            .Cols(2).Width = 100
            .Cols(2).Visible = False
            .Item(.Row, 3) = "Close"
            .Cols(3).Width = 100
            .Cols(3).Visible = False
            .Item(.Row, 4) = "Drived"
            .Cols(4).Width = 100
            .Item(.Row, 5) = "AVG/MILE"
            .Cols(5).Width = 75
            .Cols(5).Visible = False
            .Item(.Row, 6) = "Total Diesel"
            .Cols(6).Width = 75
            .Cols(6).Visible = False
            .Item(.Row, 7) = "DIESEL COST"
            .Cols(7).Width = 60
            .Cols(7).Visible = False
            .Item(.Row, 8) = "Diesel Cost"
            .Cols(8).Width = 90
            .Cols(8).Visible = False
            .Item(.Row, 9) = "Rate/KM"
            .Cols(9).Width = 60
            .Cols(9).Visible = False
            .Item(.Row, 10) = "CashPaid To Driver"
            .Cols(10).Width = 125
            .Item(.Row, 11) = "TripSalary"
            .Cols(11).Width = 75
            .Item(.Row, 12) = "Place"
            .Cols(12).Visible = False
            .Item(.Row, 13) = "RDate"
            .Cols(13).Visible = False
            .Item(.Row, 14) = "BillNo"
            .Cols(14).Visible = False
            .Item(.Row, 15) = "YearControl"
            .Cols(15).Visible = False
            .Item(.Row, 16) = "RefNo"
            .Cols(16).Visible = False
            .Item(.Row, 17) = "VehicleNo"
            .Cols(17).Visible = False
            .Item(.Row, 18) = "TollGate"
            .Cols(18).Width = 100
            .Item(.Row, 19) = "Others"
            .Cols(19).Width = 100
            .Item(.Row, 20) = "Balance To DriverA/c"
            .Cols(20).Width = 135
            .Item(.Row, 21) = "RunningBalance"
            .Cols(21).Width = 135

            ' SNoCount numbers the trips within one date, and DelBillDate holds the date of the
            ' previous row.
            Dim SNoCount As Integer = 0
            DelBillDate = ""
            TotDieselAmt = 0
            TotOilAmt1 = 0
            TotOilAmt = 0
            TotTgAmt = 0
            ExAmount = 0


            Do While SKINDIANLocal.Read
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                ' The trip number restarts at 1 whenever the formatted date changes. Three rows
                ' dated d, d, d+1 get the numbers 1, 2, 1.
                If Not Trim(DelBillDate) = Format(SKINDIANLocal("RDate"), "dd/MMM/yyyy") Then
                    SNoCount = 0 : DelBillDate = Format(SKINDIANLocal("RDate"), "dd/MMM/yyyy")
                End If
                SNoCount = SNoCount + 1
                .Item(.Row, 0) = SNoCount
                .Item(.Row, 1) = Format(SKINDIANLocal("RDate"), "dd/MMM/yyyy")
                .Item(.Row, 2) = Val(SKINDIANLocal("FrKm") & "")
                .Item(.Row, 3) = Val(SKINDIANLocal("ToKm") & "")
                ' Distance is filled only when ToKm is non-zero, so an open trip leaves the cell
                ' empty and it counts as 0 in every later formula. For example, FrKm 1200.5 and
                ' ToKm 1250 give 49.5.
                If Not Val(.Item(.Row, 3) & "") = 0 Then
                    .Item(.Row, 4) = Val(Format(Val(Format(Val(SKINDIANLocal("ToKm") & ""), "0.000")) - Val(Format(Val(SKINDIANLocal("FrKm") & ""), "0.000")), "0.000"))
                End If
                ' Despite its name, TotOilAmt accumulates distance, rounded to three decimals at
                ' each step.
                TotOilAmt = Val(Format(Val(Format(Val(TotOilAmt), "0.000")) + Val(Format(Val(.Item(.Row, 4) & ""), "0.000")), "0.000"))
                .Item(.Row, 5) = Val(SKINDIANLocal("Avg") & "")
                ' Column 6 is distance divided by AVG, and it stays empty when AVG is 0. For
                ' example, 49.5 / 5 gives 9.90, which is then added to TotOilAmt1.
                If Not Val(SKINDIANLocal("Avg") & "") = 0 Then
                    .Item(.Row, 6) = Format(Val(.Item(.Row, 4) & "") / Val(SKINDIANLocal("Avg") & ""), "0.00")
                    TotOilAmt1 = Val(Format(Val(Format(Val(TotOilAmt1), "0.00")) + Val(Format(Val(.Item(.Row, 6) & ""), "0.00")), "0.00"))
                End If
                ' Diesel cost is column 6 times OilRate. An empty column 6 gives 0.00. For
                ' example, 9.90 × 90 gives 891.00.
                .Item(.Row, 8) = Format(Val((.Item(.Row, 6) & "")) * Val(SKINDIANLocal("OilRate") & ""), "0.00")
                TotDieselAmt = Val(Format(Val(Format(Val(TotDieselAmt), "0.00")) + Val(Format(Val(.Item(.Row, 8) & ""), "0.00")), "0.00"))
                ' Rate per km is OilRate divided by AVG. For example, 90 / 5 gives 18.00. It is
                ' skipped when AVG is 0.
                If Not Val(.Item(.Row, 5) & "") = 0 Then
                    .Item(.Row, 9) = Format((Val(SKINDIANLocal("OilRate") & "") / Val(.Item(.Row, 5) & "")), "0.00")
                End If
                ' Cash paid to the driver is OilAmt minus WaitingAmt.
                .Item(.Row, 10) = Format(Val(SKINDIANLocal("OilAmt") & "") - Val(SKINDIANLocal("WaitingAmt") & ""), "0.00")
                TotCashAmt = Val(Format(Val(Format(Val(TotCashAmt), "0.00")) + Val(Format(Val(.Item(.Row, 10) & ""), "0.00")), "0.00"))
                ' Trip salary is chosen by distance slab: up to 30 gives 100, over 30 up to 60
                ' gives 150, over 60 up to 90 gives 200, and above that gives 250. A trip of 49.5
                ' gets 150. An empty distance counts as 0 and gets 100.
                If Val(.Item(.Row, 4) & "") <= 30 Then
                    .Item(.Row, 11) = 100
                ElseIf (Val(.Item(.Row, 4) & "") > 30 And Val(.Item(.Row, 4) & "") <= 60) Then
                    .Item(.Row, 11) = 150
                ElseIf (Val(.Item(.Row, 4) & "") > 60 And Val(.Item(.Row, 4) & "") <= 90) Then
                    .Item(.Row, 11) = 200
                Else
                    .Item(.Row, 11) = 250
                End If
                .Item(.Row, 12) = Trim(SKINDIANLocal("EndPlace") & "")
                .Item(.Row, 13) = SKINDIANLocal("RDate")
                .Item(.Row, 14) = Trim(SKINDIANLocal("BillNo") & "")
                .Item(.Row, 15) = Trim(SKINDIANLocal("YearControl") & "")
                .Item(.Row, 16) = Val(SKINDIANLocal("RefNo") & "")
                .Item(.Row, 17) = Trim(SKINDIANLocal("VehName") & "")
                .Item(.Row, 18) = Format(Val(SKINDIANLocal("TollGateAmt") & ""), "0.00")
                TotTgAmt = Val(Format(Val(Format(Val(TotTgAmt), "0.00")) + Val(Format(Val(.Item(.Row, 18) & ""), "0.00")), "0.00"))

                .Item(.Row, 19) = Format(Val(SKINDIANLocal("ExAmount") & ""), "0.00")
                ExAmount = Val(Format(Val(Format(Val(ExAmount), "0.00")) + Val(Format(Val(.Item(.Row, 19) & ""), "0.00")), "0.00"))
                ' Balance is diesel cost plus salary plus toll plus others, minus cash. For
                ' example, 891 + 150 + 50 + 0 − 1000 gives 91.00.
                .Item(.Row, 20) = Format(Val(Val(.Item(.Row, 8) & "") + Val(.Item(.Row, 11) & "") + Val(.Item(.Row, 18) & "") + Val(.Item(.Row, 19) & "")) - Val(.Item(.Row, 10) & ""), "0.00")
                ' Adds this row's balance to the previous row's running balance. For the first
                ' trip the previous row is the header, whose text gives Val 0, so the running
                ' total starts from the first balance.
                .Item(.Row, 21) = Format((Val(Val(.Item(.Row, 20) & "")) + Val(.Item(.Row - 1, 21) & "")), "0.00")

            Loop
            ' The total row comes after all the trips. Column 7 is total diesel cost divided by
            ' total diesel quantity, and column 9 is total diesel cost divided by total distance.
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            TOTop = .Row
            .Item(.Row, 3) = "TOTAL"
            .Item(.Row, 4) = Val(TotOilAmt)
            .Item(.Row, 6) = Val(TotOilAmt1)
            .Item(.Row, 7) = Format(Val(TotDieselAmt) / Val(TotOilAmt1), "0.00")
            .Item(.Row, 8) = Format(Val(TotDieselAmt), "0.00")
            .Item(.Row, 9) = Format(Val(TotDieselAmt) / Val(TotOilAmt), "0.00")
            .Item(.Row, 10) = Format(Val(TotCashAmt), "0.00")
            ' The closing running balance copies the last trip's value. With no trips it reads the
            ' header text, which gives 0.00.
            .Item(.Row, 21) = Format(Val(.Item(.Row - 1, 21) & ""), "0.00")
            TOTDnHt = .Row
            For k = 0 To .Cols.Count - 1
                ' Only the total row gets the Cyan style.
                .SetCellStyle(TOTDnHt, k, Style1)
            Next


            ' Trips before the From date were still loaded so they count in the running balance;
            ' here they are only hidden. Every row before the From date is hidden, whatever
            ' order the drivers come in. Rows.Count - 2 keeps the
            ' total row out of the loop.
            For i = 1 To MsfReport.Rows.Count - 2
                ' The grid date text is converted back to a Date for the comparison.
                Dim dtm As Date = Trim(.Item(i, 1) & "")
                ' Formatting the From date to day precision and converting it back drops the time
                ' of day, so trips on the From date itself stay visible.
                Dim FrDt As Date = Format(DtpFrDate.Value, "dd/MMM/yyyy")
                If dtm >= FrDt Then Continue For
                .Rows(i).Visible = False
            Next
            .Visible = True

        End With
    End Sub

    ''' <summary>
    ''' Enter moves to the From date. F1 reloads the driver list from the Operator table (OperType
    ''' DRIVER) instead of the Customer table used on load.
    ''' </summary>
    Private Sub CmbParty_KeyDown(sender As Object, e As KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CmbParty = FillComboBox1(CmbParty, "select OperName Name,CusCode Code from Operator where isnull(OperType,'') in('DRIVER')  Order by Name", MainCon, "ALL", 1)
        End If
    End Sub

    Private Sub CmbParty_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbParty.SelectedIndexChanged

    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click

    End Sub

    ''' <summary>
    ''' Focused combos turn yellow, and Leave turns them back to white.
    ''' </summary>
    Private Sub CboSubName_Enter(sender As Object, e As EventArgs) Handles CboSubName.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' When the sub name is specific, Enter fills the divisions for it without an "ALL" entry. If
    ''' exactly one division matches, it is selected and the same Enter event is passed to
    ''' CboDivision_KeyDown, which skips ahead. Otherwise all divisions are listed with "ALL", and
    ''' focus moves to the division list with F4 sent to drop it down.
    ''' </summary>
    Private Sub CboSubName_KeyDown(sender As Object, e As KeyEventArgs) Handles CboSubName.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Not Trim(CboSubName.Text) = "" And Not UCase(Trim(CboSubName.Text)) = "ALL" Then
                CboDivision = FillComboBoxNormal(CboDivision, "Select Distinct Division Name from Division where DivisionCode in(Select DivisionCode from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=2 and isnull(SubShName,'')='" & Replace(Trim(CboSubName.Text), "'", "''") & "')  Order by Name", MainCon, "")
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
            ' F1 reloads the sub name list the same way as form load.
            CboSubName = FillComboBoxNormal(CboSubName, "Select Distinct SubShName Name from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=2 Order by Name", MainCon, "ALL")
        End If
    End Sub

    Private Sub CboSubName_Leave(sender As Object, e As EventArgs) Handles CboSubName.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboSubName_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboSubName.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Sets BackColor late-bound on whatever object is passed in. Pattern 1 gives yellow, 2 gives
    ''' transparent, and anything else gives white. An object without BackColor fails at run time.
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

    Private Sub CboDivision_Enter(sender As Object, e As EventArgs) Handles CboDivision.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter fills the sub product list using whichever of division and sub name are specific,
    ''' which gives four query variants. When both are specific and only one product matches, it is
    ''' selected and Enter is passed on to CboSubProduct_KeyDown, which moves to the driver list.
    ''' </summary>
    Private Sub CboDivision_KeyDown(sender As Object, e As KeyEventArgs) Handles CboDivision.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Not Trim(CboDivision.Text) = "" And Not UCase(Trim(CboDivision.Text)) = "ALL" Then
                If Not Trim(CboSubName.Text) = "" And Not UCase(Trim(CboSubName.Text)) = "ALL" Then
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
                If Not Trim(CboSubName.Text) = "" And Not UCase(Trim(CboSubName.Text)) = "ALL" Then
                    CboSubProduct = FillComboBoxNormal(CboSubProduct, "Select Distinct SubProName Name from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=2 and isnull(SubShName,'')='" & Replace(Trim(CboSubName.Text), "'", "''") & "' Order by Name", MainCon, "")
                Else
                    CboSubProduct = FillComboBoxNormal(CboSubProduct, "Select Distinct SubProName Name from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=2  Order by Name", MainCon, "")
                End If
            End If
            CboSubProduct.Focus()
            SendKeys.Send("{F4}")
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 rebuilds the division list with an "ALL" entry, filtered by the sub name when it
            ' is specific.
            If Not Trim(CboSubName.Text) = "" And Not UCase(Trim(CboSubName.Text)) = "ALL" Then
                CboDivision = FillComboBoxNormal(CboDivision, "Select Distinct Division Name from Division Name where DivisionCode in(Select DivisionCode from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=2 and isnull(SubShName,'')='" & Replace(Trim(CboSubName.Text), "'", "''") & "')  Order by Name", MainCon, "ALL")
            Else
                CboDivision = FillComboBoxNormal(CboDivision, "Select Distinct Division Name from Division Name where DivisionCode in(Select DivisionCode from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=2) Order by Name", MainCon, "ALL")
            End If
        End If
    End Sub

    Private Sub CboDivision_Leave(sender As Object, e As EventArgs) Handles CboDivision.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboDivision_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboDivision.SelectedIndexChanged

    End Sub

    Private Sub CboSubProduct_Enter(sender As Object, e As EventArgs) Handles CboSubProduct.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves to the driver list. F1 repeats the four-way sub product fill that CboDivision's
    ''' Enter performs.
    ''' </summary>
    Private Sub CboSubProduct_KeyDown(sender As Object, e As KeyEventArgs) Handles CboSubProduct.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmbParty.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            If Not Trim(CboDivision.Text) = "" And Not UCase(Trim(CboDivision.Text)) = "ALL" Then
                If Not Trim(CboSubName.Text) = "" And Not UCase(Trim(CboSubName.Text)) = "ALL" Then
                    CboSubProduct = FillComboBoxNormal(CboSubProduct, "Select Distinct SubProName Name from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=2 and isnull(SubShName,'')='" & Replace(Trim(CboSubName.Text), "'", "''") & "' and DivisionCode in(select top 1 DivisionCode from Division where Division='" & Replace(Trim(CboDivision.Text), "'", "''") & "') Order by Name", MainCon, "")
                Else
                    CboSubProduct = FillComboBoxNormal(CboSubProduct, "Select Distinct SubProName Name from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=2 and DivisionCode in(select top 1 DivisionCode from Division where Division='" & Replace(Trim(CboDivision.Text), "'", "''") & "') Order by Name", MainCon, "")
                End If
            Else
                If Not Trim(CboSubName.Text) = "" And Not UCase(Trim(CboSubName.Text)) = "ALL" Then
                    CboSubProduct = FillComboBoxNormal(CboSubProduct, "Select Distinct SubProName Name from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=2 and isnull(SubShName,'')='" & Replace(Trim(CboSubName.Text), "'", "''") & "' Order by Name", MainCon, "")
                Else
                    CboSubProduct = FillComboBoxNormal(CboSubProduct, "Select Distinct SubProName Name from SubProduct where isnull(Active,'')<>'N' and PDepartmentCode=2  Order by Name", MainCon, "")
                End If
            End If
        End If
    End Sub

    Private Sub CboSubProduct_Leave(sender As Object, e As EventArgs) Handles CboSubProduct.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboSubProduct_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboSubProduct.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Key code 13 is Enter.
    ''' </summary>
    Private Sub DtpFrDate_KeyDown(sender As Object, e As KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = 13 Then DtpToDate.Focus()
    End Sub

    ''' <summary>
    ''' Enter on the To date runs the report directly, passing SKClick as the event arguments.
    ''' </summary>
    Private Sub DtpToDate_KeyDown(sender As Object, e As KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus()
            Call CmdView_Click(CmdView, SKClick)
        End If
    End Sub

    ''' <summary>
    ''' Minimizes rather than closes, so the FormClosed cleanup does not run and the grid keeps its
    ''' contents.
    ''' </summary>
    Private Sub CmdExit_Click(sender As Object, e As EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub
    ''' <summary>
    ''' On the grid, Ctrl+P prints and F4 exports. This F4 is separate from the F4 that SendKeys
    ''' uses to drop down the combos.
    ''' </summary>
    Private Sub MsfReport_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MsfReport.KeyDown

        If (e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control) Then
            Dim sTitle As String

            sTitle = Trim(CboSubProduct.Text)
            ' The title carries the sub product text and both dates, so the printout shows the
            ' whole From–To range even though earlier rows were loaded.
            sTitle = "VEHICLE REPORT " & sTitle & " FROM " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")

            ' Shows page setup, preview and print dialogs, fits the grid to the page width, and
            ' adds a "Page x of y" footer.
            MsfReport.PrintGrid("VEHICLEREPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, sTitle, vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Windows.Forms.Keys.F4 Then
            Dim saveFileDialog As New SaveFileDialog()
            Dim SFileName As String = ""
            saveFileDialog.Filter = "(*.xls)|*.xls"
            If (saveFileDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
                SFileName = saveFileDialog.FileName
            End If
            saveFileDialog.Dispose()

            ' A cancelled dialog leaves the file name empty and stops here.
            If Trim(SFileName) = "" Then MsgBox("InValid File") : Exit Sub

            ' Fixed cells are included so the header row reaches the file. The file is written
            ' before Excel is looked for.
            MsfReport.SaveExcel(SFileName, "VEHICLEREPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)

            Dim ObjExcel As Object
            Dim objWorkBook As Object

            ' NewExcel returns Nothing when no Excel automation object is available. Otherwise the
            ' saved workbook is opened late-bound and the Excel window is shown.
            ObjExcel = NewExcel()

            If ObjExcel Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", vbCritical)
            Else
                objWorkBook = ObjExcel.Workbooks
                objWorkBook.Open(SFileName)
                ObjExcel.Visible = True
            End If
        End If
    End Sub
End Class
