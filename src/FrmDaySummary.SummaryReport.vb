' Builds a cash day-summary for a chosen date range when OK is clicked. Checked project and branch
' list items become SQL filter text, and per-node scratch tables plus a view (names suffixed with
' Node_Id) are created before the readers that select from them. The results fill a grid with
' sales lines, an opening cash balance, receipts, payments, a closing balance and customer
' outstanding totals. Four bar charts then show quantity sold, split by delivery/crusher and by
' sub-product. Every query is assembled as text with the two picker dates formatted as dd/MMM/yyyy
' literals.
Imports System.Data.SqlClient
Partial Public Class FrmDaySummary
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole report in one pass, and the order of steps matters. The filters are built
    ''' first, then the scratch objects are created, then the grid is filled, then the charts are
    ''' drawn. Any failed create shows a message and exits, leaving whatever the grid already holds.
    ''' </summary>
    Private Sub CmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOk.Click
        ' Only a user who is not at head office must check at least one branch. Head office may
        ' check none, which leaves the branch filter empty, so its queries cover every branch.
        If Not conset.HeadOffice And CboBranch.CheckedItems.Count = 0 Then
            MsgBox("Invalid Branch Selection")
            CboBranch.Focus()
            Exit Sub
        End If

        ' The picture is shown and refreshed straight away so that it paints before the long run
        ' of synchronous queries ties up the form.
        imgFish.Visible = True : imgFish.Refresh()
        Dim cashcode As Double
        Dim Str1 As String = "" : Dim StrCon As Boolean = False
        Dim projectname As String = ""
        Dim p As Integer
        ' When item 0 is checked, every item is taken, so item 0 acts as select-all. Each code is
        ' the text after the first backtick passed through Val. For example, "Quarry`12" gives 12.
        ' Text with no backtick or no leading digits gives 0, and 0 then matches rows whose
        ' project code is null, because of the isnull(...,0) wrapper.
        For p = 0 To CboProject.Items.Count - 1
            If CboProject.Items(p).Checked Or CboProject.Items(0).Checked Then
                projectname = projectname & Val(Trim(Mid(Trim(CboProject.Items(p).Text), InStr(Trim(CboProject.Items(p).Text), "`") + 1))) & ","
            End If
        Next
        ' The loop always appends a comma after each code, so a list such as "3,5," is trimmed to
        ' "3,5" and wrapped as " and isnull(d.projectcode,0) in (3,5) ". If nothing was checked,
        ' projectname stays empty and no project filter is applied.
        If Trim(projectname) <> "" Then
            If Mid(Trim(projectname), Len(Trim(projectname)), 1) = "," Then projectname = Mid(Trim(projectname), 1, Len(Trim(projectname)) - 1)
            projectname = " and isnull(d.projectcode,0) in (" & Trim(projectname) & ") "
        End If
        ' Val turns an empty or non-numeric parameter into 0. The cash code selects the account
        ' used for the opening balance below. The next three lines refresh other parameter codes
        ' into shared fields from the same store.
        cashcode = Val(conset.SKPARAMCONTROL("CASHCODE", "PARAMLONG"))
        SavCode = Val(conset.SKPARAMCONTROL("SAVINGSCODE", "PARAMLONG"))
        conset.LoanCode = Val(conset.SKPARAMCONTROL("LOANCODE", "PARAMLONG"))
        FinanceCode = Val(conset.SKPARAMCONTROL("FINANCECODE", "PARAMLONG"))
        Dim Branch As String = ""
        ' For this fixed set of company codes, the branch filter always comes from the checked
        ' branch items, whatever the HeadOffice flag says. For any other company, a user outside
        ' head office is pinned to the default branch.
        If UCase(Trim(conset.compcode)) = "SRR09" Or UCase(Trim(conset.compcode)) = "SRR13" Or UCase(Trim(conset.compcode)) = "SRR14" Or UCase(Trim(conset.compcode)) = "SRR15" Or UCase(Trim(conset.compcode)) = "SRR16" Or UCase(Trim(conset.compcode)) = "SRR17" Or UCase(Trim(conset.compcode)) = "SRR18" Or UCase(Trim(conset.compcode)) = "SRR19" Or UCase(Trim(conset.compcode)) = "SRR20" Or UCase(Trim(conset.compcode)) = "SRR21" Or UCase(Trim(conset.compcode)) = "SRR22" Or UCase(Trim(conset.compcode)) = "SRR23" Or UCase(Trim(conset.compcode)) = "SRR72" Then
            Branch = ""
            For k = 0 To CboBranch.Items.Count - 1
                If CboBranch.Items(k).Checked Then
                    ' Items whose first ten characters read "ALL" add nothing. If only ALL is
                    ' checked, Branch stays empty and no branch condition is applied. Codes are
                    ' parsed like the project codes, so "Main`4" contributes 4.
                    If Trim(Mid(Trim(CboBranch.Items(k).Text), 1, 10)) <> "ALL" Then Branch = Branch & Val(Trim(Mid(CboBranch.Items(k).Text, InStr(Trim(CboBranch.Items(k).Text), "`") + 1))) & ","
                End If
            Next
            If Trim(Branch) = "" Then
            Else
                ' Branch is either empty or ends in a comma at this point. So "4,7," becomes " and
                ' D.branch in(4,7) ", a fragment ready to append to a WHERE clause.
                If Trim(Branch) <> "0" Then
                    If Mid(Trim(Branch), Len(Trim(Branch)), 1) = "," Then
                        Branch = Mid(RTrim(Branch), 1, Len(RTrim(Branch)) - 1)
                        Branch = " and D.branch in(" & Branch & ") "
                    Else
                    End If
                End If
            End If
        Else
            If Not conset.HeadOffice Then

                ' The default-branch condition goes straight into projectname, not Branch. That
                ' means it also restricts the SKOutStandSum query below, which is built before
                ' Branch is merged in at the later join.
                projectname = projectname & " and D.Branch=" & Val(conset.DefaultBranch) & " "
            Else
                Branch = ""
                For k = 0 To CboBranch.Items.Count - 1
                    If CboBranch.Items(k).Checked Then
                        If Trim(Mid(Trim(CboBranch.Items(k).Text), 1, 10)) <> "ALL" Then Branch = Branch & Val(Trim(Mid(CboBranch.Items(k).Text, InStr(Trim(CboBranch.Items(k).Text), "`") + 1))) & ","
                    End If
                Next
                ' Same trimming as the company-specific branch path: a non-empty list loses its
                ' trailing comma and becomes an "in(...)" condition on D.branch.
                If Trim(Branch) = "" Then
                Else
                    If Trim(Branch) <> "0" Then
                        If Mid(Trim(Branch), Len(Trim(Branch)), 1) = "," Then
                            Branch = Mid(RTrim(Branch), 1, Len(RTrim(Branch)) - 1)
                            Branch = " and D.branch in(" & Branch & ") "
                        Else
                        End If
                    End If
                End If
            End If
        End If
        ' SELECT ... INTO needs its target name to be free, so the per-node name is cleared first
        ' on the same BackCon connection that creates it.
        conset.SKCLEAR("SKOutStandSum" & Trim(conset.Node_Id), conset.BackCon)
        ' Nets each customer's OutStanding rows from the TRANDB database over the date range, with
        ' receipts positive and issues negative. Only the project (and, outside head office,
        ' default-branch) filter applies here, because Branch is merged only afterwards.
        Str1 = "select sum(Case when RecIss='R' then Amount Else -Amount end) Amount,CusCode "
        Str1 = Str1 & " into SKOutStandSum" & Trim(conset.Node_Id) & " from " & conset.TRANDB & ".Dbo.OutStanding D" & _
                    " where isnull(de,'')<>'Y' " & _
                     projectname & _
                     " and Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & _
                     "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & _
                     "' group by cuscode"

        ' SKCREATE reports failure through its Boolean result. On failure the handler stops before
        ' any grid or chart work.
        If Not conset.SKCREATE(Str1, conset.BackCon) Then
            MsgBox("Create Error Kindly ReTry")
            Exit Sub
        End If
        ' From here on, every DPurchase and Collection query carries both the project filter and
        ' any branch-list filter.
        projectname = projectname & Branch
        '**************OpeningBalance
        Dim DrOp As SqlClient.SqlDataReader
        Dim OpBal As Double

        OpBal = 0
        conset.SKCLEAR("SKOP" & Trim(conset.Node_Id), conset.TranCon)
        Str1 = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end)" & _
                    " when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount," & _
                    "Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end)" & _
                    " when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -isnull(PureWeight,0) end) else 0 End) Weight into SKOP" & Trim(conset.Node_Id) & _
                    " from DPurchase  with (nolock) where  isnull(de,'')<>'Y' and cuscode=" & Val(cashcode) & _
                    " and RDate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' "
        'Additional detail for the opening balance (03/11/2011)
        Str1 = Str1 & " union all select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end)" & _
                        " when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount," & _
                        "Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end)" & _
                        " when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -isnull(PureWeight,0) end) else 0 End) Weight  from OpeningBal  with (nolock)" & _
                        " where isnull(de,'')<>'Y' and cuscode=" & Val(cashcode) & " "
        ' Collection rows carry no weight, so this branch supplies 0 Weight to keep the union's
        ' columns aligned with the first two selects.
        Str1 = Str1 & " union all select Sum(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,0 Weight  from Collection  with (nolock)" & _
                    " where isnull(de,'')<>'Y' and cuscode=" & Val(cashcode) & _
                    " and RDate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' "
        conset.SKCREATE(Str1, conset.TranCon)
        ' Sums the partial rows, then negates and rounds to two decimals. Receipts totalling 1500
        ' against issues of 400 give 1100, so OpBal becomes -1100.00. Appending "" turns a DBNull
        ' sum into text that Val reads as 0.
        DrOp = conset.SKDATA("select Sum(isnull(Amount,0)) Amount,Sum(isnull(weight,0)) Weight  from SKOP" & Trim(conset.Node_Id) & "  with (nolock) ", conset.TranCon)
        If DrOp.Read Then
            OpBal = CDbl(Format((Val(DrOp("Amount") & "") * -1), "0.00"))
        End If
        Str1 = ""

        ' The opening row always carries a non-positive Amount (-|OpBal|) with Sno 0. OpBal of
        ' -1100 gives Amount -1100 with RecIss 'R', which the grid shows as Debit 1100. OpBal of
        ' 250 gives Amount -250 with RecIss 'I', shown as Credit 250. Top 1 from BControl yields
        ' this row only if BControl has at least one row.
        Str1 = " select Top 1 '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' RDate,Null Qty,'Opening Balance' EntryPoint,0 Sno,'Opening Balance' Flag," & _
                IIf(Val(OpBal) > 0, Val(OpBal) * -1, Val(OpBal)) & " Amount," & _
                "'" & IIf(Val(OpBal) > 0, "I", "R") & "' RecIss from BControl D "

        '**************OpeningBalance over
        Dim DrPur As SqlClient.SqlDataReader
        Str1 = Str1 & " union all"
        ' Sno 2 holds cash (Flag 'C') DPurchase issues, grouped by date and EntryPoint. These and
        ' the Sno 3 Collection issues are later summed into the RECEIPTS line.
        Str1 = Str1 & " select  Rdate,Null Qty,EntryPoint,2 Sno,EntryPoint Flag,SUM(Amount) Amount,RecIss from DPurchase D where ISNULL(de,'')<>'Y'" & _
                    " and ISNULL(Flag,'') in('C') and RecIss='I' and RDate between '" & _
                    Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & projectname
        Str1 = Str1 & " group by RecIss,Rdate,EntryPoint "
        Str1 = Str1 & " union all"
        ' Collection rows use FlagDetail from the main database's Flag table as their label. Rows
        ' marked CashCounterReport 'N' are left out, while a null flag still counts.
        Str1 = Str1 & " select  Rdate,Null Qty,'RECEIPT' EntryPoint,3 Sno,(select top 1 FlagDetail from " & conset.MAINDB & ".Dbo.Flag where Flag=D.Flag) Flag,SUM(Amount) Amount,RecIss from Collection D where ISNULL(de,'')<>'Y'" & _
                    " and ISNULL(Flag,'') in('C') and RecIss='I' and RDate between '" & _
                    Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(CashCounterReport,'')<>'N' " & projectname
        Str1 = Str1 & " group by RecIss,Rdate,Flag"
        Str1 = Str1 & " union all"
        ' Sno 5 and 6 mirror Sno 2 and 3 for RecIss 'R' rows; they are later summed into the
        ' PAYMENT line.
        Str1 = Str1 & " select  Rdate,Null Qty,EntryPoint,5 Sno,EntryPoint Flag,SUM(Amount) Amount,RecIss from DPurchase D where ISNULL(de,'')<>'Y'" & _
                    " and ISNULL(Flag,'') in('C') and RecIss='R' and RDate between '" & _
                    Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & projectname
        Str1 = Str1 & " group by RecIss,Rdate,EntryPoint"
        Str1 = Str1 & " union all"
        Str1 = Str1 & " select  Rdate,Null Qty,'PAYMENTS' EntryPoint,6 Sno,(select top 1 FlagDetail from " & conset.MAINDB & ".Dbo.Flag where Flag=D.Flag) Flag,SUM(Amount) Amount,RecIss from Collection D where ISNULL(de,'')<>'Y'" & _
                    " and ISNULL(Flag,'') in('C') and RecIss='R' and RDate between '" & _
                    Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(CashCounterReport,'')<>'N' " & projectname
        Str1 = Str1 & " group by RecIss,Rdate,Flag"
        ' CREATE VIEW fails if the name already exists, so the view name is cleared first. This
        ' name is built without Trim while the selects below trim Node_Id, so both refer to the
        ' same view only when Node_Id has no surrounding spaces.
        conset.SKCLEAR("SKDayRep" & conset.Node_Id, conset.TranCon)
        If Not conset.SKCREATE("Create View SKDayRep" & conset.Node_Id & " as " & Str1, conset.TranCon) Then
            MsgBox("Create Error Kindly ReTry")
            Exit Sub
        End If


        ' Collapses the view into at most three grid lines, ordered by Sno: the opening row (Sno
        ' 0), RECEIPTS (Sno 2 plus 3, tagged 'R') and PAYMENT (Sno 5 plus 6, tagged 'I'). SUM over
        ' no rows gives NULL, which the reader loop treats as 0 and skips.
        Str1 = "select EntryPoint,Sno,Flag,Amount,RecIss from SKDayRep" & Trim(conset.Node_Id) & " where sno in(0,1)"
        Str1 = Str1 & " union all "
        Str1 = Str1 & " select 'RECEIPTS' EntryPoint,2 Sno,'RECEIPTS' Flag,SUM(Amount) Amount,'R' RecIss from SKDayRep" & Trim(conset.Node_Id) & " where sno in(2,3)"
        Str1 = Str1 & " union all "
        Str1 = Str1 & " select 'PAYMENT' EntryPoint,6 Sno,'PAYMENT' Flag,SUM(Amount) Amount,'I' RecIss from SKDayRep" & Trim(conset.Node_Id) & " where sno in(5,6) Order by Sno "
        ' Running cash balance: the Credit column adds and the Debit column subtracts. It is
        ' filled only from the second reader loop.
        Dim Rbal As Double = 0
        Dim SalesAmount As Double
        Dim StrSales As String
        With MsfReport
            Dim Style1 As C1.Win.C1FlexGrid.CellStyle
            Dim StyleC As C1.Win.C1FlexGrid.CellStyle
            Dim StyleB As C1.Win.C1FlexGrid.CellStyle
            Dim StyleH As C1.Win.C1FlexGrid.CellStyle
            Dim StyleG As C1.Win.C1FlexGrid.CellStyle
            Dim StyleR As C1.Win.C1FlexGrid.CellStyle
            Dim StyleGR As C1.Win.C1FlexGrid.CellStyle
            Dim StyleO As C1.Win.C1FlexGrid.CellStyle
            Dim StyleY As C1.Win.C1FlexGrid.CellStyle
            ' Each style is added by name to the grid's style collection. Yellow marks the SALES
            ' header and the opening row, and Cyan marks the Total Sales and Closing Balance rows.
            MsfPayments.Visible = False
            StyleY = Nothing
            StyleY = .Styles.Add("Yellow")
            StyleY.BackColor = Color.Yellow

            StyleC = Nothing
            StyleC = .Styles.Add("Cyan")
            StyleC.BackColor = Color.Cyan

            StyleB = Nothing
            StyleB = .Styles.Add("White")
            StyleB.BackColor = Color.White

            Style1 = Nothing
            Style1 = .Styles.Add("Blue")
            Style1.BackColor = Color.MediumPurple

            StyleG = Nothing
            StyleG = .Styles.Add("Green")
            StyleG.BackColor = Color.LightGreen

            StyleR = Nothing
            StyleR = .Styles.Add("Rose")
            StyleR.BackColor = Color.DeepPink

            StyleH = Nothing
            StyleH = .Styles.Add("Gray")
            StyleH.BackColor = Color.LightGray

            StyleO = Nothing
            StyleO = .Styles.Add("Orange")
            StyleO.BackColor = Color.Orange

            StyleGR = Nothing
            StyleGR = .Styles.Add("Red")
            StyleGR.BackColor = Color.LightPink

            ' The grid is rebuilt from a cleared state with six columns. Column 0 (Sno), column 4
            ' (RecIss) and column 5 (Type) hold values for the code but are hidden, so only
            ' Details, Debit and Credit show.
            .Clear()
            .Left = 0
            .Cols.Count = 6
            .Rows.Count = 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Sno"
            .Cols(0).Visible = False
            .Item(.Row, 1) = "Details"
            .Cols(1).Width = 275

            .Item(.Row, 2) = "Debit"
            .Cols(2).Width = 150
            .Item(.Row, 3) = "Credit"
            .Cols(3).Width = 150

            .Item(.Row, 4) = "RecIss"
            .Cols(4).Visible = False
            .Item(.Row, 5) = "Type"
            .Cols(5).Visible = False

            ' Sno 1 rows give one line per date and sale type, with the quantity folded into the
            ' label, for example "CRUSHER SALES ( Qty 40 )". Hold 'D' means delivery, and anything
            ' else, null included, means crusher. The Sno 2 row totals the whole range, and "order
            ' by sno" puts it last. Sales rows get no project or branch filter.
            StrSales = "select Rdate,SUM(pieces) Qty,(Case when isnull(Hold,'')='D' then 'DELIVERY SALES' else 'CRUSHER SALES' end) EntryPoint,1 Sno,(Case when isnull(Hold,'')='D' then 'DELIVERY SALES' else 'CRUSHER SALES' end) + ' ( Qty ' + cast(SUM(pieces) as varchar(20)) + ' )' Flag,SUM(Total) Amount,'R' RecIss from Sales D where ISNULL(de,'')<>'Y'" & _
                        " and RDate between '" & _
                        Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' Group by RDate,(Case when isnull(Hold,'')='D' then 'DELIVERY SALES' else 'CRUSHER SALES' end)" & _
                        " union all "
            StrSales = StrSales & "select Null Rdate,SUM(pieces) Qty,'Total Sales' EntryPoint,2 Sno,'Total Sales' + ' ( Qty ' + cast(SUM(pieces) as varchar(20)) + ' )' Flag,SUM(Total) Amount,'R' RecIss from Sales D where ISNULL(de,'')<>'Y'" & _
                        " and RDate between '" & _
                        Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' order by sno"
            DrPur = conset.SKDATA(StrSales, conset.TranCon)
            Dim strwt As Double
            Dim LQtystr As Double

            ' R counts the rows read, so the yellow SALES header is inserted once, just before the
            ' first row. When there are no sales rows at all, no header appears.
            R = 0
            SalesAmount = 0
            While DrPur.Read
                If R = 0 Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = "1"
                    .Item(.Row, 1) = "SALES"
                    For J = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, J, StyleY)
                    Next
                End If
                R = R + 1
                ' Rows whose amount is zero or NULL (read as 0) add no grid line.
                If Val(DrPur("Amount") & "") <> 0 Then

                    .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                    .Item(.Row, 0) = Val(DrPur("Sno") & "")
                    .Item(.Row, 1) = Trim(DrPur("Flag") & "")

                    ' Placement rule: an 'R' amount goes to Credit when positive and to Debit as
                    ' its absolute value when negative. An 'I' amount does the reverse. A sales
                    ' total of 5000 tagged 'R' therefore shows as Credit 5000.00.
                    If UCase(Trim(DrPur("RecIss") & "")) = "R" Then
                        If Val(DrPur("Amount") & "") > 0 Then
                            .Item(.Row, 3) = Format(Val(DrPur("Amount") & ""), "0.00")
                        Else
                            .Item(.Row, 2) = Format(Val(DrPur("Amount") & "") * -1, "0.00")
                        End If

                    Else
                        If Val(DrPur("Amount") & "") > 0 Then
                            .Item(.Row, 2) = Format(Val(DrPur("Amount") & ""), "0.00")
                        Else
                            .Item(.Row, 3) = Format(Val(DrPur("Amount") & "") * -1, "0.00")
                        End If
                    End If
                    .Item(.Row, 4) = Trim(DrPur("RecIss") & "")
                    .Item(.Row, 5) = Trim(DrPur("EntryPoint") & "")
                    If Val(DrPur("Sno") & "") = 2 Then
                        For J = 0 To .Cols.Count - 1
                            .SetCellStyle(.Row, J, StyleC)
                        Next
                    End If
                End If
            End While
            ' Second pass over the cash lines produced from the view. It uses the same
            ' Debit/Credit placement and also feeds the running balance.
            DrPur = conset.SKDATA(Str1, conset.TranCon)
            While DrPur.Read
                If Val(DrPur("Amount") & "") <> 0 Then

                    .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                    .Item(.Row, 0) = Val(DrPur("Sno") & "")
                    .Item(.Row, 1) = Trim(DrPur("Flag") & "")

                    If UCase(Trim(DrPur("RecIss") & "")) = "R" Then
                        If Val(DrPur("Amount") & "") > 0 Then
                            .Item(.Row, 3) = Format(Val(DrPur("Amount") & ""), "0.00")
                        Else
                            .Item(.Row, 2) = Format(Val(DrPur("Amount") & "") * -1, "0.00")
                        End If

                    Else
                        If Val(DrPur("Amount") & "") > 0 Then
                            .Item(.Row, 2) = Format(Val(DrPur("Amount") & ""), "0.00")
                        Else
                            .Item(.Row, 3) = Format(Val(DrPur("Amount") & "") * -1, "0.00")
                        End If
                    End If
                    .Item(.Row, 4) = Trim(DrPur("RecIss") & "")
                    .Item(.Row, 5) = Trim(DrPur("EntryPoint") & "")
                    If Val(DrPur("Sno") & "") = 0 Then
                        For J = 0 To .Cols.Count - 1
                            .SetCellStyle(.Row, J, StyleY)
                        Next
                    End If
                    ' Every row except Sno 1 moves the balance by Credit minus Debit. Val reads
                    ' the "0.00" strings just written, which carry no thousands separators, so the
                    ' whole number parses. Opening Debit 1100, RECEIPTS Credit 8000 and PAYMENT
                    ' Debit 3000 give a balance of 3900.
                    If Val(DrPur("Sno") & "") <> 1 Then
                        Rbal = Val(Rbal) + Val(.Item(.Row, 3) & "")
                        Rbal = Val(Rbal) - Val(.Item(.Row, 2) & "")
                    End If
                End If
            End While
            ' A zero balance adds no closing line. Otherwise the balance goes to Credit when
            ' positive and to Debit as its absolute value when negative, so 3900 shows as Credit
            ' 3900.00 and -250 as Debit 250.00.
            If Val(Rbal) = 0 Then

            Else
                .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                .Item(.Row, 0) = 0
                .Item(.Row, 1) = "Closing Balance"

                If Val(Rbal) > 0 Then
                    .Item(.Row, 3) = Format(Val(Rbal), "0.00")
                End If
                If Val(Rbal) < 0 Then
                    .Item(.Row, 2) = Format(Val(Rbal) * -1, "0.00")
                End If

                .Item(.Row, 4) = ""
                ' p is reused here as the row index for styling the closing line.
                p = .Row
                For J = 0 To .Cols.Count - 1
                    .SetCellStyle(p, J, StyleC)
                Next
            End If
            ' Outstanding report

            .Rows.Count = .Rows.Count + 3 : .Row = .Rows.Count - 1

            .Item(.Row, 1) = "Outstanding"

            Str1 = "select (select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer where Cuscode=D.CusCode) CusName,"
            ' The CASE has no ELSE, so a customer with no rows before the from-date gets a NULL
            ' opening amount. The later summaries wrap OpeAmount in isnull to treat that as 0.
            Str1 = Str1 & " SUM(case when RDate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' then (Case when Reciss='I' then Amount else -Amount end) end) OpeAmount,"
            Str1 = Str1 & " SUM(case when RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and Reciss='R' then Amount else 0 end) RecAmount,"
            Str1 = Str1 & " SUM(case when RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and Reciss='I' then Amount else 0 end) IssAmount,"
            Str1 = Str1 & " SUM(Case when Reciss='I' then Amount else -Amount end) CloAmount,"
            Str1 = Str1 & " CusCode into SKOutRep" & Trim(conset.Node_Id) & " from Collection D"
            Str1 = Str1 & " Where isnull(de,'')<>'Y' and CusCode in(Select CusCode from " & conset.MAINDB & ".Dbo.Customer where Category in('CUSTOMER') and isnull(BadDebts,'')<>'Y' )" & _
                          " and RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            Str1 = Str1 & " group by CusCode"
            Str1 = Str1 & " union all"
            Str1 = Str1 & " select (select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer where Cuscode=D.CusCode) CusName,"
            Str1 = Str1 & " SUM(case when RDate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' then (Case when Reciss='I' then Amount else -Amount end) end) OpeAmount,"
            Str1 = Str1 & " SUM(case when RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and Reciss='R' then Amount else 0 end) RecAmount,"
            Str1 = Str1 & " SUM(case when RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and Reciss='I' then Amount else 0 end) IssAmount,"
            Str1 = Str1 & " SUM(Case when Reciss='I' then Amount else -Amount end) CloAmount,"
            Str1 = Str1 & " CusCode from DPurchase D"
            Str1 = Str1 & " Where isnull(de,'')<>'Y' and CusCode in(Select CusCode from " & conset.MAINDB & ".Dbo.Customer where Category in('CUSTOMER') and isnull(BadDebts,'')<>'Y' )" & _
                          " and RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            Str1 = Str1 & " group by CusCode"
            Str1 = Str1 & " union all"
            Str1 = Str1 & " select (select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer where Cuscode=D.CusCode) CusName,"
            Str1 = Str1 & " SUM(Case when Reciss='I' then Amount else -Amount end)  OpeAmount,"
            Str1 = Str1 & " 0 RecAmount,"
            Str1 = Str1 & " 0 IssAmount,"
            Str1 = Str1 & " 0 CloAmount,"
            Str1 = Str1 & " CusCode from OpeningBal D"
            Str1 = Str1 & " Where isnull(de,'')<>'Y' and CusCode in(Select CusCode from " & conset.MAINDB & ".Dbo.Customer where Category in('CUSTOMER') and isnull(BadDebts,'')<>'Y' )"
            Str1 = Str1 & " group by CusCode"

            ' Cleared before the SELECT ... INTO for the same reason as the other per-node tables,
            ' and on the same TranCon connection.
            conset.SKCLEAR("SKOutRep" & Trim(conset.Node_Id), conset.TranCon)
            If Not conset.SKCREATE(Str1, conset.TranCon) Then
                MsgBox("Create Error Kindly ReTry")
                Exit Sub
            End If

            Str1 = "select Null Rno,CusName,SUM(OpeAmount) Opening," & _
                   "SUM(IssAmount) Sales,SUM(RecAmount) Receipt,SUM(isnull(IssAmount,0)-isnull(RecAmount,0)) Credit," & _
                   "SUM((isnull(OpeAmount,0)+isnull(IssAmount,0))-isnull(RecAmount,0)) Closing,Cuscode,0 Sno from SKOutRep" & Trim(conset.Node_Id)
            Str1 = Str1 & " group by cusname,cuscode "
            Str1 = Str1 & " having (SUM(OpeAmount) <>0 or SUM(IssAmount) <>0 or SUM(RecAmount) <>0 or SUM(isnull(IssAmount,0)-isnull(RecAmount,0)) <>0 or SUM((isnull(OpeAmount,0)+isnull(IssAmount,0))-isnull(RecAmount,0)) <>0 )"
            Str1 = Str1 & " union all select Null Rno,'TOTAL (+)' CusName,Null Opening,Null Sales,Null Receipt,Null Credit," & _
                          "SUM((isnull(OpeAmount,0)+isnull(IssAmount,0))-isnull(RecAmount,0)) Closing,Null Cuscode,1 Sno from SKOutRep" & Trim(conset.Node_Id) & " where CusCode in(select cuscode from SKOutRep" & Trim(conset.Node_Id) & " group by cuscode having SUM((isnull(OpeAmount,0)+isnull(IssAmount,0))-isnull(RecAmount,0))>0)"
            Str1 = Str1 & " union all select Null Rno,'TOTAL (-)' CusName,Null Opening,Null Sales,Null Receipt,Null Credit," & _
                          "SUM((isnull(OpeAmount,0)+isnull(IssAmount,0))-isnull(RecAmount,0)) Closing,Null Cuscode,2 Sno from SKOutRep" & Trim(conset.Node_Id) & " where CusCode in(select cuscode from SKOutRep" & Trim(conset.Node_Id) & " group by cuscode having SUM((isnull(OpeAmount,0)+isnull(IssAmount,0))-isnull(RecAmount,0))<0)"
            Str1 = Str1 & " union all select Null Rno,'TOTAL' CusName,SUM(OpeAmount) Opening," & _
                          "SUM(IssAmount) Sales,SUM(RecAmount) Receipt,SUM(isnull(IssAmount,0)-isnull(RecAmount,0)) Credit," & _
                          "SUM((isnull(OpeAmount,0)+isnull(IssAmount,0))-isnull(RecAmount,0)) Closing,Null Cuscode,3 Sno from SKOutRep" & Trim(conset.Node_Id) & _
                          " Order by Sno,CusName"
            ' Closing per row is opening plus issues minus receipts. Sno 1 totals customers whose
            ' net closing is positive, and Sno 2 totals those whose net closing is negative. A
            ' customer with opening 500, issues 200 and receipts 300 closes at 400 and counts
            ' under TOTAL (+). Sno 3 is the overall TOTAL.
            Str1 = "select Null Rno,'TOTAL (+)' CusName,Null Opening,Null Sales,Null Receipt,Null Credit," & _
                "SUM((isnull(OpeAmount,0)+isnull(IssAmount,0))-isnull(RecAmount,0)) Closing,Null Cuscode,1 Sno from SKOutRep" & conset.Node_Id & " where CusCode in(select cuscode from SKOutRep" & conset.Node_Id & " group by cuscode having SUM((isnull(OpeAmount,0)+isnull(IssAmount,0))-isnull(RecAmount,0))>0)" & _
                " union all select Null Rno,'TOTAL (-)' CusName,Null Opening,Null Sales,Null Receipt,Null Credit," & _
                "SUM((isnull(OpeAmount,0)+isnull(IssAmount,0))-isnull(RecAmount,0)) Closing,Null Cuscode,2 Sno from SKOutRep" & conset.Node_Id & " where CusCode in(select cuscode from SKOutRep" & conset.Node_Id & " group by cuscode having SUM((isnull(OpeAmount,0)+isnull(IssAmount,0))-isnull(RecAmount,0))<0)" & _
                " union all select Null Rno,'TOTAL' CusName,SUM(OpeAmount) Opening," & _
                "SUM(IssAmount) Sales,SUM(RecAmount) Receipt,SUM(isnull(IssAmount,0)-isnull(RecAmount,0)) Credit," & _
                "SUM((isnull(OpeAmount,0)+isnull(IssAmount,0))-isnull(RecAmount,0)) Closing,Null Cuscode,3 Sno from SKOutRep" & Trim(conset.Node_Id) & " where CusCode in(Select CusCode from " & conset.MAINDB & ".Dbo.Customer where Category in('CUSTOMER') and isnull(BadDebts,'')<>'Y' ) Order by Sno,CusName"

            DrPur = conset.SKDATA(Str1, conset.TranCon)
            LQtystr = 0
            strwt = 0
            ' Only the Sno 3 TOTAL's Closing is written, into the Credit cell of the "Outstanding"
            ' row. The (+) and (-) rows are read past.
            While DrPur.Read
                If Val(DrPur("sNO") & "") = 3 Then
                    .Item(.Row, 3) = Format(Val(DrPur("Closing") & ""), "0.00")
                End If
            End While


            ' An aggregate without GROUP BY always returns one row, so the "TODAY Outstanding"
            ' line is always added, showing 0.00 when nothing matches. Its Credit cell holds
            ' issues minus receipts within the range: issues 200 and receipts 300 give -100.00.
            Str1 = "select Null Rno,'TOTAL' CusName,SUM(OpeAmount) Opening," & _
                    "SUM(IssAmount) Sales,SUM(RecAmount) Receipt,SUM(isnull(IssAmount,0)-isnull(RecAmount,0)) Credit," & _
                    "SUM((isnull(OpeAmount,0)+isnull(IssAmount,0))-isnull(RecAmount,0)) Closing,Null Cuscode,3 Sno from SKOutRep" & Trim(conset.Node_Id) & " where CusCode in(Select CusCode from " & conset.MAINDB & ".Dbo.Customer where Category in('CUSTOMER') and isnull(BadDebts,'')<>'Y' )  Order by Sno,CusName"
            DrPur = conset.SKDATA(Str1, conset.TranCon)
            If DrPur.Read Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 1) = "TODAY Outstanding"
                If Val(DrPur("sNO") & "") = 3 Then
                    .Item(.Row, 3) = Format(Val(DrPur("Credit") & ""), "0.00")
                End If
            End If
        End With
        ' SALES ANALYSIS


        Dim DrSales As SqlClient.SqlDataReader
        ' Each chart reads its data twice: once to total the quantity, then again to plot points
        ' with percentages. A data reader only moves forward, so the query is rerun instead of
        ' rewinding.
        Dim SalTotalsum As Double = 0
        Dim TotalWt As Double = 0
        Dim MeterQty As Double = 0
        Str1 = "select SUM(pieces) Qty,(Case when isnull(Hold,'')='D' then 'DELIVERY SALES' else 'CRUSHER SALES' end) EntryPoint from Sales D where ISNULL(de,'')<>'Y'" & _
                        " and RDate between '" & _
                        Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' Group by (Case when isnull(Hold,'')='D' then 'DELIVERY SALES' else 'CRUSHER SALES' end)"
        ' TotalWt ends up equal to the full quantity sold in the range, summed across both sale
        ' types.
        DrSales = conset.SKDATA(Str1, conset.TranCon)
        While DrSales.Read
            SalTotalsum = SalTotalsum + Val(DrSales("Qty") & "")
            TotalWt = SalTotalsum
        End While
        Str1 = "select SUM(pieces) Qty,(Case when isnull(Hold,'')='D' then 'DELIVERY' else 'CRUSHER' end) EntryPoint from Sales D where ISNULL(de,'')<>'Y'" & _
                       " and RDate between '" & _
                       Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' Group by (Case when isnull(Hold,'')='D' then 'DELIVERY' else 'CRUSHER' end) Order By EntryPoint"
        DrSales = conset.SKDATA(Str1, conset.TranCon)
        With ChartSales
            .Visible = True
            .Series.Clear()
            ' The series name is the total quantity converted to text, for example "140".
            .Series.Add(TotalWt)
            .Series(0).Font = New System.Drawing.Font("Arila", 10, System.Drawing.FontStyle.Bold)
            .Legends(0).Font = New System.Drawing.Font("Arila", 14, System.Drawing.FontStyle.Bold)


            ' The Y maximum is twice the total, so a bar holding the whole quantity reaches half
            ' the axis height. A total of 140 gives a maximum of 280. With nothing sold, 200 is
            ' used, giving a maximum of 400.
            If Val(SalTotalsum) <= 0 Then SalTotalsum = 200
            .ChartAreas(0).AxisY.Maximum = SalTotalsum + SalTotalsum
            .ChartAreas("ChartArea1").AxisX.IsLabelAutoFit = False
            .ChartAreas("ChartArea1").AxisX.LabelStyle.Font = New System.Drawing.Font("Arila", 10, System.Drawing.FontStyle.Bold)
            ' A 0.1-point font makes the Y-axis labels effectively invisible, leaving the values
            ' to the bar labels.
            .ChartAreas("ChartArea1").AxisY.LabelStyle.Font = New System.Drawing.Font("Arila", 0.1, System.Drawing.FontStyle.Regular)
            .ChartAreas("ChartArea1").AxisX.MajorGrid.Enabled = False
            .ChartAreas("ChartArea1").AxisY.MajorGrid.Enabled = False
            .ChartAreas("ChartArea1").Position.Width = 100
            .ChartAreas("ChartArea1").Position.Height = 100
            .ChartAreas("ChartArea1").InnerPlotPosition.Auto = True
            .ChartAreas("ChartArea1").AxisX2.IsLabelAutoFit = False

            .Series(0).IsValueShownAsLabel = True
            .Series(0).SmartLabelStyle.Enabled = False
            ' The "Center" custom attribute places each value label inside its bar, since smart
            ' labels are turned off on the previous line.
            .Series(0)("BarLabelStyle") = "Center"
            Dim PercentSales As String = ""
            ' Each point's X label is the type name, a line break, and its share of the total.
            ' Crusher 105 of 140 gives "75.00 %". When the total is 0, the label has no percentage
            ' and no division happens. "Order By EntryPoint" puts CRUSHER before DELIVERY.
            While DrSales.Read
                PercentSales = ""
                If Val(TotalWt) > 0 Then
                    PercentSales = Format(Val(DrSales("Qty") & "") / Val(TotalWt) * 100, "0.00") & " %"
                End If
                .Series(0).Points.AddXY(Trim(DrSales("EntryPoint") & "") & vbNewLine & PercentSales, Val(DrSales("Qty") & ""))
            End While
        End With
        ' The accumulators are reset so the next chart's axis maximum and percentages use only its
        ' own total.
        SalTotalsum = 0
        TotalWt = 0
        MeterQty = 0
        ' METERIAL DETAIL SALES
        Str1 = "select SUM(pieces) Qty,(select top 1 SubProName from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) EntryPoint,(select top 1 Sorder from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SOrder from Sales D where ISNULL(de,'')<>'Y'" & _
                    " and RDate between '" & _
                    Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' Group by SubCode Order by SOrder "
        ' Quantities are grouped by SubCode, with the name and sort order looked up in the main
        ' database's SubProduct table. Points are ordered by that sort order.
        DrSales = conset.SKDATA(Str1, conset.TranCon)
        While DrSales.Read
            SalTotalsum = SalTotalsum + Val(DrSales("Qty") & "")
            TotalWt = SalTotalsum
        End While
        Str1 = "select SUM(pieces) Qty,(select top 1 SubProName from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) EntryPoint,(select top 1 Sorder from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SOrder from Sales D where ISNULL(de,'')<>'Y'" & _
                    " and RDate between '" & _
                    Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' Group by SubCode Order by SOrder "
        DrSales = conset.SKDATA(Str1, conset.TranCon)
        ' Same layout and percentage rules as the sales-type chart, applied to every sub-product
        ' sold in the range.
        With ChartMeterial
            .Visible = True
            .Series.Clear()
            .Series.Add(TotalWt)
            .Series(0).Font = New System.Drawing.Font("Arila", 10, System.Drawing.FontStyle.Bold)
            .Legends(0).Font = New System.Drawing.Font("Arila", 14, System.Drawing.FontStyle.Bold)


            ' Same doubling rule as before, using the total of all sub-products.
            If Val(SalTotalsum) <= 0 Then SalTotalsum = 200
            .ChartAreas(0).AxisY.Maximum = SalTotalsum + SalTotalsum
            .ChartAreas("ChartArea1").AxisX.IsLabelAutoFit = False
            .ChartAreas("ChartArea1").AxisX.LabelStyle.Font = New System.Drawing.Font("Arila", 10, System.Drawing.FontStyle.Bold)
            .ChartAreas("ChartArea1").AxisY.LabelStyle.Font = New System.Drawing.Font("Arila", 0.1, System.Drawing.FontStyle.Regular)
            .ChartAreas("ChartArea1").AxisX.MajorGrid.Enabled = False
            .ChartAreas("ChartArea1").AxisY.MajorGrid.Enabled = False
            .ChartAreas("ChartArea1").Position.Width = 100
            .ChartAreas("ChartArea1").Position.Height = 100
            .ChartAreas("ChartArea1").InnerPlotPosition.Auto = True
            .ChartAreas("ChartArea1").AxisX2.IsLabelAutoFit = False

            .Series(0).IsValueShownAsLabel = True
            .Series(0).SmartLabelStyle.Enabled = False
            .Series(0)("BarLabelStyle") = "Center"
            Dim PercentM As String = ""
            While DrSales.Read
                PercentM = ""
                If Val(TotalWt) > 0 Then
                    PercentM = Format(Val(DrSales("Qty") & "") / Val(TotalWt) * 100, "0.00") & " %"
                End If
                .Series(0).Points.AddXY(Trim(DrSales("EntryPoint") & "") & vbNewLine & PercentM, Val(DrSales("Qty") & ""))
            End While
        End With

        ' Reset again before the crusher-only totals.
        SalTotalsum = 0
        TotalWt = 0
        MeterQty = 0
        ' METERIAL SALES CRUSHER

        Str1 = "select SUM(pieces) Qty,(select top 1 SubProName from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) EntryPoint,(select top 1 Sorder from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SOrder from Sales D where ISNULL(de,'')<>'Y'" & _
                    " and RDate between '" & _
                    Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Hold,'')<>'D' Group by SubCode Order by SOrder "
        ' isnull(Hold,'')<>'D' keeps null Hold rows as crusher. This filter and the delivery one
        ' below split the sales rows with no overlap, so the two charts' totals add up to the
        ' sub-product chart's total.
        DrSales = conset.SKDATA(Str1, conset.TranCon)
        While DrSales.Read
            SalTotalsum = SalTotalsum + Val(DrSales("Qty") & "")
            TotalWt = SalTotalsum
        End While
        Str1 = "select SUM(pieces) Qty,(select top 1 SubProName from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) EntryPoint,(select top 1 Sorder from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SOrder from Sales D where ISNULL(de,'')<>'Y'" & _
                    " and RDate between '" & _
                    Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Hold,'')<>'D' Group by SubCode Order by SOrder "
        DrSales = conset.SKDATA(Str1, conset.TranCon)
        With ChartMeterialCrusher
            .Visible = True
            .Series.Clear()
            .Series.Add(TotalWt)
            .Series(0).Font = New System.Drawing.Font("Arila", 10, System.Drawing.FontStyle.Bold)
            .Legends(0).Font = New System.Drawing.Font("Arila", 14, System.Drawing.FontStyle.Bold)
            ' Only this chart's legend is aligned to the near edge.
            .Legends(0).Alignment = StringAlignment.Near

            ' The maximum is derived from crusher quantities alone, with the same fallback of 200
            ' when there are none.
            If Val(SalTotalsum) <= 0 Then SalTotalsum = 200
            .ChartAreas(0).AxisY.Maximum = SalTotalsum + SalTotalsum
            .ChartAreas("ChartArea1").AxisX.IsLabelAutoFit = False
            .ChartAreas("ChartArea1").AxisX.LabelStyle.Font = New System.Drawing.Font("Arila", 10, System.Drawing.FontStyle.Bold)
            .ChartAreas("ChartArea1").AxisY.LabelStyle.Font = New System.Drawing.Font("Arila", 0.1, System.Drawing.FontStyle.Regular)
            .ChartAreas("ChartArea1").AxisX.MajorGrid.Enabled = False
            .ChartAreas("ChartArea1").AxisY.MajorGrid.Enabled = False
            .ChartAreas("ChartArea1").Position.Width = 100
            .ChartAreas("ChartArea1").Position.Height = 100
            .ChartAreas("ChartArea1").InnerPlotPosition.Auto = True
            .ChartAreas("ChartArea1").AxisX2.IsLabelAutoFit = False

            .Series(0).IsValueShownAsLabel = True
            .Series(0).SmartLabelStyle.Enabled = False
            .Series(0)("BarLabelStyle") = "Center"
            Dim PercentMC As String = ""
            While DrSales.Read
                PercentMC = ""
                If Val(TotalWt) > 0 Then
                    PercentMC = Format(Val(DrSales("Qty") & "") / Val(TotalWt) * 100, "0.00") & " %"
                End If
                .Series(0).Points.AddXY(Trim(DrSales("EntryPoint") & "") & vbNewLine & PercentMC, Val(DrSales("Qty") & ""))
            End While
        End With

        ' Reset before the delivery-only totals.
        SalTotalsum = 0
        TotalWt = 0
        MeterQty = 0
        ' METERIAL SALES DELIVERY

        Str1 = "select SUM(pieces) Qty,(select top 1 SubProName from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) EntryPoint,(select top 1 Sorder from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SOrder from Sales D where ISNULL(de,'')<>'Y'" & _
                    " and RDate between '" & _
                    Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Hold,'')='D' Group by SubCode Order by SOrder "
        ' Only rows with Hold 'D' count here, giving the delivery counterpart of the crusher
        ' chart.
        DrSales = conset.SKDATA(Str1, conset.TranCon)
        While DrSales.Read
            SalTotalsum = SalTotalsum + Val(DrSales("Qty") & "")
            TotalWt = SalTotalsum
        End While
        Str1 = "select SUM(pieces) Qty,(select top 1 SubProName from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) EntryPoint,(select top 1 Sorder from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SOrder from Sales D where ISNULL(de,'')<>'Y'" & _
                    " and RDate between '" & _
                    Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Hold,'')='D' Group by SubCode Order by SOrder "
        DrSales = conset.SKDATA(Str1, conset.TranCon)
        With ChartMeterialDelivery
            .Visible = True
            .Series.Clear()
            .Series.Add(TotalWt)
            .Series(0).Font = New System.Drawing.Font("Arila", 10, System.Drawing.FontStyle.Bold)
            .Legends(0).Font = New System.Drawing.Font("Arila", 14, System.Drawing.FontStyle.Bold)


            ' The maximum is twice the delivery total, or 400 when nothing was delivered in the
            ' range.
            If Val(SalTotalsum) <= 0 Then SalTotalsum = 200
            .ChartAreas(0).AxisY.Maximum = SalTotalsum + SalTotalsum
            .ChartAreas("ChartArea1").AxisX.IsLabelAutoFit = False
            .ChartAreas("ChartArea1").AxisX.LabelStyle.Font = New System.Drawing.Font("Arila", 10, System.Drawing.FontStyle.Bold)
            .ChartAreas("ChartArea1").AxisY.LabelStyle.Font = New System.Drawing.Font("Arila", 0.1, System.Drawing.FontStyle.Regular)
            .ChartAreas("ChartArea1").AxisX.MajorGrid.Enabled = False
            .ChartAreas("ChartArea1").AxisY.MajorGrid.Enabled = False
            .ChartAreas("ChartArea1").Position.Width = 100
            .ChartAreas("ChartArea1").Position.Height = 100
            .ChartAreas("ChartArea1").InnerPlotPosition.Auto = True
            .ChartAreas("ChartArea1").AxisX2.IsLabelAutoFit = False

            .Series(0).IsValueShownAsLabel = True
            .Series(0).SmartLabelStyle.Enabled = False
            .Series(0)("BarLabelStyle") = "Center"
            Dim PercentMD As String = ""
            ' Percentages here are shares of delivery quantity only. A sub-product with 30 of 60
            ' delivered pieces shows "50.00 %" on its point.
            While DrSales.Read
                PercentMD = ""
                If Val(TotalWt) > 0 Then
                    PercentMD = Format(Val(DrSales("Qty") & "") / Val(TotalWt) * 100, "0.00") & " %"
                End If
                .Series(0).Points.AddXY(Trim(DrSales("EntryPoint") & "") & vbNewLine & PercentMD, Val(DrSales("Qty") & ""))
            End While
        End With

    End Sub

End Class
