' Builds a cash-receipts summary for the chosen date range, projects and branches, and shows it in
' the MsfPayments grid. The checked projects and branches become SQL "in" filters that are
' appended to three unioned receipt queries. Those queries are saved as a per-node view named
' SKRec plus Node_Id. A second query reads that view back as detail rows, per-party subtotals and
' a grand total, marked by an Sno column, so the view must be created first. The result is bound
' to the grid, and the subtotal and total rows are coloured.
Imports C1.Win.C1FlexGrid

Partial Public Class FrmDaySummary
    Inherits System.Windows.Forms.Form

    Private Sub FillPayments()
        ' A user outside head office must check at least one branch; otherwise the method stops
        ' before touching the database.
        If conset.HeadOffice = False And CboBranch.CheckedItems.Count = 0 Then MsgBox("Invalid Branch Selection", ) : CboBranch.Focus() : Exit Sub
        ' Refresh repaints the image immediately, before the queries below block the form.
        imgFish.Visible = True
        imgFish.Refresh()
        Dim SqlStr As String = ""
        Dim SqlStr3 As String
        Dim SqlTemp As Boolean = False
        Dim ProjCodes As String = ""
        Dim BranCodes As String

        Dim ProCod As Double
        Dim ProCod1 As Double
        Dim ProCod2 As Double
        Dim TotalRec As Double
        Dim TotalAR As Double

        Dim Hstyle As CellStyle
        Dim GStyle As CellStyle

        ' Each project item's text holds its code after a backtick, and Val reads the number that
        ' follows, so "Site`12" gives 12. If item 0 is checked, every project is added.
        For K = 0 To CboProject.Items.Count - 1
            If CboProject.Items(K).Checked = True Or CboProject.Items(0).Checked = True Then
                ProjCodes = ProjCodes & Val(Trim(Mid(Trim(CboProject.Items(K).Text), InStr(Trim(CboProject.Items(K).Text), "`") + 1))) & ","
            End If
        Next
        If Not Trim(ProjCodes) = "" Then
            ' Drops the trailing comma, so "12,15," becomes the clause " and
            ' isnull(d.projectcode,0) in (12,15) ". If nothing is checked, ProjCodes stays empty
            ' and no project filter applies.
            If Mid(Trim(ProjCodes), Len(Trim(ProjCodes)), 1) = "," Then
                ProjCodes = Mid(Trim(ProjCodes), 1, Len(Trim(ProjCodes)) - 1)
            End If
            ProjCodes = " and isnull(d.projectcode,0) in (" & Trim(ProjCodes) & ") "
        End If

        ' Reads the configured codes through SKPARAMCONTROL, and SavCode, LoanCode and FinanceCode
        ' are stored outside this method.
        Dim BankCod As Double = Val(conset.SKPARAMCONTROL("CASHCODE", "PARAMLONG"))
        SavCode = Val(conset.SKPARAMCONTROL("SAVINGSCODE", "PARAMLONG"))
        conset.LoanCode = Val(conset.SKPARAMCONTROL("LOANCODE", "PARAMLONG"))
        FinanceCode = Val(conset.SKPARAMCONTROL("FINANCECODE", "PARAMLONG"))

        BranCodes = ""
        ' For these company codes, the branch filter always comes from the checked branches,
        ' whether or not the user is in head office.
        If UCase(Trim(conset.compcode)) = "LANVALIO09" Or _
           UCase(Trim(conset.compcode)) = "LANVALIO13" Or _
           UCase(Trim(conset.compcode)) = "LANVALIO14" Or _
           UCase(Trim(conset.compcode)) = "LANVALIO15" Or _
           UCase(Trim(conset.compcode)) = "LANVALIO16" Or _
           UCase(Trim(conset.compcode)) = "LANVALIO17" Or _
           UCase(Trim(conset.compcode)) = "LANVALIO18" Or _
           UCase(Trim(conset.compcode)) = "LANVALIO19" Or _
           UCase(Trim(conset.compcode)) = "LANVALIO20" Or _
           UCase(Trim(conset.compcode)) = "LANVALIO21" Or _
           UCase(Trim(conset.compcode)) = "LANVALIO22" Or _
           UCase(Trim(conset.compcode)) = "LANVALIO23" Or _
           UCase(Trim(conset.compcode)) = "LANVALIO72" Then
            BranCodes = ""
            With CboBranch
                For K = 0 To .Items.Count - 1
                    If .Items(K).Checked = True Then
                        ' An item whose first ten characters trim to "ALL" is skipped, so checking
                        ' only ALL leaves BranCodes empty and adds no branch filter.
                        If Not Trim(Mid(Trim(.Items(K).Text), 1, 10)) = "ALL" Then
                            BranCodes = BranCodes & Val(Trim(Mid(.Items(K).Text, InStr(Trim(.Items(K).Text), "`") + 1))) & ","
                        End If
                    End If
                Next
            End With

            If Trim(BranCodes) = "" Then
            Else
                If Trim(BranCodes) = "0" Then

                Else
                    ' A list ending in a comma becomes an in-clause, so "3,7," turns into " and
                    ' D.branch in(3,7) ".
                    If Mid(Trim(BranCodes), Len(Trim(BranCodes)), 1) = "," Then
                        BranCodes = Mid(RTrim(BranCodes), 1, Len(RTrim(BranCodes)) - 1)
                        BranCodes = " and D.branch in(" & BranCodes & ") "
                    Else

                    End If
                End If
            End If
        Else
            ' Outside head office, the query is pinned to the user's default branch, and the
            ' checked branches are not read.
            If conset.HeadOffice = False Then
                ProjCodes = ProjCodes & " and D.Branch=" & Val(conset.DefaultBranch) & " "
            Else
                BranCodes = ""
                With CboBranch
                    For K = 0 To .Items.Count - 1
                        If .Items(K).Checked = True Then
                            If Not Trim(Mid(Trim(.Items(K).Text), 1, 10)) = "ALL" Then
                                BranCodes = BranCodes & Val(Trim(Mid(.Items(K).Text, InStr(Trim(.Items(K).Text), "`") + 1))) & ","
                            End If
                        End If
                    Next
                End With

                If Trim(BranCodes) = "" Then
                Else
                    If Trim(BranCodes) = "0" Then

                    Else
                        If Mid(Trim(BranCodes), Len(Trim(BranCodes)), 1) = "," Then
                            BranCodes = Mid(RTrim(BranCodes), 1, Len(RTrim(BranCodes)) - 1)
                            BranCodes = " and D.branch in(" & BranCodes & ") "
                        Else

                        End If
                    End If
                End If
            End If
        End If

        ' The combined filter is appended to each of the three selects. Each select aliases its
        ' table as D, so the d. and D. prefixes resolve in every one.
        ProjCodes = ProjCodes & BranCodes

        TotalRec = 0
        ' The first source is flag-C receipts from DPurchase, excluding rows marked de='Y'. The
        ' party is the AgainstCusCode customer, and both dates are written as dd/MMM/yyyy literals
        ' for the between.
        SqlStr = " select Convert(varchar,RDate,103) Dates,RecIssNo BillNo,(select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer where CusCode=D.AgainstCusCode) PartyName,(case when RecIss='I' then Amount end) Debit,(case when RecIss='R' then Amount end) Credit,Remarks,RDate,RecIssNo from DPurchase D where ISNULL(de,'')<>'Y' and RecIss='R' and ISNULL(Flag,'') in('C') and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & ProjCodes
        ' The second source is Collection receipts whose BillNo does not start with SA and whose
        ' CashCounterReport is not 'N'. Here the party is the TCusCode customer.
        SqlStr = SqlStr & " union all select Convert(varchar,RDate,103) Dates,RecIssNo BillNo,(select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) PartyName,(case when RecIss='I' then Amount end) Debit,(case when RecIss='R' then Amount end) Credit,Remarks,RDate,RecIssNo from Collection D where ISNULL(de,'')<>'Y'  and RecIss='R' and ISNULL(Flag,'') in('C') and isnull(BillNo,'') not like 'SA%' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(CashCounterReport,'')<>'N' " & ProjCodes
        ' SA-prefixed collections take the AgainstCusCode customer as the party and prefix Remarks
        ' with "For " and the TCusCode customer's name.
        SqlStr = SqlStr & " union all select Convert(varchar,RDate,103) Dates,RecIssNo BillNo,(select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer where CusCode=D.AgainstCusCode) PartyName,(case when RecIss='I' then Amount end) Debit,(case when RecIss='R' then Amount end) Credit,'For ' + cast(isnull((select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer where CusCode=D.TCusCode),'') as varchar(100)) + cast(isnull(Remarks,'') as varchar(100)) ,RDate,RecIssNo from Collection D where ISNULL(de,'')<>'Y'  and RecIss='R' and ISNULL(Flag,'') in('C') and isnull(BillNo,'') like 'SA%' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(CashCounterReport,'')<>'N' " & ProjCodes

        ' The old view for this node is cleared before it is recreated; the Node_Id suffix gives
        ' each node its own view name.
        conset.SKCLEAR("SKRec" & Trim(conset.Node_Id), conset.TranCon)
        ' If the view cannot be created, the method stops before the grid is touched.
        If Not conset.SKCREATE("Create View SKRec" & Trim(conset.Node_Id) & " as " & SqlStr, conset.TranCon) Then MsgBox("Create Error Kindly ReTry") : Exit Sub

        ' Every source row is a receipt, so the amount sits in Credit, and swapping the columns
        ' shows receipts under Debit. Sno is 0 for details, 1 for each party's sum and 2 for the
        ' TOTAL row. Ordering by Sno puts all details first. For example, receipts of 100 and 50
        ' from one party give two detail rows, then a 150 subtotal, then TOTAL 150.
        SqlStr = "select Dates,BillNo,PartyName,Credit Debit,Debit Credit,Remarks,RDate,RecIssNo,0 Sno from skrec" & Trim(conset.Node_Id)
        SqlStr = SqlStr & " union all"
        SqlStr = SqlStr & " select Null Dates,Null BillNo,PartyName PartyName,sum(Credit) Debit,sum(Debit) Credit,Null Remarks,Null RDate,Null RecIssNo,1 Sno from skrec" & Trim(conset.Node_Id) & " group by PartyName "
        SqlStr = SqlStr & " union all"
        SqlStr = SqlStr & " select Null Dates,Null BillNo,'TOTAL' PartyName,sum(Credit) Debit,sum(Debit) Credit,Null Remarks,Null RDate,Null RecIssNo,2 Sno from skrec" & Trim(conset.Node_Id)
        SqlStr = SqlStr & " Order by Sno,RDate,RecIssNo "

        With Me.MsfPayments

            Hstyle = Nothing
            ' Hstyle (yellow) marks party subtotals, and styleA (cyan) marks the total row in the
            ' loop at the end.
            Hstyle = .Styles.Add("Yellow")
            Hstyle.BackColor = Color.Yellow

            Dim styleA As CellStyle = Nothing
            styleA = .Styles.Add("Cyan")
            styleA.BackColor = Color.Cyan

            Dim styleB As CellStyle = Nothing
            styleB = .Styles.Add("White")
            styleB.BackColor = Color.White

            Dim styleC As CellStyle = Nothing
            styleC = .Styles.Add("Blue")
            styleC.BackColor = Color.MediumPurple

            Dim styleG As CellStyle = Nothing
            styleG = .Styles.Add("Green")
            styleG.BackColor = Color.LightGreen

            Dim styleH As CellStyle = Nothing
            styleH = .Styles.Add("Rose")
            styleH.BackColor = Color.DeepPink

            Dim styleK As CellStyle = Nothing
            styleK = .Styles.Add("Gray")
            styleK.BackColor = Color.LightGray

            Dim styleM As CellStyle = Nothing
            styleM = .Styles.Add("Orange")
            styleM.BackColor = Color.Orange

            GStyle = Nothing
            GStyle = .Styles.Add("Red")
            GStyle.BackColor = Color.LightPink

            Dim Da As SqlClient.SqlDataAdapter
            Dim Ds As DataSet
            Dim Sqlconn As SqlClient.SqlConnection

            Sqlconn = New SqlClient.SqlConnection

            If Not Sqlconn.State = ConnectionState.Closed Then Sqlconn.Close()
            Sqlconn.ConnectionString = conset.TranStr
            ' The Finally disposes the connection even when Fill or binding throws; the exception
            ' still reaches the caller.
            Try
            Sqlconn.Open()
            Da = New SqlClient.SqlDataAdapter(SqlStr, Sqlconn)
            Ds = New DataSet
            Da.Fill(Ds, "SKSumR" & conset.Node_Id)
            .Visible = True
            ' Binding replaces the grid's columns, so the width and visibility settings below are
            ' positional and must follow the select-list order. The hidden columns stay in the
            ' data, so Sno can still be read by name.
            .DataSource = Ds.Tables("SKSumR" & conset.Node_Id)
            .Left = 0
            .Width = 1000
            .Height = 517

            .Cols(0).Width = 90
            .Cols(1).Width = 75
            .Cols(2).Width = 300
            .Cols(3).Width = 125
            .Cols(4).Width = 125
            .Cols(5).Width = 500
            .Cols(6).Visible = False
            .Cols(7).Visible = False
            .Cols(8).Visible = False

            .Refresh()
            Sqlconn.Close()
            Finally
                Sqlconn.Dispose()
            End Try

            ' Row 0 is the header. Appending "" turns a null cell into an empty string, so Val
            ' gives 0 and detail rows keep the default style.
            For Row = 1 To .Rows.Count - 1
                If Val(.Item(Row, "Sno") & "") = 1 Then
                    For Col = 0 To .Cols.Count - 1
                        .SetCellStyle(Row, Col, Hstyle)
                    Next
                ElseIf Val(.Item(Row, "Sno") & "") = 2 Then
                    For Col = 0 To .Cols.Count - 1
                        .SetCellStyle(Row, Col, styleA)
                    Next
                End If
            Next
        End With

    End Sub

End Class
