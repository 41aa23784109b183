Imports System.IO
Imports System.Data.SqlClient
''' <summary>
''' Windows form that lists sales bills for a date range in the MsfReport grid. Each bill gets one
''' header row, and each further material or rate line gets a short continuation row, with a
''' highlighted totals row at the end. From a listed bill the user can open the bill in
''' FrmCrusherSales or the party statement in FrmStatement, soft-delete the bill across several
''' tables in one transaction, print the grid, or export it to Excel.
''' </summary>
Public Class FrmSalesRegisterQ
    Dim PrjCode As Integer
    Dim DtpOrderDates As Date
    
    Dim addressShow As Boolean
    Dim EntMode As Integer, AddressMode As Integer
    Dim Ecuscode As Double
    Dim CusCode As Double
    Dim ViewDate As Boolean
    Dim BulkRateRandom As Boolean
    Dim EIntLineSet As Integer
    Dim AddLessFlag As String
    Dim SearchStr As String = ""
    Dim AddLessCode As Double
    Dim IntLineSet As Integer
    Dim CreditBalAllow As Boolean
    Dim ActRate As Double
    Dim BottomPrint As String
    Dim PurRate As Double, AgentCode As Double
    Dim R As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim StrColumn As String
    Dim StrInsert As String
    ''' <summary>
    ''' Transaction opened on TranCon by the Delete key path; every soft-delete update runs inside
    ''' it and is committed or rolled back together at UpErr.
    ''' </summary>
    Dim TRANS As SqlTransaction
    Dim MAINS As SqlClient.SqlTransaction
    Dim YearNo As String
    Dim cmd1 As New SqlClient.SqlCommandBuilder
    Dim ada1 As New SqlClient.SqlDataAdapter
    Dim rsc As New DataTable
    Dim WholeSale1 As Double, WholeSale2 As Double, WholeSale3 As Double, WholeSale4 As Double, WholeSale5 As Double
    Dim TxtOrderNo As String 'BillNo
    Dim OrderRecIssNo As Long 'RECISSNO
    Private Sub FrmSalesRegisterQ_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
    End Sub

    ''' <summary>
    ''' On close the main form's picture is shown again and the open-form flag is cleared. If
    ''' ReturnSet1 says this form was reached from the day report, that report is reopened and the
    ''' marker is cleared, so the return happens only once.
    ''' </summary>
    Private Sub FrmSalesRegisterQ_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VFrmSalesRegister = False
        MainForm.ViewSet()

        If ReturnSet1 = "DAYREPORT" Then
            MainForm.MnuDaySummary_Click(MainForm.MnuDayReport, SKClick)
            ReturnSet1 = ""

        End If
    End Sub

    Private Sub FrmSalesRegisterQ_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Party list holds non-deleted customers of category CUSTOMER plus an "ALL" entry; T is
        ' spliced into the SQL as it stands. CmdView_Click reads the customer code from the text
        ' after a backtick in the chosen entry.
        CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' " & T & " and Category in('CUSTOMER') " & T & " Order by Name", MainCon, "ALL", 1)
        CboMeterial = FillComboBoxNormal(CboMeterial, "Select SubProName Name from Subproduct S where isnull(Active,'')<>'N' " & T & " and isnull(Sales,'')='Y' Order by Name", MainCon, "ALL")
        ' These entries must match the exact strings CmdView_Click tests; "ALL" adds no type
        ' filter.
        With CboType
            .Items.Clear()
            .Items.Add("ALL")
            .Items.Add("DELIVERY SALES")
            .Items.Add("CRUSHER SALES")
            .Text = .Items(0)
        End With

    End Sub

    ''' <summary>
    ''' Builds one grouped query over Sales for the chosen dates and filters, reads it through
    ''' SKDATA on TranCon, and rebuilds the grid from scratch. It is also called after the To date's
    ''' Enter key and after a successful delete, so it must leave the grid in its full 22-column
    ''' layout each time.
    ''' </summary>
    Public Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        With MsfReport
            ViewDate = False
            Dim StrSql As SqlClient.SqlCommand
            Dim CstyleR As C1.Win.C1FlexGrid.CellStyle
            Dim CstyleY As C1.Win.C1FlexGrid.CellStyle
            Dim CstyleW As C1.Win.C1FlexGrid.CellStyle
            Dim CstyleB As C1.Win.C1FlexGrid.CellStyle
            Dim CstyleG As C1.Win.C1FlexGrid.CellStyle
            Dim CstyleGamble As C1.Win.C1FlexGrid.CellStyle
            Dim CstyleO As C1.Win.C1FlexGrid.CellStyle
            Dim CstyleR1 As C1.Win.C1FlexGrid.CellStyle

            Dim RS As SqlDataReader
            CstyleY = .Styles.Add("Yellow")
            CstyleY.BackColor = Color.Yellow

            ' CstyleR (named Cyan, bold, 10 pt) is the style applied to the totals row at the end
            ' of this method.
            CstyleR = .Styles.Add("Cyan")
            CstyleR.BackColor = Color.Cyan
            CstyleR.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)

            CstyleW = .Styles.Add("White")
            CstyleW.BackColor = Color.White

            CstyleB = .Styles.Add("Blue")
            CstyleB.BackColor = Color.MediumPurple

            CstyleG = .Styles.Add("Green")
            CstyleG.BackColor = Color.LightGreen

            CstyleGamble = .Styles.Add("Rose")
            CstyleGamble.BackColor = Color.DeepPink

            CstyleR1 = .Styles.Add("Gray")
            CstyleR1.BackColor = Color.LightGray

            CstyleO = .Styles.Add("Orange")
            CstyleO.BackColor = Color.Orange

            CstyleR1 = .Styles.Add("Red")
            CstyleR1.BackColor = Color.LightPink
            Dim Cn As New SqlClient.SqlConnection
            Dim MssqlDate As String
            Dim MssqlDate1 As String
            Dim MssqlDateV As String
            Dim StrSqlD As String = ""
            Dim I As Integer
            Dim idV As Integer
            Dim R As Integer
            Dim P As Integer
            Dim SnoV As String
            ' Seeded with text that a real RecIssNo should not match, so the first record read
            ' opens a new bill header row.
            Dim BillNoV As String = "xxxxxxxxxxx"
            Dim BillPartyV As String = ""
            ' ValueCalc and OPA are report-wide sums of amount and received; TSum is the running
            ' amount of the current bill only and is reset at each new bill; TC is the report-wide
            ' quantity.
            Dim ValueCalc As Double = 0
            Dim TSum As Double = 0
            Dim TP As Double = 0
            Dim TC As Double = 0
            Dim OPA As Double = 0

            Cn.ConnectionString = TranStr
            Cn.Open()
            .Visible = True

            ' RecIssNo is aliased BillNos and is the number shown and compared to detect a new
            ' bill; UpTimes is the latest update time within the group. Operator and party names
            ' come from MAINDB by correlated subqueries.
            StrSqlD = "select D.TCusCode,max(UpTime) UpTimes,BillNo,RDate,RecIssNo BillNos,(Select Top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) UserName,Convert(varchar,RDate,103) BillDate,(Select top 1 CusName From " & MAINDB & ".Dbo.Customer "
            StrSqlD = StrSqlD & " where CusCode=D.TCusCode) Partyname,VehicleNo,"

            ' For these company codes the kilometre readings are read from a database named SRR82
            ' followed by the last four characters of TRANDB. For example, with TRANDB "ABC1234",
            ' Len is 7 and Mid from 4 gives "1234", so the table is SRR821234.Dbo.TravelsBill.
            ' Other companies read TravelsBill in TRANDB itself.
            If UCase(Trim(compcode)) = "SRR80" Or UCase(Trim(compcode)) = "SRR81" Or UCase(Trim(compcode)) = "SRR82" Or UCase(Trim(compcode)) = "SRRAP" Then

                ' Each reading takes the first non-deleted, non-zero value matching the bill's
                ' full key. It is null when none exists, and the loop turns that into 0.
                StrSqlD = StrSqlD & "(select top 1 FrKM from SRR82" & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo.TravelsBill where BillNo=D.BillNo and isnull(de,'')<>'Y' and isnull(FrKM,0)<>0 and RefNo=D.RefNo and RDate=D.RDate and YearControl=D.YearControl and RecIssNo=D.RecIssNo) FrKM, "

                StrSqlD = StrSqlD & "(select top 1 ToKM from SRR82" & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo.TravelsBill where BillNo=D.BillNo and isnull(de,'')<>'Y' and isnull(ToKM,0)<>0 and RefNo=D.RefNo and RDate=D.RDate and YearControl=D.YearControl and RecIssNo=D.RecIssNo) ToKM, "

                StrSqlD = StrSqlD & "(select top 1 KM from SRR82" & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo.TravelsBill where BillNo=D.BillNo and isnull(de,'')<>'Y' and isnull(KM,0)<>0 and RefNo=D.RefNo and RDate=D.RDate and YearControl=D.YearControl and RecIssNo=D.RecIssNo) KM, "



            Else
                StrSqlD = StrSqlD & "(select top 1 FrKM from " & TRANDB & ".Dbo.TravelsBill where BillNo=D.BillNo and isnull(de,'')<>'Y' and isnull(FrKM,0)<>0 and RefNo=D.RefNo and RDate=D.RDate and YearControl=D.YearControl and RecIssNo=D.RecIssNo) FrKM, "

                StrSqlD = StrSqlD & "(select top 1 ToKM from " & TRANDB & ".Dbo.TravelsBill where BillNo=D.BillNo and isnull(de,'')<>'Y' and isnull(ToKM,0)<>0 and RefNo=D.RefNo and RDate=D.RDate and YearControl=D.YearControl and RecIssNo=D.RecIssNo) ToKM, "

                StrSqlD = StrSqlD & "(select top 1 KM from " & TRANDB & ".Dbo.TravelsBill where BillNo=D.BillNo and isnull(de,'')<>'Y' and isnull(KM,0)<>0 and RefNo=D.RefNo and RDate=D.RDate and YearControl=D.YearControl and RecIssNo=D.RecIssNo) KM, "

            End If

            StrSqlD = StrSqlD & " (Select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) MeterialName,sum(Pieces) Qty,MRP Rate,sum(Total) Total,"

            ' Received is the sum of 'R' collection amounts for the bill and customer. It repeats
            ' on every grouped row of the same bill, which is why the loop takes it only from the
            ' bill's first row.
            StrSqlD = StrSqlD & " (select SUM(case when RecIss='R' then Amount else 0 end) from Collection where BillNo=D.BillNo and CusCode=D.TCusCode and ISNULL(de,'')<>'Y') Recd,"

            ' Hold 'D' marks delivery sales; any other value, including null, is shown as crusher
            ' sales.
            StrSqlD = StrSqlD & " (case when isnull(Hold,'')<>'D' then 'CRUSHER SALES' else 'DELIVRY SALES' end) SalesType, "

            ' Sno is the constant 0, so the ordering below is in effect by RDate and then
            ' RecIssNo.
            StrSqlD = StrSqlD & " isnull(DeliveryPlace,'') DeliveryPlace,Tcuscode,RefNo,YearControl,0 Sno"
            ' Both dates are sent as dd/MMM/yyyy text literals and the range includes both ends.
            StrSqlD = StrSqlD & " from Sales D where isnull(de,'')<>'Y' and Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            ' The code is the text after the first backtick. "PARTY`125" gives InStr 6 and Mid
            ' "125", so the filter is code 125. "ALL" has no backtick: InStr returns 0, Mid from 1
            ' returns "ALL", Val gives 0, and no party filter is added.
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then : StrSqlD = StrSqlD & " and isnull(D.TCusCode,0)=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & "" : End If

            ' The material name is mapped to a SubCode with a top 1 lookup; a blank entry or "ALL"
            ' adds no filter. Single quotes are doubled so the name stays inside its literal.
            If Trim(CboMeterial.Text) <> "" And UCase(Trim(CboMeterial.Text)) <> "ALL" Then : StrSqlD = StrSqlD & " and isnull(D.SubCode,0)=(Select top 1 SubCode from " & MAINDB & ".Dbo.SubProduct where SubProName='" & Replace(Trim(CboMeterial.Text), "'", "''") & "') " : End If
            If Trim(CboVehicle.Text) <> "" Then : StrSqlD = StrSqlD & " and isnull(VehicleNo,'')='" & Replace(Trim(CboVehicle.Text), "'", "''") & "' " : End If

            ' These filters test the same Hold rule as the SalesType column, so the filter and the
            ' displayed type agree.
            If UCase(Trim(CboType.Text)) = "DELIVERY SALES" Then
                StrSqlD = StrSqlD & " and isnull(D.Hold,'')='D' "
            ElseIf UCase(Trim(CboType.Text)) = "CRUSHER SALES" Then
                StrSqlD = StrSqlD & " and isnull(D.Hold,'')<>'D' "
            End If

            ' Grouping by SubCode, MRP and UpStaff as well as the bill key splits one bill into a
            ' separate row for each material, rate and updating staff member. The loop below folds
            ' those rows back under one header.
            StrSqlD = StrSqlD & " group by isnull(DeliveryPlace,''),UpStaff,(case when isnull(Hold,'')<>'D' then 'CRUSHER SALES' else 'DELIVRY SALES' end),MRP,SubCode,(case when isnull(Hold,'')<>'D' then 'CRUSHER SALES' else 'DELIVERY SALES' end),BillNo,RefNo,YearControl,RecIssNo,RDate,Tcuscode,VehicleNo  "

            ' Rows of one bill come out next to each other only because they share RDate and
            ' RecIssNo; the loop depends on that adjacency to detect bill changes.
            StrSqlD = StrSqlD & " order by Sno,RDate,RecIssNo"

            RS = SKDATA(StrSqlD, TranCon)
            ' The grid is reset to just the header row. Columns 14 to 18 are hidden keys that the
            ' double-click, Enter and Delete handlers read back to find the selected bill; columns
            ' 19 to 21 show the kilometre readings.
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 22
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Sno"
            .Cols.Item(0).Width = 30

            .Item(.Row, 1) = "Date"
            .Cols.Item(1).Width = 150

            .Item(.Row, 2) = "BillNo"
            .Cols.Item(2).Width = 60

            .Item(.Row, 3) = "UserName"
            .Cols.Item(3).Width = 100

            .Item(.Row, 4) = "PartyName"
            .Cols.Item(4).Width = 200

            .Item(.Row, 5) = "VehicleNo"
            .Cols.Item(5).Width = 100


            .Item(.Row, 6) = "Meterial Name"
            .Cols.Item(6).Width = 75

            .Item(.Row, 7) = "Qty"
            .Cols.Item(7).Width = 75

            .Item(.Row, 8) = "Rate"
            .Cols.Item(8).Width = 65

            .Item(.Row, 9) = "Total"
            .Cols.Item(9).Width = 100

            .Item(.Row, 10) = "Received"
            .Cols.Item(10).Width = 100

            .Item(.Row, 11) = "Balance"
            .Cols.Item(11).Width = 100

            .Item(.Row, 12) = "Sales Type"
            .Cols.Item(12).Width = 100

            .Item(.Row, 13) = "Place"
            .Cols.Item(13).Width = 100

            ' The hidden columns start here: RDate, the real BillNo, YearControl, RefNo and
            ' customer code, in that order.
            .Item(.Row, 14) = "RDate"
            .Cols.Item(14).Visible = False

            .Item(.Row, 15) = "BillNo"
            .Cols.Item(15).Visible = False

            .Item(.Row, 16) = "YearControl"
            .Cols.Item(16).Visible = False


            .Item(.Row, 17) = "RefNo"
            .Cols.Item(17).Visible = False

            .Item(.Row, 18) = "CusCode"
            .Cols.Item(18).Visible = False

            .Item(.Row, 19) = "OpeKM"

            .Item(.Row, 20) = "CloeKM"

            .Item(.Row, 21) = "KM"

            ' A change of RecIssNo closes the previous bill and starts a new header row. Any other
            ' record adds a continuation row that carries only material, quantity and rate.
            Do While RS.Read
                If UCase(Trim(BillNoV)) <> UCase(Trim((RS!BillNos & ""))) Then
                    If I > 0 Then
                        ' The previous bill's summed amount goes back to its header row idV, and
                        ' Balance is Total minus Received. Lines of 1500 and 500 with 1200
                        ' received give Total 2000.00 and Balance 800.00.
                        .Item(idV, 9) = Format(Val(TSum), "0.00")
                        .Item(idV, 11) = Format(Val(.Item(idV, 9) & "") - Val(.Item(idV, 10) & ""), "0.00")
                    End If
                    TSum = 0
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    idV = .Row
                    I = I + 1
                    .Item(.Row, 0) = I
                    ' Shows the bill date together with the latest update time, for example
                    ' 05/03/2021 02:15:40 PM.
                    .Item(.Row, 1) = Format(RS!RDate, "dd/MM/yyyy") & " " & Format(RS!UpTimes, "hh:mm:ss tt")

                    .Item(.Row, 2) = Trim((RS!BillNos & ""))
                    .Item(.Row, 3) = Trim((RS!UserName & ""))
                    .Item(.Row, 4) = Trim((RS!PartyName & ""))
                    .Item(.Row, 5) = Trim((RS!VehicleNo & ""))
                    .Item(.Row, 6) = Trim((RS!MeterialName & ""))

                    .Item(.Row, 7) = Val((RS!Qty & ""))
                    .Item(.Row, 8) = Format(Val((RS!Rate & "")), "0.00")
                    .Item(.Row, 10) = Format(Val((RS!Recd & "")), "0.00")

                    ' Added only on header rows, so each bill's received amount is counted once in
                    ' the grand total.
                    OPA = Val(OPA) + Val(.Item(.Row, 10) & "")

                    .Item(.Row, 12) = Trim((RS!SalesType & ""))
                    .Item(.Row, 13) = Trim((RS!DeliveryPlace & ""))
                    ' Kept in dd/MMM/yyyy so later queries can put it straight back into SQL date
                    ' literals.
                    .Item(.Row, 14) = Format(RS!RDate, "dd/MMM/yyyy")
                    .Item(.Row, 15) = Trim((RS!BillNo & ""))
                    .Item(.Row, 16) = Trim((RS!YearControl & ""))
                    .Item(.Row, 17) = Val(RS!RefNo & "")
                    .Item(.Row, 18) = Val(RS!TCusCode & "")

                    .Item(.Row, 19) = Val(RS!FrKM & "")
                    .Item(.Row, 20) = Val(RS!toKM & "")
                    .Item(.Row, 21) = Val(RS!KM & "")

                    BillNoV = UCase(Trim((RS!BillNos & "") & ""))
                Else
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 6) = Trim((RS!MeterialName & ""))
                    .Item(.Row, 7) = Val((RS!Qty & ""))
                    .Item(.Row, 8) = Format(Val((RS!Rate & "")), "0.00")
                End If

                ' Every record adds to the current bill's sum and to the report totals, whether it
                ' opened a header row or a continuation row. TC goes through Format "0.000", so
                ' the quantity total is rounded to three decimals at each step.
                TSum = Val(TSum) + Val(RS!Total & "")
                ValueCalc = Val(ValueCalc) + Val(RS!Total & "")
                TC = Format((Val(TC) + Val(RS!Qty & "")), "0.000")
            Loop
            ' The last bill never meets a following bill change, so its totals are written here.
            ' The guard skips this when the query returned no rows.
            If I > 0 Then
                .Item(idV, 9) = Format(Val(TSum), "0.00")
                .Item(idV, 11) = Format(Val(.Item(idV, 9) & "") - Val(.Item(idV, 10) & ""), "0.00")
            End If

            ' The totals row is added even when nothing matched; it then shows quantity 0, no rate
            ' and 0.00 amounts.
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            idV = .Row
            I = I + 1
            .Item(.Row, 4) = "TOTAL"
            .Item(.Row, 7) = Val(TC)

            ' The average rate is total value over total quantity; 2000 over 40 gives 50.00. It is
            ' skipped when the quantity is zero to avoid dividing by it.
            If Val(TC) <> 0 Then .Item(.Row, 8) = Format((Val(ValueCalc) / Val(TC)), "0.00")

            .Item(.Row, 9) = Format(Val(ValueCalc), "0.00")
            .Item(.Row, 10) = Format(Val(OPA), "0.00")
            .Item(.Row, 11) = Format(Val(.Item(.Row, 9) & "") - Val(.Item(.Row, 10) & ""), "0.00")

            ' This R is the local declared in this method, not the form-level field of the same
            ' name.
            R = .Row
            .Rows(R).Height = 25
            For P = 0 To .Cols.Count - 1
                .SetCellStyle(R, P, CstyleR)
            Next
            Cn.Close()
         
            .Visible = True
        End With
    End Sub

    ''' <summary>
    ''' FormClosed also calls MainForm.ViewSet, so closing through this button runs it twice.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
       
        Call Me.Close()
        MainForm.ViewSet()

    End Sub

   

    ''' <summary>
    ''' Enter moves focus along party, material, vehicle, From date and To date; Enter on the To
    ''' date runs the report.
    ''' </summary>
    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Focus()
        End If
    End Sub

    Private Sub DtpFrDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpFrDate.ValueChanged
       
    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView_Click(CmdView, SKClick)
        End If
    End Sub

    Private Sub DtpToDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpToDate.ValueChanged
        
    End Sub

   
    ''' <summary>
    ''' Double-clicking the party name column opens that party's statement for the same date range.
    ''' Double-clicking any other column opens the bill in FrmCrusherSales. ReturnSet records which
    ''' form made the call.
    ''' </summary>
    Private Sub MsfReport_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfReport.DoubleClick
        With MsfReport
            ReturnSet = "SALESREGISTER"
            If .Col = 4 Then
                MainForm.MnuPartyStatement_Click(MainForm.MnuPartyStatement, SKClick)
                ' Rebuilds the Name`Code text from the hidden customer code column so the
                ' statement form's combo resolves the same party.
                FrmStatement.CmbParty.Text = Trim(.Item(.Row, 4) & "") & "`" & Val(.Item(.Row, 18) & "")
                FrmStatement.DtpFrDate.Value = Format(DtpFrDate.Value, "dd/MMM/yyyy")
                FrmStatement.DtpToDate.Value = Format(DtpToDate.Value, "dd/MMM/yyyy")
                FrmStatement.CmdView_Click(FrmStatement.CmdView, SKClick)

            Else
                ' ViewDate is held False while the view grid is loaded and set True just before
                ' FillDatas is called.
                MainForm.MnuSuperSales_Click(MainForm.MnuSuperSales, SKClick)

                FrmCrusherSales.ViewDate = False

                Dim CnV As New SqlClient.SqlConnection
                Dim adpV As SqlClient.SqlDataAdapter
                Dim RSV As DataSet
                Dim StrSqlView As String = ""
                CnV.ConnectionString = TranStr
                CnV.Open()
                ' The bill is located by RefNo (hidden column 17) and RecIssNo (column 2), by
                ' BillNo and YearControl passed as parameters from hidden columns 15 and 16, and
                ' by the stored date used as both range bounds, so only that day is searched.
                StrSqlView = "select BillNo,RecIssNo BillNos,RDate,Convert(varchar,RDate,103) BillDate,(Select top 1 CusName From " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) Customername,(Select top 1 Cell From " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) Cell,Tcuscode,sum(Total) Total,RefNo,YearControl from Sales D where isnull(de,'')<>'Y' and RefNo=" & Val(.Item(.Row, 17) & "") & " and RecIssNo=" & Val(.Item(.Row, 2) & "") & " and BillNo=@BillNo and YearControl=@YearControl and Rdate between '" & Trim(.Item(.Row, 14)) & "' and '" & Trim(.Item(.Row, 14)) & "' group by BillNo,RefNo,YearControl,RecIssNo,RDate,Tcuscode  order by RDate,RecIssNo"
                adpV = New SqlClient.SqlDataAdapter(StrSqlView, CnV)
                adpV.SelectCommand.Parameters.AddWithValue("@BillNo", Trim(.Item(.Row, 15) & ""))
                adpV.SelectCommand.Parameters.AddWithValue("@YearControl", Trim(.Item(.Row, 16) & ""))
                RSV = New DataSet
                ' The table name carries Node_Id, and the grid binds to the table under that same
                ' name.
                adpV.Fill(RSV, "SKOrdV" & Node_Id)
                With FrmCrusherSales.MsfView
                    .DataSource = Nothing
                    .DataSource = RSV.Tables("SKOrdV" & Node_Id)
                    .Refresh()
                    .Height = 515
                    .Width = 565

                    ' Following the select order, this hides BillNo, RDate, Tcuscode, RefNo and
                    ' YearControl and leaves BillNos, BillDate, Customername, Cell and Total
                    ' visible.
                    .Cols(0).Visible = False
                    .Cols(1).Width = 75
                    .Cols(2).Visible = False
                    .Cols(3).Width = 75
                    .Cols(4).Width = 200
                    .Cols(5).Width = 90
                    .Cols(6).Visible = False
                    .Cols(7).Width = 100
                    .Cols(8).Visible = False
                    .Cols(9).Visible = False
                    FrmCrusherSales.ViewDate = True
                    .Focus()
                    FrmCrusherSales.FillDatas()
                End With
                CnV.Close()
            End If
        End With
    End Sub


    ''' <summary>
    ''' On Error Resume Next covers this whole handler until the Delete branch switches to On Error
    ''' GoTo UpErr. Escape does nothing; Enter opens the bill, Delete soft-deletes it, Ctrl+P prints
    ''' and F4 exports.
    ''' </summary>
    Private Sub MsfReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Escape Then


            Exit Sub

        End If
        ' Enter opens the selected bill the same way as a double-click outside the party column;
        ' it has no party-statement branch.
        If e.KeyCode = Keys.Enter Then
            With MsfReport
                ReturnSet = "SALESREGISTER"

                MainForm.MnuSuperSales_Click(MainForm.MnuSuperSales, SKClick)

                FrmCrusherSales.ViewDate = False

                Dim CnV As New SqlClient.SqlConnection
                Dim adpV As SqlClient.SqlDataAdapter
                Dim RSV As DataSet
                Dim StrSqlView As String = ""
                CnV.ConnectionString = TranStr
                CnV.Open()
                StrSqlView = "select BillNo,RecIssNo BillNos,RDate,Convert(varchar,RDate,103) BillDate,(Select top 1 CusName From " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) Customername,(Select top 1 Cell From " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) Cell,Tcuscode,sum(Total) Total,RefNo,YearControl from Sales D where isnull(de,'')<>'Y' and RefNo=" & Val(.Item(.Row, 17) & "") & " and RecIssNo=" & Val(.Item(.Row, 2) & "") & " and BillNo=@BillNo and YearControl=@YearControl and Rdate between '" & Trim(.Item(.Row, 14)) & "' and '" & Trim(.Item(.Row, 14)) & "' group by BillNo,RefNo,YearControl,RecIssNo,RDate,Tcuscode  order by RDate,RecIssNo"
                adpV = New SqlClient.SqlDataAdapter(StrSqlView, CnV)
                adpV.SelectCommand.Parameters.AddWithValue("@BillNo", Trim(.Item(.Row, 15) & ""))
                adpV.SelectCommand.Parameters.AddWithValue("@YearControl", Trim(.Item(.Row, 16) & ""))
                RSV = New DataSet
                adpV.Fill(RSV, "SKOrdV" & Node_Id)
                With FrmCrusherSales.MsfView
                    .DataSource = Nothing
                    .DataSource = RSV.Tables("SKOrdV" & Node_Id)
                    .Refresh()
                    .Height = 515
                    .Width = 565

                    .Cols(0).Visible = False
                    .Cols(1).Width = 75
                    .Cols(2).Visible = False
                    .Cols(3).Width = 75
                    .Cols(4).Width = 200
                    .Cols(5).Width = 90
                    .Cols(6).Visible = False
                    .Cols(7).Width = 100
                    .Cols(8).Visible = False
                    .Cols(9).Visible = False
                    FrmCrusherSales.ViewDate = True
                    .Focus()
                    FrmCrusherSales.FillDatas()
                End With
                CnV.Close()

            End With

        ElseIf e.KeyCode = Keys.Delete Then

            ' A non-zero logged-in user code is required, and SKAccess must grant that user the
            ' "SK20" right.
            If Val(Trim(frmSKSUNMAIN.lblusercode.Text)) = 0.0 Then MsgBox("Invalid User") : Exit Sub
            If SKAccess("SK20", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) = False Then MsgBox("You are not Authorised") : Exit Sub

            If MsgBox("Do You Delete", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                ' The reason must be at least five characters after trimming. Its quotes are then
                ' doubled because it is spliced into each update as a literal.
                Dim Reason As String = InputBox("Enter the Delete Reason Minimum 5 Characters")
                If Len(Trim(Reason)) < 5 Then : MsgBox("Reason Minimum 5 Characters") : Exit Sub : End If
                Reason = Replace(Reason, "'", "''")

                With MsfReport
                    On Error GoTo UpErr
                    Dim I As Integer = 0
                    ' The "1=2" query returns no rows; running it just closes TranCon if it is
                    ' open and reopens it, so BeginTransaction has an open connection.
                    MainForm.StrSqlT = New SqlClient.SqlCommand("select * from CardTrans where 1=2", TranCon)
                    If MainForm.StrSqlT.Connection.State Then MainForm.StrSqlT.Connection.Close()
                    MainForm.StrSqlT.Connection.Open() : MainForm.StrSqlT.ExecuteNonQuery()
                    TRANS = TranCon.BeginTransaction
                    I = 1

                    MainForm.StrSql = New SqlClient.SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
                    If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                    MainForm.StrSql.Connection.Open()
                    MainForm.StrSql.ExecuteNonQuery()
                    MainForm.RSS = MainForm.StrSql.ExecuteReader()


                    ' A fresh command is bound to TRANS. Its two parameters stay attached while
                    ' only CommandText changes for each following update.
                    MainForm.StrSqlT = New SqlClient.SqlCommand("select * from CardTrans where 1=2", TranCon)
                    MainForm.StrSqlT.Transaction = TRANS
                    MainForm.StrSqlT.Parameters.AddWithValue("@BillNo", Trim(.Item(.Row, 15) & ""))
                    MainForm.StrSqlT.Parameters.AddWithValue("@YearControl", Trim(.Item(.Row, 16) & ""))
                    ' The soft delete sets de to 'Y' and records the reason, staff code, date and
                    ' time, and clears Transfered. The isnull(de) test leaves rows already deleted
                    ' untouched. DEtime is built without zero padding, so 9:05:07 is stored as
                    ' 9:5:7.
                    MainForm.StrSqlT.CommandText = "Update Sales set DelReason='" & Trim(Reason) & "',Transfered='',de='Y',DESTAFF=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where isnull(de,'')<>'Y' and RefNo=" & Val(.Item(.Row, 17) & "") & " and RecIssNo=" & Val(.Item(.Row, 2) & "") & " and BillNo=@BillNo and YearControl=@YearControl and Rdate between '" & Trim(.Item(.Row, 14)) & "' and '" & Trim(.Item(.Row, 14)) & "' "
                    MainForm.StrSqlT.ExecuteNonQuery()

                    ' The same marking, with the same bill key, is repeated on each related table
                    ' in turn.
                    MainForm.StrSqlT.CommandText = "Update InventoryTrans set DelReason='" & Trim(Reason) & "',Transfered='',de='Y',DESTAFF=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where isnull(de,'')<>'Y' and RefNo=" & Val(.Item(.Row, 17) & "") & " and RecIssNo=" & Val(.Item(.Row, 2) & "") & " and BillNo=@BillNo and YearControl=@YearControl and Rdate between '" & Trim(.Item(.Row, 14)) & "' and '" & Trim(.Item(.Row, 14)) & "' "
                    MainForm.StrSqlT.ExecuteNonQuery()

                    MainForm.StrSqlT.CommandText = "Update MemoTrans set DelReason='" & Trim(Reason) & "',Transfered='',de='Y',DESTAFF=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where isnull(de,'')<>'Y' and RefNo=" & Val(.Item(.Row, 17) & "") & " and RecIssNo=" & Val(.Item(.Row, 2) & "") & " and BillNo=@BillNo and YearControl=@YearControl and Rdate between '" & Trim(.Item(.Row, 14)) & "' and '" & Trim(.Item(.Row, 14)) & "' "
                    MainForm.StrSqlT.ExecuteNonQuery()

                    MainForm.StrSqlT.CommandText = "Update Collection set DelReason='" & Trim(Reason) & "',Transfered='',de='Y',DESTAFF=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where isnull(de,'')<>'Y' and RefNo=" & Val(.Item(.Row, 17) & "") & " and RecIssNo=" & Val(.Item(.Row, 2) & "") & " and BillNo=@BillNo and YearControl=@YearControl and Rdate between '" & Trim(.Item(.Row, 14)) & "' and '" & Trim(.Item(.Row, 14)) & "' "
                    MainForm.StrSqlT.ExecuteNonQuery()

                    ' These tables in the SRR82-plus-suffix database are updated for every company
                    ' code, unlike the kilometre lookup in CmdView_Click, which uses that database
                    ' only for the listed codes.
                    MainForm.StrSqlT.CommandText = "Update SRR82" & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo.Sales set DelReason='" & Trim(Reason) & "',Transfered='',de='Y',DESTAFF=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where isnull(de,'')<>'Y' and RefNo=" & Val(.Item(.Row, 17) & "") & " and RecIssNo=" & Val(.Item(.Row, 2) & "") & " and BillNo=@BillNo and YearControl=@YearControl and Rdate between '" & Trim(.Item(.Row, 14)) & "' and '" & Trim(.Item(.Row, 14)) & "' "
                    MainForm.StrSqlT.ExecuteNonQuery()

                    MainForm.StrSqlT.CommandText = "Update " & BACKDB & ".Dbo.SMSTableChk set DelReason='" & Trim(Reason) & "',Transfered='',de='Y',DESTAFF=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where isnull(de,'')<>'Y' and RefNo=" & Val(.Item(.Row, 17) & "") & " and RecIssNo=" & Val(.Item(.Row, 2) & "") & " and BillNo=@BillNo and YearControl=@YearControl and Rdate between '" & Trim(.Item(.Row, 14)) & "' and '" & Trim(.Item(.Row, 14)) & "' "
                    MainForm.StrSqlT.ExecuteNonQuery()

                    MainForm.StrSqlT.CommandText = "Update SRR82" & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo.TravelsBill set DelReason='" & Trim(Reason) & "',Transfered='',de='Y',DESTAFF=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where isnull(de,'')<>'Y' and RefNo=" & Val(.Item(.Row, 17) & "") & " and RecIssNo=" & Val(.Item(.Row, 2) & "") & " and BillNo=@BillNo and YearControl=@YearControl and Rdate between '" & Trim(.Item(.Row, 14)) & "' and '" & Trim(.Item(.Row, 14)) & "' "
                    MainForm.StrSqlT.ExecuteNonQuery()

                    MainForm.StrSqlT.CommandText = "Update SRR82" & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo.Collection set DelReason='" & Trim(Reason) & "',Transfered='',de='Y',DESTAFF=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where isnull(de,'')<>'Y' and RefNo=" & Val(.Item(.Row, 17) & "") & " and RecIssNo=" & Val(.Item(.Row, 2) & "") & " and BillNo=@BillNo and YearControl=@YearControl and Rdate between '" & Trim(.Item(.Row, 14)) & "' and '" & Trim(.Item(.Row, 14)) & "' "
                    MainForm.StrSqlT.ExecuteNonQuery()
' UpErr is reached either by a jump from a failed step or by falling through after the last
' update. An empty Err.Description means no error occurred, so the transaction is committed and
' the grid is rebuilt. Otherwise it is rolled back if one was started.
UpErr:
                    If Trim(Err.Description) <> "" Then
                        If I = 1 Then TRANS.Rollback()
                        MsgBox(Err.Description)
                    Else
                        TRANS.Commit()
                        MsgBox("Delete Success", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "M.Example") : CmdView_Click(CmdView, SKClick)
                    End If
                End With


            End If

        ElseIf e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            ' Ctrl+P opens the page setup, print and preview dialogs for the grid, scaled to page
            ' width. The heading includes the date range, SubHead is empty, and the footer shows
            ' page numbers.
            Dim heading As String
            Dim SubHead As String = ""
            heading = "SALESREPORT REPORT " & SubHead & " FROM " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            MsfReport.PrintGrid("SALESREPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, heading, "" & vbTab & vbTab & "Page {0} of {1}")

        ElseIf e.KeyCode = Keys.F4 Then
            ' F4 asks for a .xls path and stops with a message if the dialog is cancelled. It
            ' saves the grid including the fixed header row, then opens the file in Excel through
            ' late-bound automation.
            Dim f As SaveFileDialog = New SaveFileDialog
            Dim fileN As String = ""
            f.Filter = "(*.xls)|*.xls"
            If f.ShowDialog = DialogResult.OK Then
                fileN = f.FileName
            End If
            f.Dispose()
            If Trim(fileN) = "" Then MsgBox("InValid File") : Exit Sub
            MsfReport.SaveExcel(fileN, "SALESREPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Dim oExcel As Object

            'Start a new workbook in Excel.
            oExcel = CreateObject("Excel.Application")

            'Check for Excel installed on the machine
            If oExcel Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine." & _
                 " This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            'Get a new workbook.
            oExcel.Workbooks.Open(fileN)

            oExcel.Visible = True

            Exit Sub

        End If
    End Sub
    ''' <summary>
    ''' Entering a filter control turns it aqua through BackColorSk; leaving it turns it white.
    ''' </summary>
    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboMeterial.Focus()
        ElseIf e.KeyCode = Keys.F1 Then

            ' F1 reloads the party list with the same query used at load.
            CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' " & T & " and Category in('CUSTOMER') " & T & " Order by Name", MainCon, "ALL", 1)
        End If
    End Sub

    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Sets backcolor late-bound on whatever control is passed: Pattern 1 gives aqua and any other
    ''' value gives white.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If

    End Sub
    Private Sub MsfReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfReport.Click
       
    End Sub
    Private Sub CboMeterial_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMeterial.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboMeterial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMeterial.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboVehicle.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboMeterial = FillComboBoxNormal(CboMeterial, "Select SubProName Name from Subproduct S where isnull(Active,'')<>'N' " & T & " and isnull(Sales,'')='Y' Order by Name", MainCon, "ALL")
        End If
    End Sub

    Private Sub CboMeterial_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMeterial.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboMeterial_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboMeterial.SelectedIndexChanged

    End Sub
    Private Sub CboVehicle_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboVehicle.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboVehicle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboVehicle.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' The vehicle list is filled only on F1, with distinct vehicle numbers from
            ' non-deleted sales read over TranCon. It has no "ALL" entry; leaving the box blank
            ' means no vehicle filter.
            CboVehicle = FillComboBoxNormal(CboVehicle, "Select distinct VehicleNo Name from Sales where isnull(De,'')<>'Y' order by Name", TranCon, "")
        End If
    End Sub

    Private Sub CboVehicle_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboVehicle.Leave
        BackColorSk(sender, 0)
    End Sub
End Class
