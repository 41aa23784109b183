' Builds a party ledger for a chosen date range in the view grid, with an opening balance row
' first, then the transactions, then a totals row. The opening balance is worked out in two steps:
' a per-node scratch table is filled with one summed row from each of three sources, and those
' rows are then added together into TPRV. TPRV is pasted as a literal into the ledger union query,
' which is loaded through a DataSet and bound to MsfView. Serial numbers, running balances, totals
' and row colours are then written straight into the grid cells.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Partial Public Class FrmPurchaseProduction
    Inherits System.Windows.Forms.Form

    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        ' The party code is the number after the backtick in the combo text, so "ABC`12" gives 12.
        ' Text with no backtick is read whole by Val, which gives 0 unless it starts with digits,
        ' so the click stops here.
        If Val(Trim(Mid(CmbPartyV.Text, InStr(Trim(CmbPartyV.Text), "`") + 1))) <= 0 Then MsgBox("Invalid Party") : Exit Sub
        Dim Bcond As String = ""
        ' Called with the same per-node table name that the select into below creates and fills.
        Call SKCLEAR("SKOP" & Trim(Node_Id), TranCon)

        ' DPurchase rows before the from date feed the opening amount. For rows with no
        ' ConvertString, receipts add and issues subtract, so a receipt of 500 and an issue of 200
        ' give 300. 'WR' reverses the sign of the amount, 'WC' keeps it, and any other type counts
        ' 0. Weight counts only 'WC' and 'WR' rows.
        Bcond = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -isnull(PureWeight,0) end) else 0 End) Weight into SKOP" & Trim(Node_Id) & " from DPurchase  with (nolock) where  isnull(de,'')<>'Y' and cuscode=" & Val(Trim(Mid(CmbPartyV.Text, InStr(Trim(CmbPartyV.Text), "`") + 1))) & " AND BRANCH=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " AND ProjectCode=" & Val(Trim(Mid(cboProject.Text, InStr(Trim(cboProject.Text), "`") + 1))) & "  and RDate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' "
        ' OpeningBal uses the same sign rules but has no date filter, so all of its rows count.
        Bcond = Bcond & " union all select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -isnull(PureWeight,0) end) else 0 End) Weight  from OpeningBal  with (nolock) where isnull(de,'')<>'Y' and cuscode=" & Val(Trim(Mid(CmbPartyV.Text, InStr(Trim(CmbPartyV.Text), "`") + 1))) & " AND BRANCH=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " AND ProjectCode=" & Val(Trim(Mid(cboProject.Text, InStr(Trim(cboProject.Text), "`") + 1))) & " "
        ' Collection adds receipts and subtracts issues before the from date, with no weight.
        Bcond = Bcond & " union all select Sum(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,0 Weight  from Collection  with (nolock) where isnull(de,'')<>'Y' and cuscode=" & Val(Trim(Mid(CmbPartyV.Text, InStr(Trim(CmbPartyV.Text), "`") + 1))) & " AND BRANCH=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " AND ProjectCode=" & Val(Trim(Mid(cboProject.Text, InStr(Trim(cboProject.Text), "`") + 1))) & "  and RDate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' "
        Call SKCreate(Bcond, TranCon)
        ' Adds the three summed rows into one figure. A source with no matching rows gives a null
        ' sum, which isnull turns into 0 in the total.
        MainForm.StrSql = New SqlCommand("select Sum(isnull(Amount,0)) Amount,Sum(isnull(weight,0)) Weight  from SKOP" & Trim(Node_Id) & "  with (nolock) ", TranCon)
        ' Any open state on the shared connection is closed first so that Open does not fail.
        If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
        MainForm.StrSql.Connection.Open()
        MainForm.RSS = MainForm.StrSql.ExecuteReader
        Dim TPRV As Double : TPRV = 0
        If MainForm.RSS.Read Then
            If MainForm.RSS("Amount") Is DBNull.Value Then
            Else
                ' TPRV stays 0 when the sum is null and is rounded to two decimals otherwise.
                TPRV = CDbl(Format(MainForm.RSS("Amount"), "0.00"))
            End If
        End If
        ' Material purchase rows with Flag 'D' show their amount as Credit, with product and agent
        ' names looked up in MAINDB.
        Bcond = "Select Null Sno,convert(varchar,RDate,103) Dates,LTrim(Right(CONVERT(VARCHAR(20), UpTime, 100),7)) Times,RecIssNo TranNo,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) Description,Pieces Qty,Rate,Amount Credit,Null Debit,cast(0 as decimal(15,2)) Balance,(select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) RBMUser,Remarks,(select top 1 AgentName from " & MAINDB & ".Dbo.AgentMaster where AgentCode=D.SalesMan)  Sup_RBM,OthRemarks Sup_Ven,RefNo,YearControl,Branch,CashCounterCode,Node_ID,RDate,1 Rno,UpTime,Billno from DPurchase D where isnull(de,'')<>'Y' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and Flag='D' and EntryPoint='METERIAL PURCHASE'  "
        Bcond = Bcond & " and D.CusCode=" & Val(Trim(Mid(CmbPartyV.Text, InStr(Trim(CmbPartyV.Text), "`") + 1)))
        ' Other DPurchase entry points put receipts in Credit and issues in Debit, with the entry
        ' point shown as the description.
        Bcond = Bcond & " union all Select Null Sno,convert(varchar,RDate,103) Dates,LTrim(Right(CONVERT(VARCHAR(20), UpTime, 100),7)) Times,RecIssNo TranNo,EntryPoint ProductName,Pieces Qty,Null Rate,(Case when RecIss='R' then Amount end) Credit,(Case when RecIss='I' then Amount end) Debit,cast(0 as decimal(15,2)) Balance,(select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) RBMUser,Remarks,(select top 1 AgentName from " & MAINDB & ".Dbo.AgentMaster where AgentCode=D.SalesMan)  Sup_RBM,OthRemarks Sup_Ven,RefNo,YearControl,Branch,CashCounterCode,Node_ID,RDate,1 Rno,UpTime,Billno from DPurchase D where isnull(de,'')<>'Y' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and EntryPoint not in('METERIAL PURCHASE')  "
        Bcond = Bcond & " and D.CusCode=" & Val(Trim(Mid(CmbPartyV.Text, InStr(Trim(CmbPartyV.Text), "`") + 1)))
        ' Collection rows use the same Credit and Debit split, without a quantity, rate or agent.
        Bcond = Bcond & " union all Select Null Sno,convert(varchar,RDate,103) Dates,LTrim(Right(CONVERT(VARCHAR(20), UpTime, 100),7)) Times,RecIssNo TranNo,EntryPoint ProductName,Null Qty,Null Rate,(Case when RecIss='R' then Amount end) Credit,(Case when RecIss='I' then Amount end) Debit,cast(0 as decimal(15,2)) Balance,(select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) RBMUser,Remarks,Null Sup_RBM,Null Sup_Ven,RefNo,YearControl,Branch,CashCounterCode,Node_ID,RDate,1 Rno,UpTime,Billno from Collection D where isnull(de,'')<>'Y' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and EntryPoint not in('METERIAL PURCHASE')  "
        Bcond = Bcond & " and D.CusCode=" & Val(Trim(Mid(CmbPartyV.Text, InStr(Trim(CmbPartyV.Text), "`") + 1)))
        ' This adds a single opening row when BControl has any row. A positive TPRV goes to
        ' Credit, and a negative one goes to Debit as a positive number, so -250 shows 250. Zero
        ' leaves both null. Its Rno of 0 makes it sort first.
        Bcond = Bcond & " union all Select top 1 Null Sno,Null Dates,Null Times,Null TranNo,'Opening Balance' ProductName,Null Qty,Null Rate," & IIf(Val(TPRV) > 0, TPRV, "Null") & " Credit," & IIf(Val(TPRV) < 0, TPRV * -1, "Null") & " Debit,Null Balance,Null RBMUser,Null Remarks,Null Sup_RBM,Null Sup_Ven,Null RefNo,Null YearControl,Null Branch,Null CashCounterCode,Null Node_ID,Null RDate,0 Rno,Null UpTime,Null Billno from BControl "
        Bcond = Bcond & " Order by Rno,RDate,UpTime "
        Dim Tcon As New SqlConnection
        Dim ADcustomer As SqlDataAdapter
        Dim Ds As DataSet
        Tcon.ConnectionString = TranStr
        Tcon.Open()
        ' DataFind stays False unless the grid is fully built below.
        DataFind = False
        ADcustomer = New SqlDataAdapter(Bcond, Tcon)
        Ds = New DataSet
        ADcustomer.Fill(Ds, "SKPPurView" & Node_Id)
        Tcon.Close()
        With MsfView
            .DataSource = Nothing
            .DataSource = Ds.Tables("SKPPurView" & Node_Id)
            .Refresh()
            ' Counting the query's columns from zero, the grid shows Sno to Remarks and hides
            ' Sup_RBM onward.
            For i As Integer = 12 To .Cols.Count - 1
                .Cols(i).Visible = False
            Next
            ' This blank last row holds the totals. Data rows run from 1 to Rows.Count - 2, with
            ' row 0 as the header.
            .AddItem("")
            For R As Integer = 1 To .Rows.Count - 2
                .Item(R, 0) = R
                .Item(.Rows.Count - 1, 1) = "TOTAL"
                .Item(.Rows.Count - 1, 5) = Format(Val(.Item(.Rows.Count - 1, 5) & "") + Val(.Item(R, 5) & ""), "0.000")
                .Item(.Rows.Count - 1, 7) = Format(Val(.Item(.Rows.Count - 1, 7) & "") + Val(.Item(R, 7) & ""), "0.00")
                .Item(.Rows.Count - 1, 8) = Format(Val(.Item(.Rows.Count - 1, 8) & "") + Val(.Item(R, 8) & ""), "0.00")
                ' Each running balance is the balance above plus Credit minus Debit. For row 1,
                ' the header text above reads as 0 through Val. An opening credit of 1000 followed
                ' by a debit of 300 gives balances of 1000 and 700.
                .Item(R, 9) = Format(Val(Val(.Item(R - 1, 9) & "") + Val(.Item(R, 7) & "")) - Val(.Item(R, 8) & ""), "0.00")
            Next
            ' Total Credit minus total Debit equals the last running balance.
            .Item(.Rows.Count - 1, 9) = Format(Val(.Item(.Rows.Count - 1, 7) & "") - Val(.Item(.Rows.Count - 1, 8) & ""), "0.00")

            Dim BuyColor, SalColor As CellStyle
            BuyColor = Nothing : SalColor = Nothing
            BuyColor = .Styles.Add("Yellow")
            BuyColor.BackColor = Color.Yellow
            BuyColor.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
            SalColor = Nothing
            SalColor = .Styles.Add("Cyan")
            SalColor.BackColor = Color.Cyan
            SalColor.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
            For C As Integer = 0 To .Cols.Count - 1
                ' Row 1 is the opening balance row because of its Rno of 0, so it is painted
                ' yellow.
                .SetCellStyle(1, C, BuyColor)
            Next
            For C As Integer = 0 To .Cols.Count - 1
                ' The totals row is painted cyan.
                .SetCellStyle(.Rows.Count - 1, C, SalColor)
            Next
            .AutoSizeCols()
            .Refresh()
            DataFind = True
        End With
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        ' The form is minimised rather than closed, so its controls and grid keep their state for
        ' the next view.
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

End Class
