' Builds a day report for the date range in DtpFrDate and DtpToDate into two grids when CmdOK is
' clicked. MsfSales gets one row per customer with cash sales, credit sales and pieces per active
' sales product. MsfReport gets a cash summary followed by a blasting stock block and a diesel
' stock block. Each block first writes rows into a scratch table in RepTranDB named with Node_Id,
' using SELECT ... INTO through TranCon. It then reads that table back through RepTranCon and
' writes the totals into fixed grid cells. The key handlers print either grid with Ctrl+P or
' export it to an .xls file with F4, and the close and exit handlers hand the view back to
' MainForm.
Imports System.Data.SqlClient

Public Class FrmDayRep

    ''' <summary>
    ''' Runs every query in a fixed order. If a scratch table cannot be created, a retry message is
    ''' shown and the method returns early, leaving both grids with whatever was already written.
    ''' _Cash accumulates the cash-sales total and Towage the credit-sales total.
    ''' </summary>
    Private Sub CmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOK.Click
        Dim I As Integer
        Dim ChildNo As Integer
        Dim Html As String
        Dim K As Integer
        Dim _Sql As String
        Dim Towage As Double = 0

        Dim _MDCode, _CashCode As Double

        ' The cash and MD customer codes come from the parameter lookup. Val turns a missing or
        ' non-numeric value into 0, and that 0 is then used as the cuscode filter in the ledger
        ' queries below.
        _CashCode = Val(SKPARAMCONTROL("CASHCODE", "PARAMLONG"))
        _MDCode = Val(SKPARAMCONTROL("MDCODE", "ParamLong"))
        Dim _Cash As Double
        _Cash = 0
        Dim RdrDayBook As SqlDataReader

        With MsfSales
            .Styles.Add("Yellow").BackColor = Color.Yellow
            .Styles.Add("Green").BackColor = Color.Lime
            ' The cyan style is kept in SalCyan because it is applied to the TOTAL row further
            ' down.
            Dim SalCyan As C1.Win.C1FlexGrid.CellStyle = .Styles.Add("cyan")
            SalCyan.BackColor = Color.Cyan
            .Styles.Add("Blue").BackColor = Color.LightPink
            ' The sales grid is rebuilt on every click: header row 0, fixed columns 0 to 4 with
            ' CusCode hidden, then one column pair per sales product, then a final TOTAL column.
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 5
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Sno" : .Cols(0).Width = 50
            .Item(.Row, 1) = "CusCode" : .Cols(1).Visible = False
            .Item(.Row, 2) = "Party" : .Cols(2).Width = 200
            .Item(.Row, 3) = "Cash Sales" : .Cols(3).Width = 100
            .Item(.Row, 4) = "Credit Sales" : .Cols(4).Width = 100
            ' Each active sales product adds two columns in SOrder order: a hidden one holding its
            ' SubCode in the header row and a visible one holding its name. With three products
            ' the pairs sit at columns 5-6, 7-8 and 9-10, and TOTAL lands at 11. The quantity loop
            ' below depends on this pairing.
            RdrDayBook = SKDATA("Select SubCode,SubProName from SubProduct" & _
                                " where isnull(Active,'')<>'N' and isnull(Sales,'')='Y'" & _
                                " order by SOrder,SubProName", MainCon)
            While (RdrDayBook.Read = True)
                .Cols.Count += 1
                ' Stored through Val so it compares numerically with Val of the SubCode read in
                ' the quantity loop.
                .Item(.Row, .Cols.Count - 1) = Val(RdrDayBook!SubCode & "")
                .Cols(.Cols.Count - 1).Visible = False
                .Cols.Count += 1
                .Item(.Row, .Cols.Count - 1) = Trim(RdrDayBook!SubProName & "")
                .Cols(.Cols.Count - 1).Width = 75
            End While
            .Cols.Count += 1
            .Item(.Row, .Cols.Count - 1) = "TOTAL"
            ' Collapses the Sales rows for the range into one row per bill, product and customer,
            ' with pieces and total summed. Recd is set to the bill's net receipts from
            ' Collection, so the same Recd repeats on every product row of a bill.
            Html = "select D.TCusCode,BillNo,RDate,RecIssNo BillNos,(Select top 1 CusName From " & MAINDB & ".Dbo.Customer "
            Html = Html & " where CusCode=D.TCusCode) Partyname,"
            Html = Html & " (Select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) MeterialName,sum(Pieces) Qty,sum(Total) Total,"
            Html = Html & " (select SUM(case when RecIss='R' then Amount else 0 end) from Collection where BillNo=D.BillNo and CusCode=D.TCusCode and ISNULL(de,'')<>'Y') Recd,"
            Html = Html & " RefNo,YearControl,0 Sno,SubCode "
            Html = Html & " into " & RepTranDB & ".Dbo.SKSALS" & Trim(Node_Id)
            ' Dates are embedded as dd/MMM/yyyy text, and BETWEEN includes both end dates.
            Html = Html & " from Sales D where isnull(de,'')<>'Y' and Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            Html = Html & " group by SubCode,BillNo,RefNo,YearControl,RecIssNo,RDate,Tcuscode,VehicleNo  "
            Html = Html & " order by Sno,RDate,RecIssNo"
            ' SELECT ... INTO fails when the target table already exists, so the same scratch name
            ' is cleared before each creation. The Node_Id suffix keeps runs with different
            ' Node_Id values on separate tables.
            SKCLEAR("SKSALS" & Trim(Node_Id), RepTranCon)
            If SKCREATE(Html, TranCon) = False Then
                MsgBox("Create Error, Kindly ReTry")
                Exit Sub
            End If

            ' The inner query takes max(Recd) per bill because Recd repeats on each product row,
            ' while Total is summed. Example: a bill with product rows of 600 and 400 and Recd 300
            ' gives cash 300 and credit 1000 - 300 = 700 for that customer.
            Html = "Select PartyName,TCusCode,SUM(isnull(Recd,0)) CASHSALES,SUM(isnull(Total,0)-isnull(Recd,0)) " & _
                   "CREDITSALES from (select PartyName,TCusCode,BillNo,max(isnull(Recd,0)) Recd,sum(isnull(Total,0)) Total from SKSALS" & Trim(Node_Id) & _
                   " Group by PartyName,TCusCode,BillNo) X Group by PartyName,TCusCode order by PartyName,TCusCode "
            RdrDayBook = SKDATA(Html, RepTranCon)
            ' ChildNo stays at the header row, whose hidden columns hold the SubCodes matched
            ' later.
            ChildNo = .Row
            While (RdrDayBook.Read = True)
                .Rows.Count += 1 : .Row = .Rows.Count - 1

                .Item(.Row, 1) = Val(RdrDayBook!TCusCode & "")
                .Item(.Row, 2) = Trim(RdrDayBook!PartyName & "")
                ' Zero amounts show as blank cells. The running totals add the same whole-number
                ' rounded values that are displayed, so the TOTAL row matches the sum of the shown
                ' cells.
                .Item(.Row, 3) = IIf(Val(RdrDayBook!CashSales & "") = 0, "", Format(Val(RdrDayBook!CashSales & ""), "0"))
                .Item(.Row, 4) = IIf(Val(RdrDayBook!CreditSales & "") = 0, "", Format(Val(RdrDayBook!CreditSales & ""), "0"))
                _Cash = Val(_Cash) + Val(Format(Val(RdrDayBook!CashSales & ""), "0"))
                Towage = Val(Towage) + Val(Format(Val(RdrDayBook!CreditSales & ""), "0"))
            End While
            ' The TOTAL row is the last row of the sales grid. CusCode 0 marks it, and the
            ' per-customer loop below stops before it.
            .Rows.Count += 1 : .Row = .Rows.Count - 1
            .Item(.Row, 1) = 0
            .Item(.Row, 2) = "TOTAL"
            .Item(.Row, 3) = IIf(Val(_Cash & "") = 0, "", Format(Val(_Cash & ""), "0"))
            .Item(.Row, 4) = IIf(Val(Towage & "") = 0, "", Format(Val(Towage & ""), "0"))

            For K = 0 To .Cols.Count - 1
                .SetCellStyle(.Row, K, SalCyan)
            Next
            If True Then
                'Create SubProName And Map Customer Vs Subpro
                For I = ChildNo + 1 To .Rows.Count - 2
                    _Sql = "Select sum(isnull(Qty,0)) Qty,SubCode from SKSALS" & Trim(Node_Id) & _
                                  " where isnull(TCusCode,0)=" & Val(.Item(I, 1) & "") & _
                                  " Group by SubCode order by SubCode"
                    RdrDayBook = SKDATA(_Sql, RepTranCon)

                    While RdrDayBook.Read = True
                        For K = 5 To .Cols.Count - 2 Step 2
                            If Val(.Item(ChildNo, K) & "") = Val(RdrDayBook!SubCode & "") Then
                                .Item(I, K + 1) = IIf(Val(RdrDayBook!Qty & "") = 0, "", Val(RdrDayBook!Qty & ""))
                                .Item(I, .Cols.Count - 1) = Val(.Item(I, .Cols.Count - 1) & "") + Val(RdrDayBook!Qty & "")
                                .Item(.Rows.Count - 1, K + 1) = Val(.Item(.Rows.Count - 1, K + 1) & "") + Val(RdrDayBook!Qty & "")
                                ' Formatting to 0.000 and reading back with Val rounds the running
                                ' grand total to three decimals after each addition.
                                .Item(.Rows.Count - 1, .Cols.Count - 1) = Val(Format(Val(.Item(.Rows.Count - 1, .Cols.Count - 1) & "") + Val(RdrDayBook!Qty & ""), "0.000"))
                            End If
                        Next
                    End While
                Next
            End If
        End With

        'Sales Summary Report
        With MsfReport
            Dim RepYellow As C1.Win.C1FlexGrid.CellStyle = .Styles.Add("Yellow")
            RepYellow.BackColor = Color.Yellow
            Dim RepHeads As C1.Win.C1FlexGrid.CellStyle = .Styles.Add("Heads")
            RepHeads.BackColor = Color.LightGray
            Dim RepGreen As C1.Win.C1FlexGrid.CellStyle = .Styles.Add("Green")
            RepGreen.BackColor = Color.Lime
            Dim RepCyan As C1.Win.C1FlexGrid.CellStyle = .Styles.Add("cyan")
            RepCyan.BackColor = Color.Cyan
            Dim RepBlue As C1.Win.C1FlexGrid.CellStyle = .Styles.Add("Blue")
            RepBlue.BackColor = Color.LightPink
            .Visible = True
            .Clear()
            .Rows.Count = 0
            ' All blocks of the summary grid share these eight columns. Column 0 is hidden and
            ' only ever holds the SNO header labels.
            .Cols.Count = 8
            .Rows.Count = 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "SNO" : .Cols(0).Visible = False
            .Item(.Row, 1) = "B/F CASH"
            .Item(.Row, 2) = "CASH SALES"
            .Item(.Row, 3) = "CASH FROM MD"
            .Item(.Row, 4) = "CASH TO MD"
            .Item(.Row, 5) = "EXPENSES"
            .Item(.Row, 6) = "SUSPENSE"
            .Item(.Row, 7) = "CASH IN HAND"

            For K = 0 To .Cols.Count - 1
                .SetCellStyle(.Row, K, RepYellow)
            Next

            ' Row 1 collects the cash figures. Columns 3 and 4 come from MD transactions, column 6
            ' from owner-to-expenses receipts, and column 1 from the brought-forward balance.
            ' Columns 2 and 5 come from the day's receipts and payments, and column 7 from the
            ' computed cash in hand.
            .Rows.Count += 1 : .Row = .Rows.Count - 1

            'DPURCHASE
            Html = "select 'R' RecIss,Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,"
            Html = Html & "Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) "
            Html = Html & "when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -isnull(PureWeight,0) end) else 0 End) Weight from DPurchase  with (nolock) where  isnull(de,'')<>'Y' and cuscode=" & Val(_MDCode) & " and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='R' "
            'Collection
            Html = Html & " union all select 'R' RecIss,Sum(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,0 Weight  from Collection  with (nolock) where isnull(de,'')<>'Y' and cuscode=" & Val(_MDCode) & " and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  and RecIss='R' "
            'DPURCHASE
            Html = Html & " union all select 'I' RecIss,Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,"
            Html = Html & "Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) "
            Html = Html & "when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -isnull(PureWeight,0) end) else 0 End) Weight from DPurchase  with (nolock) where  isnull(de,'')<>'Y' and cuscode=" & Val(_MDCode) & " and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' "
            'Collection
            Html = Html & " union all select 'I' RecIss,Sum(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,0 Weight  from Collection  with (nolock) where isnull(de,'')<>'Y' and cuscode=" & Val(_MDCode) & " and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  and RecIss='I' "

            ' Each of the four unioned aggregates returns one row for the MD customer: DPurchase
            ' and Collection receipts tagged 'R', then issues tagged 'I'. In the amount sum, a
            ' blank ConvertString counts receipts positive and issues negative, 'WR' inverts that,
            ' 'WC' follows receipts, and any other value adds 0. A sum over no rows is NULL, which
            ' Val reads as 0, so the loop skips it.
            RdrDayBook = SKDATA(Html, TranCon)
            Do While RdrDayBook.Read = True
                If Val(RdrDayBook!Amount & "") <> 0 Then
                    ' Issue sums come back negative for a blank ConvertString, so they are negated
                    ' before being added. An issue of 500 gives -500 and adds 500 to CASH TO MD.
                    ' Receipt sums are added as they are to CASH FROM MD.
                    If UCase(Trim(RdrDayBook!RecIss & "")) = "I" Then
                        .Item(.Row, 4) = Val(.Item(.Row, 4) & "") + _
                                         Val(Val(RdrDayBook!Amount & "") * -1)
                    Else
                        .Item(.Row, 3) = Val(.Item(.Row, 3) & "") + Val(RdrDayBook!Amount & "")
                    End If
                End If
            Loop

            ' Uses the same receipt-side sums as above, restricted to EntryPoint 'OWNER TO
            ' EXPENSES'. Both rows add into SUSPENSE, which is left blank whenever the running sum
            ' is zero.
            Html = "select 'R' RecIss,Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,"
            Html = Html & "Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) "
            Html = Html & "when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -isnull(PureWeight,0) end) else 0 End) Weight from DPurchase  with (nolock) where  isnull(de,'')<>'Y' and cuscode=" & Val(_MDCode) & " and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='R' and EntryPoint='OWNER TO EXPENSES' "
            'Collection
            Html = Html & " union all select 'R' RecIss,Sum(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,0 Weight  from Collection  with (nolock) where isnull(de,'')<>'Y' and cuscode=" & Val(_MDCode) & " and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  and RecIss='R'  and EntryPoint='OWNER TO EXPENSES' "

            RdrDayBook = SKDATA(Html, TranCon)
            Do While RdrDayBook.Read = True
                If Val(RdrDayBook!Amount & "") <> 0 Then
                    .Item(.Row, 6) = IIf(Val(.Item(.Row, 6) & "") + Val(RdrDayBook!Amount & "") = 0, _
                                                     "", _
                                                     Val(.Item(.Row, 6) & "") + Val(RdrDayBook!Amount & ""))
                End If
            Loop

            'Opening Details
            Dim _BalBfCash As Double
            _BalBfCash = 0
            ' Brought-forward cash is built from the cash customer's DPurchase and Collection
            ' amounts before the from-date plus all of its OpeningBal rows. The same sign rules
            ' apply; the rows are stored in the SKOPS1 scratch table and then summed.
            SKCLEAR("SKOPS1" & Trim(Node_Id), RepTranCon)
            Html = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,"
            Html = Html & "Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) "
            Html = Html & "when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -isnull(PureWeight,0) end) else 0 End) Weight "
            Html = Html & "into " & RepTranDB & ".Dbo.SKOPS1" & Trim(Node_Id) & " from DPurchase  with (nolock) where  isnull(de,'')<>'Y' and cuscode=" & Val(_CashCode) & " and RDate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' "
            Html = Html & " union all select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,"
            Html = Html & "Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) "
            Html = Html & "when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -isnull(PureWeight,0) end) else 0 End) Weight  from OpeningBal  with (nolock) where isnull(de,'')<>'Y' and cuscode=" & Val(_CashCode) & " "
            Html = Html & " union all select Sum(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,0 Weight  from Collection  with (nolock) where isnull(de,'')<>'Y' and cuscode=" & Val(_CashCode) & " and RDate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' "
            SKCREATE(Html, TranCon)
            RdrDayBook = SKDATA("select Sum(isnull(Amount,0)) Amount,Sum(isnull(weight,0)) Weight " & _
                                " from SKOPS1" & Trim(Node_Id) & "  with (nolock) ", RepTranCon)
            If RdrDayBook.Read = True Then
                ' The summed amount is negated and rounded to two decimals, so a net of 1500
                ' becomes a B/F CASH of -1500.
                _BalBfCash = Format(Val(RdrDayBook!Amount & "") * -1, "0.00")
            End If
            ' Zero shows as blank, as in the other summary cells.
            .Item(.Row, 1) = IIf(Val(_BalBfCash) = 0, "", Val(_BalBfCash))

            ' Row Sno 0 carries the opening balance as a single Top 1 row taken from BControl. A
            ' positive balance is stored negated with RecIss 'I'; otherwise it is stored unchanged
            ' with 'R', so this amount is never positive. Sno 2 and 3 hold the day's cash-flagged
            ' DPurchase and Collection issues, and Sno 5 and 6 the cash-flagged receipts.
            ' Collection rows with CashCounterReport 'N' are left out, and each part is grouped by
            ' date.
            Html = " select Top 1 '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & _
                   "' RDate,Null Qty,'Opening Balance' EntryPoint,0 Sno,'Opening Balance' Flag," & _
                   IIf(Val(_BalBfCash) > 0, Val(_BalBfCash) * -1, Val(_BalBfCash)) & _
                   " Amount,'" & IIf(Val(_BalBfCash) > 0, "I", "R") & _
                   "' RecIss into " & RepTranDB & ".Dbo.SKDayRepS" & Trim(Node_Id) & " from BControl D "

            Html = Html & " union all"

            Html = Html & " select  Rdate,Null Qty,EntryPoint,2 Sno,EntryPoint Flag,SUM(Amount) Amount,RecIss from " & _
                   "DPurchase D where ISNULL(de,'')<>'Y' and ISNULL(Flag,'') in('C') and RecIss='I' " & _
                   "and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            Html = Html & " group by RecIss,Rdate,EntryPoint "

            Html = Html & " union all"

            Html = Html & " select  Rdate,Null Qty,'RECEIPT' EntryPoint,3 Sno,(select top 1 FlagDetail from " & _
                   MAINDB & ".Dbo.Flag where Flag=D.Flag) Flag," & _
                   "SUM(Amount) Amount,RecIss from Collection D where ISNULL(de,'')<>'Y' and ISNULL(Flag,'') in('C') and RecIss='I' " & _
                   "and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(CashCounterReport,'')<>'N' "
            Html = Html & " group by RecIss,Rdate,Flag"

            Html = Html & " union all"

            Html = Html & " select  Rdate,Null Qty,EntryPoint,5 Sno,EntryPoint Flag,SUM(Amount) Amount,RecIss from " & _
                   "DPurchase D where ISNULL(de,'')<>'Y' and ISNULL(Flag,'') in('C') and RecIss='R' " & _
                   "and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            Html = Html & " group by RecIss,Rdate,EntryPoint"

            Html = Html & " union all"

            Html = Html & " select  Rdate,Null Qty,'PAYMENTS' EntryPoint,6 Sno,(select top 1 FlagDetail from " & _
                   MAINDB & ".Dbo.Flag where Flag=D.Flag) Flag," & _
                   "SUM(Amount) Amount,RecIss from Collection D where ISNULL(de,'')<>'Y' and ISNULL(Flag,'') in('C') and RecIss='R' " & _
                   "and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(CashCounterReport,'')<>'N' "
            Html = Html & " group by RecIss,Rdate,Flag"

            SKCLEAR("SKDayRepS" & Node_Id, RepTranCon)

            If SKCREATE(Html, TranCon) = False Then
                MsgBox("Create Error Kindly ReTry")
                Exit Sub
            End If

            ' Reads back the opening row, then a RECEIPTS total of Sno 2 and 3 tagged 'R', then a
            ' PAYMENT total of Sno 5 and 6 tagged 'I', ordered by Sno.
            Html = "select EntryPoint,Sno,Flag,Amount,RecIss from SKDayRepS" & Trim(Node_Id) & " where sno in(0,1)"
            Html = Html & " union all "
            Html = Html & " select 'RECEIPTS' EntryPoint,2 Sno,'RECEIPTS' Flag,SUM(Amount) Amount,'R' RecIss from SKDayRepS" & Trim(Node_Id) & " where sno in(2,3)"
            Html = Html & " union all "
            Html = Html & " select 'PAYMENT' EntryPoint,6 Sno,'PAYMENT' Flag,SUM(Amount) Amount,'I' RecIss from SKDayRepS" & Trim(Node_Id) & " where sno in(5,6) Order by Sno "
            Dim _BalanceCash As Double
            _BalanceCash = 0.0
            RdrDayBook = SKDATA(Html, RepTranCon)
            Do While RdrDayBook.Read = True
                If Val(RdrDayBook!Amount & "") <> 0 Then
                    ' RECEIPTS fill CASH SALES. PAYMENT minus CASH TO MD fills EXPENSES, so a
                    ' payment total of 800 with 300 already sent to MD shows 500.
                    If Val(RdrDayBook!Sno & "") = 2 Then
                        .Item(.Row, 2) = IIf(Val(RdrDayBook!Amount & "") = 0, _
                                             "", Val(RdrDayBook!Amount & ""))
                    ElseIf Val(RdrDayBook!Sno & "") = 6 Then
                        .Item(.Row, 5) = IIf((Val(RdrDayBook!Amount & "") - Val(.Item(.Row, 4) & "")) = 0, "", _
                                             (Val(RdrDayBook!Amount & "") - Val(.Item(.Row, 4) & "")))
                    End If
                    ' Every non-zero row except Sno 1 feeds the cash-in-hand balance. On an 'R'
                    ' row a positive amount is a receipt and a negative amount is an outflow of
                    ' its absolute value; on an 'I' row the reverse holds. Example: an opening row
                    ' of -1500 'R', RECEIPTS 2000 and PAYMENT 800 give -1500 + 2000 - 800 = -300.
                    Dim _Convert, _Receipt As Double
                    _Convert = 0.0 : _Receipt = 0.0
                    If Val(RdrDayBook!Sno & "") <> 1 Then
                        If UCase(Trim(RdrDayBook!RecIss & "")) = "R" Then
                            If Val(RdrDayBook!Amount & "") > 0 Then
                                _Receipt = Format(Val(RdrDayBook!Amount & ""), "0.00")
                            Else
                                _Convert = Format((Val(RdrDayBook!Amount & "") * -1), "0.00")
                            End If
                        Else
                            If Val(RdrDayBook!Amount & "") > 0 Then
                                _Convert = Format(Val(RdrDayBook!Amount & ""), "0.00")
                            Else
                                _Receipt = Format((Val(RdrDayBook!Amount & "") * -1), "0.00")
                            End If
                        End If
                        _BalanceCash = Val(_BalanceCash) + Val(_Receipt)
                        _BalanceCash = Val(_BalanceCash) - Val(_Convert)
                    End If
                End If

            Loop
            ' CASH IN HAND stays blank when the balance is exactly zero.
            If Val(_BalanceCash) <> 0 Then .Item(.Row, 7) = Format(Val(_BalanceCash), "0.00")
            ' Adding two rows leaves one blank spacer before the banner. The banner repeats its
            ' text in every column so that free merging on this row joins the cells into one
            ' centred heading.
            .Rows.Count += 2 : .Row = .Rows.Count - 1
            For K = 0 To .Cols.Count - 1
                .Item(.Row, K) = "BLASTING ACCOUNT"
            Next
            For K = 0 To .Cols.Count - 1
                .SetCellStyle(.Row, K, RepBlue)
            Next
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

            .Rows.Count += 1 : .Row = .Rows.Count - 1
            .Item(.Row, 0) = "SNO" : .Cols(0).Visible = False
            .Item(.Row, 1) = "DETAILS"
            .Item(.Row, 2) = "HOLE"
            .Item(.Row, 3) = "FEET"
            .Item(.Row, 4) = "ED"
            .Item(.Row, 5) = "THOTTA"
            .Item(.Row, 6) = "COMP"
            .Item(.Row, 7) = "PARTY"
            For K = 0 To .Cols.Count - 1
                .SetCellStyle(.Row, K, RepHeads)
            Next

            ' These four label rows must be the last rows of the grid when the stock figures
            ' arrive, because those figures are written at Rows.Count-4 through Rows.Count-1.
            .Rows.Count += 1 : .Row = .Rows.Count - 1
            .Item(.Row, 1) = "Opening"

            .Rows.Count += 1 : .Row = .Rows.Count - 1
            .Item(.Row, 1) = "Purchase"

            .Rows.Count += 1 : .Row = .Rows.Count - 1
            .Item(.Row, 1) = "Blasting"

            .Rows.Count += 1 : .Row = .Rows.Count - 1
            .Item(.Row, 1) = "Available"
            Dim SearchSales As String
            SearchSales = "12,13"

            ' Builds stock rows for SubCodes 12 and 13. Sno 1 rows give the pieces received and
            ' issued inside the range. The first Sno 0 group gives net pieces (receipts minus
            ' issues) before the from-date as Opening. The second gives net pieces up to the
            ' to-date as Clo_Stock. Sums over CASE without ELSE skip non-matching rows and are
            ' NULL when none match.
            Html = "select CusCode,RefNo,YearControl,BillNo,RecIssNo,Branch,SubCode,1 Sno,TranDate,convert(varchar,TranDate,103) Dates,"
            Html = Html & " 0  Opening,"
            Html = Html & " sum(case when RecIss='R' then Pieces end) Purchase,sum(case when RecIss='I' then Pieces end) Sales,"
            Html = Html & " 0 Clo_Stock "
            Html = Html & " into " & RepTranDB & ".Dbo.SKDieselStkRep" & Node_Id & " from inventorytrans D  where isnull(DE,'')<>'Y' "
            Html = Html & " and D.TranDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            Html = Html & " and isnull(D.SubCode,0) in(" & SearchSales & ") "
            Html = Html & " group by CusCode,RefNo,YearControl,BillNo,RecIssNo,Branch,TranDate,D.Subcode "
            Html = Html & " union all select Null CusCode,Null RefNo,Null YearControl,Null BillNo,Null RecIssNo,Null Branch,SubCode,0 Sno,max(TranDate) TranDate,convert(varchar,max(TranDate),103) Dates,"
            Html = Html & " sum(Case when ReCIss='R' then Pieces else -Pieces end) Opening,"
            Html = Html & " 0 Purchase,0 Sales,0 Clo_Stock "
            Html = Html & " from inventorytrans D  where isnull(DE,'')<>'Y' "
            Html = Html & " and D.TranDate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' "
            Html = Html & " and isnull(D.SubCode,0) in(" & SearchSales & ") "
            Html = Html & " group by subcode "
            Html = Html & " union all select Null CusCode,Null RefNo,Null YearControl,Null BillNo,Null RecIssNo,Null Branch,SubCode,0 Sno,max(TranDate) TranDate,convert(varchar,max(TranDate),103) Dates,"
            Html = Html & " 0 Opening,"
            Html = Html & " 0 Purchase,0 Sales,sum(Case when ReCIss='R' then Pieces else -Pieces end) Clo_Stock "
            Html = Html & " from inventorytrans D  where isnull(DE,'')<>'Y' "
            Html = Html & " and isnull(D.SubCode,0) in(" & SearchSales & ") "
            Html = Html & " and D.TranDate <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            Html = Html & " group by subcode "
            Html = Html & " Order by Sno,SubCode,TranDate "
            SKCLEAR("SKDieselStkRep" & Node_Id, RepTranCon)
            If SKCREATE(Html, TranCon) = False Then
                MsgBox("Create Error Kindly ReTry")
                Exit Sub
            End If
            ' For this company code, every quantity of SubCode 13 in the scratch table is divided
            ' by 200 before it is summarised.
            If UCase(Trim(compcode)) = "SRRF0" Then
                Html = "update SKDieselStkRep" & Trim(Node_Id) & " set " & _
                                            "Opening=isnull(opening,0)/200,Purchase=ISNULL(Purchase,0)/200,Sales=ISNULL(Sales,0)/200,Clo_Stock=ISNULL(Clo_Stock,0)/200 where subcode in(13)"
                If SKCREATE(Html, RepTranCon) = False Then
                    MsgBox("Create Error Kindly ReTry")
                    Exit Sub
                End If
            End If

            ' Sums each product's columns into one row. SubCode 12 fills column 4 and SubCode 13
            ' fills column 5 of the Opening, Purchase, Blasting and Available rows, in that order;
            ' any other SubCode is ignored.
            Html = "select 100 Sno,SubCode,(select top 1 Sorder from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) " & _
                   "Sorder,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where " & _
                   "SubCode=D.SubCode) Meterial,SUM(Opening) [OpeningStock],SUM(PurChase) [Purchase]," & _
                   "SUM(Sales) Issue,SUM(Clo_Stock) [ClosingStock] "
            Html = Html & "from SKDieselStkRep" & Node_Id & " D  Group by SubCode"
            Html = Html & " Order by Sno,Sorder,SubCode,Meterial"
            RdrDayBook = SKDATA(Html, RepTranCon)
            While RdrDayBook.Read = True
                If Val(RdrDayBook!SubCode & "") = 12 Then
                    .Item(.Rows.Count - 4, 4) = Val(RdrDayBook!OpeningStock & "")
                    .Item(.Rows.Count - 3, 4) = Val(RdrDayBook!Purchase & "")
                    .Item(.Rows.Count - 2, 4) = Val(RdrDayBook!Issue & "")
                    .Item(.Rows.Count - 1, 4) = Val(RdrDayBook!ClosingStock & "")

                ElseIf Val(RdrDayBook!SubCode & "") = 13 Then
                    .Item(.Rows.Count - 4, 5) = Val(RdrDayBook!OpeningStock & "")
                    .Item(.Rows.Count - 3, 5) = Val(RdrDayBook!Purchase & "")
                    .Item(.Rows.Count - 2, 5) = Val(RdrDayBook!Issue & "")
                    .Item(.Rows.Count - 1, 5) = Val(RdrDayBook!ClosingStock & "")
                End If
            End While
            ' A second spacer and merged banner start the diesel block, styled the same way as the
            ' blasting banner.
            .Rows.Count += 2 : .Row = .Rows.Count - 1
            For K = 0 To .Cols.Count - 1
                .Item(.Row, K) = "DIESEL ACCOUNT"
            Next
            For K = 0 To .Cols.Count - 1
                .SetCellStyle(.Row, K, RepGreen)
            Next
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

            .Rows.Count += 1 : .Row = .Rows.Count - 1
            .Item(.Row, 0) = "SNO" : .Cols(0).Visible = False
            .Item(.Row, 1) = "OPENING"
            .Item(.Row, 2) = "PURCHASE"
            .Item(.Row, 3) = "DISTRIBUTION"
            .Item(.Row, 4) = "AVAILABLE"
            .Item(.Row, 5) = "COMP"
            .Item(.Row, 6) = "SUP"
            For K = 0 To .Cols.Count - 1
                .SetCellStyle(.Row, K, RepHeads)
            Next
            ' The diesel block reuses the SearchSales string and the same scratch table name, now
            ' with the single SubCode 24. The table is cleared again before the new SELECT ...
            ' INTO.
            SearchSales = 24
            ' Follows the same three-part layout as the blasting stock query, without the voucher
            ' columns: in-range receipts and issues per date, net opening before the from-date,
            ' and net closing up to the to-date.
            Html = "select SubCode,1 Sno,TranDate,convert(varchar,TranDate,103) Dates,"
            Html = Html & " 0  Opening,"
            Html = Html & " sum(case when RecIss='R' then Pieces end) Purchase,sum(case when RecIss='I' then Pieces end) Sales,"
            Html = Html & " 0 Clo_Stock "
            Html = Html & " into " & RepTranDB & ".Dbo.SKDieselStkRep" & Node_Id & " from inventorytrans D  where isnull(DE,'')<>'Y' "
            Html = Html & " and isnull(D.SubCode,0) in(" & SearchSales & ") "
            Html = Html & " and D.TranDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            Html = Html & " group by TranDate,D.Subcode "
            Html = Html & " union all select SubCode,0 Sno,max(TranDate) TranDate,convert(varchar,max(TranDate),103) Dates,"
            Html = Html & " sum(Case when ReCIss='R' then Pieces else -Pieces end) Opening,"
            Html = Html & " 0 Purchase,0 Sales,0 Clo_Stock "
            Html = Html & " from inventorytrans D  where isnull(DE,'')<>'Y' "
            Html = Html & " and isnull(D.SubCode,0) in(" & SearchSales & ") "
            Html = Html & " and D.TranDate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' "
            Html = Html & " group by subcode "
            Html = Html & " union all select SubCode,0 Sno,max(TranDate) TranDate,convert(varchar,max(TranDate),103) Dates,"
            Html = Html & " 0 Opening,"
            Html = Html & " 0 Purchase,0 Sales,sum(Case when ReCIss='R' then Pieces else -Pieces end) Clo_Stock "
            Html = Html & " from inventorytrans D  where isnull(DE,'')<>'Y' "
            Html = Html & " and isnull(D.SubCode,0) in(" & SearchSales & ") "
            Html = Html & " and D.TranDate <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            Html = Html & " group by subcode "
            Html = Html & " Order by Sno,SubCode,TranDate "
            SKCLEAR("SKDieselStkRep" & Node_Id, RepTranCon)
            If SKCREATE(Html, TranCon) = False Then
                MsgBox("Create Error Kindly ReTry")
                Exit Sub
            End If

            ' An aggregate without GROUP BY returns one row, so the totals row is added whenever
            ' the read succeeds. Its values go under OPENING, PURCHASE, DISTRIBUTION and
            ' AVAILABLE.
            Html = " select 200 Sno,0 SubCode,0 SOrder,'TOTAL' Meterial,SUM(Opening) Opening,SUM(PurChase) Purchase,SUM(Sales) Issue,SUM(Clo_Stock) CloStock "
            Html = Html & "from SKDieselStkRep" & Node_Id
            Html = Html & " Order by Sno,Sorder,Meterial,SubCode"
            RdrDayBook = SKDATA(Html, RepTranCon)
            If RdrDayBook.Read = True Then
                .Rows.Count += 1 : .Row = .Rows.Count - 1
                .Item(.Row, 1) = Val(RdrDayBook!Opening & "")
                .Item(.Row, 2) = Val(RdrDayBook!Purchase & "")
                .Item(.Row, 3) = Val(RdrDayBook!Issue & "")
                .Item(.Row, 4) = Val(RdrDayBook!CloStock & "")
            End If
            ' Adds another spacer and a cyan header for the staff and running-hour columns. The
            ' ten rows added after it are left empty.
            .Rows.Count += 2 : .Row = .Rows.Count - 1
            .Item(.Row, 0) = "SNO" : .Cols(0).Visible = False
            .Item(.Row, 1) = "CONTRACTOR"
            .Item(.Row, 2) = "OFFICE"
            .Item(.Row, 3) = "OPERATOR"
            .Item(.Row, 4) = "MAINT/LABOUR"
            .Item(.Row, 5) = "PRI.Rng.Hr"
            .Item(.Row, 6) = "SEC.Rng.Hr"
            .Item(.Row, 7) = "M.SAND.Rng.Hr"

            For K = 0 To .Cols.Count - 1
                .SetCellStyle(.Row, K, RepCyan)
            Next
            .Rows.Count += 10
            ' Column widths are fitted last so they account for every block written above.
            .AutoSizeCols()
        End With
    End Sub
    ''' <summary>
    ''' Activated and Load both force the same 1250 by 650 size, so the form returns to that size
    ''' whenever it is activated.
    ''' </summary>
    Private Sub FrmDayRep_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 650
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Closing hands the view back to MainForm: its picture is shown again, the VFrmDayRep flag is
    ''' cleared and ViewSet is called.
    ''' </summary>
    Private Sub FrmDayRep_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VFrmDayRep = False
        MainForm.ViewSet()
    End Sub

    Private Sub FrmDayRep_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Width = 1250
        Me.Height = 650
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Exit minimizes the form instead of closing it, so FormClosed does not run and VFrmDayRep
    ''' keeps its value. Only the MainForm picture and ViewSet are updated.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    ''' <summary>
    ''' Enter moves focus from the from-date to the to-date and then to CmdOK, so the range can be
    ''' entered from the keyboard.
    ''' </summary>
    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then DtpToDate.Focus()
    End Sub
    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then CmdOK.Focus()
    End Sub
    Private Sub MsfSales_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfSales.Click
    End Sub
    ''' <summary>
    ''' Ctrl+P prints the sales grid and F4 exports it. e.Modifiers must equal Keys.Control exactly,
    ''' so P with any other modifier combination does nothing.
    ''' </summary>
    Private Sub MsfSales_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSales.KeyDown
        If e.KeyCode = Keys.P Then
            If e.Modifiers = Keys.Control Then
                Dim PrintStr, AddStr As String
                PrintStr = ""
                ' The date range becomes the printed page header. PrintGrid fills {0} and {1} in
                ' the footer with the page number and the page count.
                AddStr = "DAY REPORT FROM  " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")
                With MsfSales.PrintParameters.PrintDocument
                    ' Sets portrait pages with margins in hundredths of an inch, as PrintDocument
                    ' page settings use.
                    With .DefaultPageSettings
                        .Landscape = False
                        .Margins.Left = 50
                        .Margins.Top = 100
                        .Margins.Bottom = 100
                        .Margins.Right = 10
                    End With
                    MsfSales.PrintGrid("DAYREPORT", C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Xor _
                                       C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Xor C1.Win.C1FlexGrid.PrintGridFlags.FitToPage Xor _
                                       C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog _
                                       , AddStr, vbTab & vbTab & "Page {0} of {1}")
                End With
            End If
        ElseIf e.KeyCode = Keys.F4 Then
            ' The file is chosen first. A cancelled dialog leaves the name empty, which shows a
            ' message and stops before anything is written.
            Dim SaveExcel As New SaveFileDialog
            Dim xlsFileName As String = ""
            SaveExcel.Filter = "(*.xls)|*.xls"
            If SaveExcel.ShowDialog() = Windows.Forms.DialogResult.OK Then
                xlsFileName = SaveExcel.FileName
            End If
            SaveExcel.Dispose()
            If Trim(xlsFileName) = "" Then MsgBox("InValid File") : Exit Sub
            ' IncludeFixedCells writes the header row as well. NewExcel's result is used late
            ' bound, so Workbooks.Open and Visible are resolved at run time. When it returns
            ' Nothing, the saved file stays on disk and is simply not opened.
            MsfSales.SaveExcel(xlsFileName, "DAYREPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Dim ObjExcel As Object = NewExcel()
            If (ObjExcel Is Nothing) Then
                MsgBox("It appears that Excel is not installed on this machine. " & _
                      "This operation requires MS Excel to be installed on this machine.", _
                       MsgBoxStyle.Critical)
                Exit Sub
            End If
            ObjExcel.Workbooks.Open(xlsFileName)
            ObjExcel.Visible = True
        End If
    End Sub

    Private Sub MsfReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfReport.Click
    End Sub
    ''' <summary>
    ''' Applies the same print and export handling as MsfSales_KeyDown to the summary grid, with its
    ''' own title and sheet name.
    ''' </summary>
    Private Sub MsfReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown
        If e.KeyCode = Keys.P Then
            If e.Modifiers = Keys.Control Then
                Dim PrintStr, AddStr As String
                PrintStr = ""
                AddStr = "DAY REPORTS FROM  " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")
                With MsfReport.PrintParameters.PrintDocument
                    With .DefaultPageSettings
                        .Landscape = False
                        .Margins.Left = 50
                        .Margins.Top = 100
                        .Margins.Bottom = 100
                        .Margins.Right = 10
                    End With
                    MsfReport.PrintGrid("DAYREPORTS", C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Xor _
                                       C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Xor C1.Win.C1FlexGrid.PrintGridFlags.FitToPage Xor _
                                       C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog _
                                       , AddStr, vbTab & vbTab & "Page {0} of {1}")
                End With
            End If
        ElseIf e.KeyCode = Keys.F4 Then
            Dim SaveExcel As New SaveFileDialog
            Dim xlsFileName As String = ""
            SaveExcel.Filter = "(*.xls)|*.xls"
            If SaveExcel.ShowDialog() = Windows.Forms.DialogResult.OK Then
                xlsFileName = SaveExcel.FileName
            End If
            SaveExcel.Dispose()
            If Trim(xlsFileName) = "" Then MsgBox("InValid File") : Exit Sub
            MsfReport.SaveExcel(xlsFileName, "DAYREPORTS", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Dim ObjExcel As Object = NewExcel()
            If (ObjExcel Is Nothing) Then
                MsgBox("It appears that Excel is not installed on this machine. " & _
                      "This operation requires MS Excel to be installed on this machine.", _
                       MsgBoxStyle.Critical)
                Exit Sub
            End If
            ObjExcel.Workbooks.Open(xlsFileName)
            ObjExcel.Visible = True
        End If
    End Sub
End Class
