Imports System.Data.SqlClient
Partial Public Class FrmDaySummary
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' OUTSTANDING AS ON THE TO DATE (own code: the part that FrmDaySummary.DrillDown.vb calls and the first commit lacks).
    ''' Written from its caller (the "Outstanding" row of MsfReport, whose figure is the TOTAL closing) and its
    ''' sibling OutStandingToDay: the same SKOutRep work table, then every customer with any opening, sales,
    ''' receipt or closing, the TOTAL (+) / TOTAL (-) closing rows and the TOTAL row, into MsfPayments.
    ''' </summary>
    Private Sub OutStanding()
        ' A branch office with no branch ticked stops here, before the work table is touched.
        If conset.HeadOffice = False And CboBranch.CheckedItems.Count = 0 Then
            MsgBox("Invalid Branch Selection")
            CboBranch.Focus()
            Exit Sub
        End If
        imgFish.Visible = True : imgFish.Refresh()
        ' Both dates go into the SQL as dd/MMM/yyyy text literals.
        Dim Fr As String = Format(DtpFrDate.Value, "dd/MMM/yyyy"), Tod As String = Format(DtpToDate.Value, "dd/MMM/yyyy")
        ' Every part of the union counts only CUSTOMER-category customers not marked as bad debts.
        Dim Cus As String = " CusCode in(Select CusCode from " & conset.MAINDB & ".Dbo.Customer where Category in('CUSTOMER') and isnull(BadDebts,'')<>'Y' )"
        Dim Rep As String = "SKOutRep" & Trim(conset.Node_Id)
        Dim Q As String = "", T As String
        ' Each pass adds one grouped select with the same six columns. Only the Collection select
        ' carries INTO, so SQL Server creates Rep from the whole UNION ALL. Each pass ends in
        ' "union all", so the OpeningBal select below must come last. Opening has no ELSE, so it
        ' is NULL for customers with no movement before the From date.
        For Each T In New String() {"Collection", "DPurchase"}
            Q = Q & "select (select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer where Cuscode=D.CusCode) CusName," & _
                " SUM(case when RDate<'" & Fr & "' then (Case when Reciss='I' then Amount else -Amount end) end) OpeAmount," & _
                " SUM(case when RDate Between '" & Fr & "' and '" & Tod & "' and Reciss='R' then Amount else 0 end) RecAmount," & _
                " SUM(case when RDate Between '" & Fr & "' and '" & Tod & "' and Reciss='I' then Amount else 0 end) IssAmount," & _
                " SUM(Case when Reciss='I' then Amount else -Amount end) CloAmount," & _
                " CusCode " & IIf(T = "Collection", "into " & Rep, "") & " from " & T & " D Where isnull(de,'')<>'Y' and" & Cus & _
                " and RDate<='" & Tod & "' group by CusCode union all "
        Next
        ' OpeningBal has no date filter, so all of its movement counts as opening and adds zero to
        ' receipts, issues and closing.
        Q = Q & "select (select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer where Cuscode=D.CusCode) CusName," & _
            " SUM(Case when Reciss='I' then Amount else -Amount end) OpeAmount,0 RecAmount,0 IssAmount,0 CloAmount," & _
            " CusCode from OpeningBal D Where isnull(de,'')<>'Y' and" & Cus & " group by CusCode"
        ' SELECT INTO fails when Rep already exists, so it is cleared first, and a failed create
        ' ends the report.
        conset.SKCLEAR(Rep, conset.TranCon)
        If Not conset.SKCREATE(Q, conset.TranCon) Then MsgBox("Create Error Kindly ReTry") : Exit Sub
        ' Closing is recomputed as opening plus issues minus receipts, e.g. 300 + 1000 - 400 =
        ' 900. The isnull calls cover the NULL openings.
        Dim Clo As String = "SUM((isnull(OpeAmount,0)+isnull(IssAmount,0))-isnull(RecAmount,0))"
        ' Customer rows (Sno 0) stay when any figure is non-zero, including opening alone. TOTAL
        ' (+) sums the rows of customers whose own closing is positive, and TOTAL (-) those whose
        ' closing is negative. For example, closings of 900, -200 and 50 give 950 and -200, and
        ' TOTAL gives 750. Sorting by Sno puts all customers first, then the three total rows.
        Q = "select Null Rno,CusName,SUM(OpeAmount) Opening,SUM(IssAmount) Sales,SUM(RecAmount) Receipt,SUM(isnull(IssAmount,0)-isnull(RecAmount,0)) Credit," & Clo & " Closing,Cuscode,0 Sno from " & Rep & _
            " group by cusname,cuscode having (SUM(OpeAmount) <>0 or SUM(IssAmount) <>0 or SUM(RecAmount) <>0 or SUM(isnull(IssAmount,0)-isnull(RecAmount,0)) <>0 or " & Clo & " <>0 )" & _
            " union all select Null Rno,'TOTAL (+)' CusName,Null Opening,Null Sales,Null Receipt,Null Credit," & Clo & " Closing,Null Cuscode,1 Sno from " & Rep & " where CusCode in(select cuscode from " & Rep & " group by cuscode having " & Clo & ">0)" & _
            " union all select Null Rno,'TOTAL (-)' CusName,Null Opening,Null Sales,Null Receipt,Null Credit," & Clo & " Closing,Null Cuscode,2 Sno from " & Rep & " where CusCode in(select cuscode from " & Rep & " group by cuscode having " & Clo & "<0)" & _
            " union all select Null Rno,'TOTAL' CusName,SUM(OpeAmount) Opening,SUM(IssAmount) Sales,SUM(RecAmount) Receipt,SUM(isnull(IssAmount,0)-isnull(RecAmount,0)) Credit," & Clo & " Closing,Null Cuscode,3 Sno from " & Rep & _
            " Order by Sno,CusName"
        Dim Ds As New DataSet
        Using Cn As New SqlConnection(conset.TranStr)
            ' Fill opens the closed connection and closes it again, and Using disposes it.
            Call New SqlDataAdapter(Q, Cn).Fill(Ds, "SKSumR" & conset.Node_Id)
        End Using
        Dim Yellow As C1.Win.C1FlexGrid.CellStyle = MsfPayments.Styles.Add("Yellow") : Yellow.BackColor = Color.Yellow
        Dim Pink As C1.Win.C1FlexGrid.CellStyle = MsfPayments.Styles.Add("Blue") : Pink.BackColor = Color.LightPink
        Dim Cyan As C1.Win.C1FlexGrid.CellStyle = MsfPayments.Styles.Add("cyan") : Cyan.BackColor = Color.Cyan
        With MsfPayments
            .Visible = True
            .DataSource = Ds.Tables("SKSumR" & conset.Node_Id)
            .Left = 0 : .Width = 1000
            .Cols(0).Width = 50 : .Cols(1).Width = 400
            ' Columns 2 to 6 hold Opening, Sales, Receipt, Credit and Closing.
            For I As Integer = 2 To 6
                .Cols(I).Width = 100
            Next
            ' Cuscode and Sno stay in the table for reading but are hidden.
            .Cols(7).Visible = False : .Cols(8).Visible = False
            For I As Integer = 1 To .Rows.Count - 1
                ' Customers sort first, so their Rno runs 1 to n.
                If Val(.Item(I, "Sno") & "") = 0 Then .Item(I, "Rno") = I
                Dim S As C1.Win.C1FlexGrid.CellStyle = Nothing
                ' Total rows get colours by Sno, and customer rows keep the default style.
                If Val(.Item(I, "Sno") & "") = 1 Then S = Yellow
                If Val(.Item(I, "Sno") & "") = 2 Then S = Pink
                If Val(.Item(I, "Sno") & "") = 3 Then S = Cyan
                If S IsNot Nothing Then
                    For J As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(I, J, S)
                    Next
                End If
            Next
            .Focus()
        End With
    End Sub
End Class
