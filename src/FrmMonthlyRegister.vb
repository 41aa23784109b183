' Builds and shows a monthly cash register in a flex grid, with one row per date and a closing
' TOTAL row. The grid shows opening and closing balances, sales, receipts, payments and a net
' figure for one fixed customer code. On load the form fills the project and branch check lists
' from the main database, then clicks OK at once. The OK handler turns the checked items into SQL
' filters and works out an opening amount into a per-node table. It then creates a per-node view
' that tags each source row with an Sno category, and runs a final grouped query on that view into
' the grid. Key handlers on the grid print it or export it to a spreadsheet file.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid

Public Class FrmMonthlyRegister
    Dim SavCode As Double
    Dim FinanceCode As Double
    Dim R As Integer
    Dim PrintName As String
    Dim LineCount As Integer, Currow As Integer, PagNo As Integer, tcuscode As Double, cuspurity As Double
    Dim StrPass As Boolean
    Dim EntMode As Integer, SkChk As Boolean
    Dim DefaultWt As Double, StrColumn As String, StrInsert As String, TRANS As SqlTransaction, MAINS As SqlTransaction
    Dim SchemeYear As String, SchemeWC As String, cond As Integer
    Public g As Short
    Dim CUSNO As Short
    Dim SkCon As String, PStrInsert As String, PStrColumn As String
    Dim edno As Double, cuscode As Double, Ecuscode As Double
    Dim b As String, CAmt As Double, CWt As Double, CTotAmt As Double, CTotWt As Double, DAmt As Double, DWt As Double, DTotAmt As Double, DTotWt As Double
    ''' <summary>
    ''' Set only in Load. Deposit depends on the company code, and the other three depend on which
    ''' project codes are present in the project list.
    ''' </summary>
    Dim SavingsAllow, LoanAllow, DepositAllow, FinanceAllow As Boolean
    ''' <summary>
    ''' The size and key preview are set again on every activation, not only at load, so the form
    ''' comes back at 1024x768 after it has been restored from minimized.
    ''' </summary>
    Private Sub FrmMonthlyRegister_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Me.Width = 1024
        Me.Height = 768
        Me.KeyPreview = True
    End Sub

    ''' <summary>
    ''' Gives the main window its picture back and clears the open flag VFrmMonthlyRegister, so the
    ''' main form can treat this screen as closed.
    ''' </summary>
    Private Sub FrmMonthlyRegister_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        MainForm.Picture1.Visible = True
        VFrmMonthlyRegister = False
        MainForm.ViewSet()
    End Sub

    Private Sub FrmMonthlyRegister_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1024
        Me.Height = 768
        Me.KeyPreview = True
        ' The timer checks the licence dates on every tick (see SkTimer_Tick).
        SkTimer.Enabled = True
        CboProject = FillListView(CboProject, 560, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N' Order By ProjectCode", MainCon, "ALL")
        Dim i As Integer
        SavingsAllow = False
        LoanAllow = False
        DepositAllow = False
        FinanceAllow = False
        ' Deposit access is granted by company code alone, before the project list is looked at.
        If UCase(Trim(compcode)) = "SKSUN" Or UCase(Trim(compcode)) = "KGL12" Then
            DepositAllow = True
        End If
        With CboProject
            ' Starts at 1, so the first list item never sets a flag. Each item's code is the
            ' number after the first backtick in its text, so an item reading "X`12" gives 12 and
            ' sets FinanceAllow.
            For i = 1 To .Items.Count - 1
                If Val(Trim(Mid(Trim(.Items.Item(i).Text), InStr(Trim(.Items.Item(i).Text), "`") + 1))) = 1 Then
                    SavingsAllow = True
                End If
                If Val(Trim(Mid(Trim(.Items.Item(i).Text), InStr(Trim(.Items.Item(i).Text), "`") + 1))) = 2 Then
                    LoanAllow = True
                End If
                If Val(Trim(Mid(Trim(.Items.Item(i).Text), InStr(Trim(.Items.Item(i).Text), "`") + 1))) = 12 Then
                    FinanceAllow = True
                End If
            Next
        End With
        ' These company codes may see only the branches listed in the MULTYBRANCHCODE parameter.
        ' When that parameter is blank, the list falls back to the single DefaultBranch.
        If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Then
            CboBranch = FillListView(CboBranch, 550, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "") ', ParamText MULTYBRANCHCODE 
        ElseIf HeadOffice = False Then
            CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select BranchCode from Branch where compcode='" & Trim(compcode) & "')", MainCon, "")
        Else
            CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' ", MainCon, "ALL                 BRANCH NAME")
        End If
        If CboBranch.Items.Count >= 1 Then CboBranch.TopItem = CboBranch.Items(0)
        ' The first project and the first branch start checked, so the automatic click below has a
        ' selection to filter by.
        If CboProject.Items.Count > 0 Then CboProject.Items.Item(0).Checked = True
        If CboBranch.Items.Count > 0 Then CboBranch.Items.Item(0).Checked = True
        CboProject.Focus()
        ' Runs the report straight away with the pickers' current dates, so the grid is filled as
        ' soon as the form opens.
        CmdOk.PerformClick()
    End Sub

    ''' <summary>
    ''' Enter moves focus through from-date, to-date and OK, giving keyboard-only entry.
    ''' </summary>
    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then DtpToDate.Focus()
    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then CmdOk.Focus()
    End Sub
    ''' <summary>
    ''' Builds the register in three steps. It first collects filters from the checked items, then
    ''' totals the cash code's balance before the from-date, and finally groups a per-node view by
    ''' date into the grid's data source.
    ''' </summary>
    Private Sub CmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdOk.Click
        ' Outside head office, at least one branch must be checked. At head office an empty branch
        ' selection means no branch filter.
        If HeadOffice = False And CboBranch.CheckedItems.Count = 0 Then
            MsgBox("Invalid Branch Selection")
            CboBranch.Focus()
            Exit Sub
        End If
        imgFish.Visible = True
        imgFish.Refresh()
        Dim TSTR As String, StrType As Boolean
        Dim SQLRD As SqlDataReader, i As Integer, ExpTot As Double
        Dim SKDS As DataSet, SQLAD As SqlDataAdapter, SearchStr As String = ""
        Dim SrScode As Double

        StrType = False
        TSTR = ""
        For i = 0 To CboProject.Items.Count - 1
            ' If the first project item is checked, every item in the list is added, whatever its
            ' own check state.
            If CboProject.Items.Item(i).Checked = True Or CboProject.Items.Item(0).Checked = True Then
                TSTR = TSTR & Val(Trim(Mid(Trim(CboProject.Items.Item(i).Text), InStr(Trim(CboProject.Items.Item(i).Text), "`") + 1))) & ","
            End If
        Next
        If Trim(TSTR) <> "" Then
            ' Each code is appended with a trailing comma, which is removed here. For example
            ' "1,2," becomes "1,2" and then " and isnull(d.projectcode,0) in (1,2) ".
            If Mid(Trim(TSTR), Len(Trim(TSTR)), 1) = "," Then
                TSTR = Mid(Trim(TSTR), 1, Len(Trim(TSTR)) - 1)
            End If
            TSTR = " and isnull(d.projectcode,0) in (" & Trim(TSTR) & ") "
        End If
        ' Account codes come from parameter rows. Only the cash code is used in the queries below,
        ' where it picks the customer whose balance forms the opening.
        SrScode = Val(SKPARAMCONTROL("CASHCODE", "PARAMLONG"))
        SavCode = Val(SKPARAMCONTROL("SAVINGSCODE", "PARAMLONG"))
        LoanCode = Val(SKPARAMCONTROL("LOANCODE", "PARAMLONG"))
        FinanceCode = Val(SKPARAMCONTROL("FINANCECODE", "PARAMLONG"))
        Dim TSTR1 As String = ""
        If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Then
            TSTR1 = ""
            For i = 0 To CboBranch.Items.Count - 1
                If CboBranch.Items.Item(i).Checked = True Then
                    ' Items whose first ten characters trim to "ALL" are skipped, so only real
                    ' branch codes reach the IN list.
                    If Trim(Mid(Trim(CboBranch.Items.Item(i).Text), 1, 10)) <> "ALL" Then
                        TSTR1 = TSTR1 & Val(Trim(Mid(CboBranch.Items.Item(i).Text, InStr(Trim(CboBranch.Items.Item(i).Text), "`") + 1))) & ","
                    End If
                End If
            Next
            ' When no branch code is collected, TSTR1 stays empty and the query covers every
            ' branch the rest of the filter allows.
            If Trim(TSTR1) = "" Then
            ElseIf Trim(TSTR1) = "0" Then

            ElseIf Mid(Trim(TSTR1), Len(Trim(TSTR1)), 1) = "," Then
                TSTR1 = Mid(RTrim(TSTR1), 1, Len(RTrim(TSTR1)) - 1)
                TSTR1 = " and D.branch in(" & TSTR1 & ") "

            Else

            End If
        Else
            ' A non head office is pinned to DefaultBranch here, whatever is checked in the list.
            If HeadOffice = False Then
                TSTR = TSTR & " and D.Branch=" & Val(DefaultBranch) & " "
            Else
                TSTR1 = ""
                For i = 0 To CboBranch.Items.Count - 1
                    If CboBranch.Items.Item(i).Checked = True Then
                        If Trim(Mid(Trim(CboBranch.Items.Item(i).Text), 1, 10)) <> "ALL" Then
                            TSTR1 = TSTR1 & Val(Trim(Mid(CboBranch.Items.Item(i).Text, InStr(Trim(CboBranch.Items.Item(i).Text), "`") + 1))) & ","
                        End If
                    End If
                Next
                If Trim(TSTR1) = "" Then
                ElseIf Trim(TSTR1) = "0" Then

                ElseIf Mid(Trim(TSTR1), Len(Trim(TSTR1)), 1) = "," Then
                    TSTR1 = Mid(RTrim(TSTR1), 1, Len(RTrim(TSTR1)) - 1)
                    TSTR1 = " and D.branch in(" & TSTR1 & ") "

                Else

                End If
            End If
        End If
        ' From here on TSTR holds the full project and branch filter. It is appended to every
        ' date-range query that aliases its table as D.
        TSTR = TSTR & TSTR1
        '<<<<<<<<<<<<<<<<<<<<<< opening calculation based on Rate>>>>>>>>>>>>>>>>>>>>>>>>>>>>>
        Dim Op1 As Double
        Op1 = 0
        ' SELECT INTO needs a table name that does not yet exist, so the per-node name is cleared
        ' first. The Node_Id suffix gives each node value its own table.
        SKCLEAR("SKOP1" & Trim(Node_Id), TranCon)
        ' The cash code's balance before the from-date is summed from three sources. With a blank
        ' ConvertString or 'WC', a receipt counts plus and an issue counts minus. With 'WR' the
        ' signs are reversed. Any other ConvertString counts as zero. For example, a receipt of
        ' 500 and an issue of 200, both with a blank ConvertString, give 300.
        SearchStr = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -isnull(PureWeight,0) end) else 0 End) Weight into SKOP1" & Trim(Node_Id) & " from DPurchase  with (nolock) where  isnull(de,'')<>'Y' and cuscode=" & Val(SrScode) & " and RDate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' "
        ' Opening balances are not limited by date, so every non-deleted opening row for the cash
        ' code counts.
        SearchStr = SearchStr & " union all select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -isnull(PureWeight,0) end) else 0 End) Weight  from OpeningBal  with (nolock) where isnull(de,'')<>'Y' and cuscode=" & Val(SrScode) & " "
        ' Collection rows add amount only. Weight is zero here, and only amount is read back
        ' below.
        SearchStr = SearchStr & " union all select Sum(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,0 Weight  from Collection  with (nolock) where isnull(de,'')<>'Y' and cuscode=" & Val(SrScode) & " and RDate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' "
        SKCREATE(SearchStr, TranCon)
        SQLRD = SKDATA("select Sum(isnull(Amount,0)) Amount,Sum(isnull(weight,0)) Weight  from SKOP1" & Trim(Node_Id) & "  with (nolock) ", TranCon)
        ' Op1 stays 0 when the read fails. The value passes through a "0.00" format, so it is
        ' rounded to two decimals.
        If SQLRD.Read Then Op1 = Format(Val(SQLRD("Amount") & ""), "0.00")

        '<<<<<<<<<<<<<<<<<<<<<< opening calculation based on Rate END >>>>>>>>>>>>>>>>>>>>>><
        SearchStr = ""
        ' Sno tags each row's category for the later query. The codes are 0 opening, 1 sales, 2
        ' and 3 issues from DPurchase and Collection, and 5 and 6 receipts from DPurchase and
        ' Collection. Sales are grouped per date, with the piece count in Qty.
        SearchStr = "select Rdate,SUM(pieces) Qty,'SALES' EntryPoint,1 Sno,'SALES ( Qty ' + cast(SUM(pieces) as varchar(20)) + ' )' Flag,SUM(Total) Amount,'R' RecIss from Sales D where ISNULL(de,'')<>'Y' and RDate between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' " & TSTR
        SearchStr = SearchStr & " Group by RDate"
        SearchStr = SearchStr & " union all"

        ' Adds one opening row dated on the from-date. Its RecIss is 'I' when Op1 is positive and
        ' 'R' otherwise. Because it selects Top 1 from BControl, the row appears only if BControl
        ' holds at least one row.
        SearchStr = SearchStr & " select Top 1 '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' RDate,Null Qty,'Opening Balance' EntryPoint,0 Sno,'Opening Balance' Flag," & Val(Op1) & " Amount,'" & IIf(Val(Op1) > 0, "I", "R") & "' RecIss from BControl D "
        SearchStr = SearchStr & " union all"

        ' Only cash-flagged ('C') issue rows in the date range are included. BETWEEN includes both
        ' end dates.
        SearchStr = SearchStr & " select  Rdate,Null Qty,EntryPoint,2 Sno,EntryPoint Flag,SUM(Amount) Amount,RecIss from DPurchase D where ISNULL(de,'')<>'Y' and ISNULL(Flag,'') in('C') and RecIss='I' and RDate between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' " & TSTR
        SearchStr = SearchStr & " group by RecIss,Rdate,EntryPoint"
        SearchStr = SearchStr & " union all"

        ' The Flag column is replaced by its FlagDetail text from the main database's Flag table.
        ' Rows marked CashCounterReport 'N' are left out.
        SearchStr = SearchStr & " select  Rdate,Null Qty,'RECEIPT' EntryPoint,3 Sno,(select top 1 FlagDetail from " & MAINDB & ".Dbo.Flag where Flag=D.Flag) Flag,SUM(Amount) Amount,RecIss from Collection D where ISNULL(de,'')<>'Y' and ISNULL(Flag,'') in('C') and RecIss='I' and RDate between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(CashCounterReport,'')<>'N' " & TSTR
        SearchStr = SearchStr & " group by RecIss,Rdate,Flag"
        SearchStr = SearchStr & " union all"
        '<<<<<<<<<<<<<<<<<<<<<< Second Part Show Starts >>>>>>>>>>>>>>>>>>>>>>>>>>>>>

        SearchStr = SearchStr & " select  Rdate,Null Qty,EntryPoint,5 Sno,EntryPoint Flag,SUM(Amount) Amount,RecIss from DPurchase D where ISNULL(de,'')<>'Y' and ISNULL(Flag,'') in('C') and RecIss='R' and RDate between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' " & TSTR
        SearchStr = SearchStr & " group by RecIss,Rdate,EntryPoint"
        SearchStr = SearchStr & " union all"

        ' This mirrors the receipt query with RecIss 'R' and is tagged Sno 6, so it falls in the
        ' payment columns.
        SearchStr = SearchStr & " select  Rdate,Null Qty,'PAYMENTS' EntryPoint,6 Sno,(select top 1 FlagDetail from " & MAINDB & ".Dbo.Flag where Flag=D.Flag) Flag,SUM(Amount) Amount,RecIss from Collection D where ISNULL(de,'')<>'Y' and ISNULL(Flag,'') in('C') and RecIss='R' and RDate between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(CashCounterReport,'')<>'N' " & TSTR
        SearchStr = SearchStr & " group by RecIss,Rdate,Flag"

        SKCLEAR("SKDayRep1" & Node_Id, TranCon)
        ' The grid query below reads from this view, so the handler stops if the view cannot be
        ' created.
        If Not SKCREATE("Create View SKDayRep1" & Node_Id & " as " & SearchStr, TranCon) Then MsgBox("Create Error Kindly ReTry") : Exit Sub
        SearchStr = "select EntryPoint,Sno,Flag,Amount,RecIss from SKDayRep1" & Trim(Node_Id) & " where sno in(0,1)"

        SearchStr = SearchStr & " union all "
        SearchStr = SearchStr & " select 'RECEIPTS' EntryPoint,2 Sno,'RECEIPTS' Flag,SUM(Amount) Amount,'R' RecIss from SKDayRep1" & Trim(Node_Id) & " where sno in(2,3)"

        SearchStr = SearchStr & " union all "
        SearchStr = SearchStr & " select 'PAYMENT' EntryPoint,6 Sno,'PAYMENT' Flag,SUM(Amount) Amount,'I' RecIss from SKDayRep1" & Trim(Node_Id) & " where sno in(5,6) Order by Sno "
        SQLRD = SKDATA(SearchStr, TranCon)
        ExpTot = 0
        With Me.MsfReport
            Me.MsfPayments.Visible = False
            ' Each date's Opening is the negated Sno 0 amount, plus Sno 2 and 3 amounts dated
            ' before that date, minus Sno 5 and 6 amounts dated before it. For example, an Sno 0
            ' amount of -1000, 400 before and 150 before give 1000 + 400 - 150 = 1250.
            SearchStr = "select convert(varchar,RDate,103) Dates,"
            SearchStr = SearchStr & " (isnull((select isnull(sum(Case when isnull(Sno,0) in(0) then isnull(Amount,0)*-1 else 0 End),0) "
            SearchStr = SearchStr & " from SKDayRep1" & Trim(Node_Id) & "),0)+"
            SearchStr = SearchStr & " isnull((select isnull(sum(Case when isnull(Sno,0) in(2,3) then isnull(Amount,0) else 0 End),0) "
            SearchStr = SearchStr & " from SKDayRep1" & Trim(Node_Id) & " where RDate<D.RDate),0))-"
            SearchStr = SearchStr & " isnull((select isnull(sum(Case when isnull(Sno,0) in(5,6) then isnull(Amount,0) else 0 End),0) "
            SearchStr = SearchStr & " from SKDayRep1" & Trim(Node_Id) & " where RDate<D.RDate),0)"
            SearchStr = SearchStr & " Opening,"
            ' The per-date columns sum only that date's rows by Sno. The Sno 0 row, which is dated
            ' on the from-date, adds nothing to them.
            SearchStr = SearchStr & " sum(Case when Sno=1 then Qty else 0 End) SalesUnit,"
            SearchStr = SearchStr & " sum(Case when Sno=1 then Amount else 0 End) SalesVolume,"
            SearchStr = SearchStr & " sum(Case when isnull(Sno,0) in(2,3) then Amount else 0 End) Receipt,"
            SearchStr = SearchStr & " sum(Case when isnull(Sno,0) in(5,6) then Amount else 0 End) Payment,"
            ' MD is the net of DPurchase plus Collection for one fixed customer code on that date,
            ' with receipts counted plus and issues minus. This ignores the project and branch
            ' filter.
            SearchStr = SearchStr & " isnull((select sum(Case when isnull(RecIss,'')='R' then Amount Else -Amount end) from DPurchase "
            SearchStr = SearchStr & " where CusCode=87.00001 and RDate=D.RDate and isnull(de,'')<>'Y') ,0)"
            SearchStr = SearchStr & " +isnull((select sum(Case when isnull(RecIss,'')='R' then Amount Else -Amount end) from Collection "
            SearchStr = SearchStr & " where CusCode=87.00001 and RDate=D.RDate and isnull(de,'')<>'Y') ,0)"

            SearchStr = SearchStr & " MD,"

            ' Closing uses the same formula as Opening but with <=, so it also takes in the row's
            ' own date. A day's closing therefore equals the next listed date's opening.
            SearchStr = SearchStr & " (isnull((select isnull(sum(Case when isnull(Sno,0) in(0) then isnull(Amount,0)*-1 else 0 End),0) "
            SearchStr = SearchStr & " from SKDayRep1" & Trim(Node_Id) & "),0)+"
            SearchStr = SearchStr & " isnull((select isnull(sum(Case when isnull(Sno,0) in(2,3) then isnull(Amount,0) else 0 End),0) "
            SearchStr = SearchStr & " from SKDayRep1" & Trim(Node_Id) & " where RDate<=D.RDate),0))-"
            SearchStr = SearchStr & " isnull((select isnull(sum(Case when isnull(Sno,0) in(5,6) then isnull(Amount,0) else 0 End),0) "
            SearchStr = SearchStr & " from SKDayRep1" & Trim(Node_Id) & " where RDate<=D.RDate),0)"
            SearchStr = SearchStr & " Closing,"
            ' Outstanding is sales volume minus Sno 2 and 3 amounts for the same date.
            SearchStr = SearchStr & " isnull(sum(Case when isnull(Sno,0) in(1) then Amount else 0 End),0)-"
            SearchStr = SearchStr & " isnull(sum(Case when isnull(Sno,0) in(2,3) then Amount else 0 End),0) Outstanding,0 Rno,RDate "
            SearchStr = SearchStr & "  from SKDayRep1" & Trim(Node_Id) & " D"
            SearchStr = SearchStr & " group by RDate "
            ' The TOTAL row has Rno 1 and a null RDate, and Opening and Closing are left null.
            ' Ordering by Rno and then RDate puts it after every dated row. Its MD covers the
            ' whole date range.
            SearchStr = SearchStr & " union all select 'TOTAL' Dates,"
            SearchStr = SearchStr & " Null Opening,"
            SearchStr = SearchStr & " sum(Case when Sno=1 then Qty else 0 End) SalesUnit,"
            SearchStr = SearchStr & " sum(Case when Sno=1 then Amount else 0 End) SalesVolume,"
            SearchStr = SearchStr & " sum(Case when isnull(Sno,0) in(2,3) then Amount else 0 End) Receipt,"
            SearchStr = SearchStr & " sum(Case when isnull(Sno,0) in(5,6) then Amount else 0 End) Payment,"
            SearchStr = SearchStr & " isnull((select sum(Case when isnull(RecIss,'')='R' then Amount Else -Amount end) from DPurchase "
            SearchStr = SearchStr & " where CusCode=87.00001 and RDate between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y') ,0)"
            SearchStr = SearchStr & " +isnull((select sum(Case when isnull(RecIss,'')='R' then Amount Else -Amount end) from Collection "
            SearchStr = SearchStr & " where CusCode=87.00001 and RDate between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y') ,0)"

            SearchStr = SearchStr & " MD,"

            SearchStr = SearchStr & " Null Closing,"
            SearchStr = SearchStr & " isnull(sum(Case when isnull(Sno,0) in(1) then Amount else 0 End),0)-"
            SearchStr = SearchStr & " isnull(sum(Case when isnull(Sno,0) in(2,3) then Amount else 0 End),0) Outstanding,1 Rno,Null RDate "
            SearchStr = SearchStr & "  from SKDayRep1" & Trim(Node_Id) & " D"
            SearchStr = SearchStr & "  Order by Rno,RDate"
            ' The grid is filled through its own connection built from TranStr, rather than
            ' through the shared TranCon.
            Dim CON1 As New SqlConnection
            CON1.ConnectionString = TranStr
            CON1.Open()
            SQLAD = New SqlDataAdapter(SearchStr, CON1)
            SKDS = New DataSet
            SQLAD.Fill(SKDS, "SKMonReg" & Node_Id)
            .DataSource = Nothing

            .DataSource = SKDS.Tables("SKMonReg" & Node_Id)
            .Refresh()
            ' Column 0 is Dates and columns 1 to 8 run Opening through Outstanding. Rno and RDate,
            ' at indexes 9 and 10, are needed only for ordering and for styling, so they are
            ' hidden.
            .Cols.Item(0).Width = 80
            .Cols.Item(1).Width = 110
            .Cols.Item(2).Width = 100
            .Cols.Item(3).Width = 110
            .Cols.Item(4).Width = 110
            .Cols.Item(5).Width = 110
            .Cols.Item(6).Width = 110
            .Cols.Item(7).Width = 110
            .Cols.Item(8).Width = 110
            .Cols.Item(9).Visible = False
            .Cols.Item(10).Visible = False

            Dim StyleSalesTot As CellStyle = Nothing
            StyleSalesTot = .Styles.Add("Yellow")
            StyleSalesTot.BackColor = System.Drawing.Color.Yellow
            Dim StyleSalesTot1 As CellStyle = Nothing
            StyleSalesTot1 = .Styles.Add("cyan")
            StyleSalesTot1.BackColor = System.Drawing.Color.Cyan
            Dim StyleOpening As CellStyle = Nothing
            StyleOpening = .Styles.Add("Blue")
            StyleOpening.BackColor = System.Drawing.Color.LightPink

            Dim StyleClosing As CellStyle = Nothing
            StyleClosing = .Styles.Add("Green")
            StyleClosing.BackColor = System.Drawing.Color.Lime
            ' Starts at 1 because row 0 is the header. Only the TOTAL row (Rno 1) gets the yellow
            ' style. The other styles are added to the grid but not applied here.
            For i = 1 To .Rows.Count - 1
                If Val(.Item(i, "Rno") & "") = 1 Then
                    For COLCount As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(i, COLCount, StyleSalesTot)
                    Next COLCount
                End If
            Next
        End With
    End Sub
    ''' <summary>
    ''' Exit minimizes the form and does not close it, so FormClosed does not run and
    ''' VFrmMonthlyRegister stays set.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    Private Sub CboProject_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProject.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' F1 reloads the project list with the same query Load uses. Enter moves on to the branch
    ''' list.
    ''' </summary>
    Private Sub CboProject_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboProject.KeyDown
        If e.KeyCode = Keys.F1 Then
            CboProject = FillListView(CboProject, 560, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N' Order By ProjectCode", MainCon, "ALL")
        ElseIf e.KeyCode = Keys.Enter Then
            CboBranch.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Forwards to the Exit button handler, so both paths behave the same.
    ''' </summary>
    Private Sub LinklblExit_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        CmdExit_Click(CmdExit, e)
    End Sub

    ''' <summary>
    ''' Forwards to the OK button handler, so the report is built the same way.
    ''' </summary>
    Private Sub LinklblOK_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        CmdOk_Click(CmdOk, e)
    End Sub
    Private Sub DtpToDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpToDate.ValueChanged

    End Sub
    Private Sub TxtFrPage_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFrPage.KeyDown
        ' Enter copies the from-page into the to-page, which makes a one-page range the default.
        If e.KeyCode = Keys.Enter Then TxtToPage.Text = TxtFrPage.Text
    End Sub
    Private Sub CboProject_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProject.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' When the main form's from-date is later than its to-date, the timer stops, shows the message
    ''' and ends the whole application at once with End.
    ''' </summary>
    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub
    ''' <summary>
    ''' Str is late bound. Any control with a backcolor property works, and a Pattern of 1 marks
    ''' focus in aqua while any other value restores white.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub
    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter moves on to the from-date. F1 reloads the branch list under the same company rules as
    ''' Load, but without the ALL heading.
    ''' </summary>
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Then
                CboBranch = FillListView(CboBranch, 550, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "") ', ParamText MULTYBRANCHCODE 
            ElseIf UCase(Trim(compcode)) = "SRR18" Then
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select BranchCode from Branch where compcode='" & Trim(compcode) & "')", MainCon, "")
            ElseIf HeadOffice = False Then
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select BranchCode from Branch where compcode='" & Trim(compcode) & "')", MainCon, "")
            Else
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' ", MainCon, "")
            End If
        ElseIf e.KeyCode = Keys.D1 And e.Modifiers = Keys.Alt Or (e.KeyCode = Keys.NumPad1 And e.Modifiers = Keys.Alt) Then
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Then
                CboBranch = FillListView(CboBranch, 550, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) & "," & Val(DefaultBranch)) & ") ", MainCon, "") ', ParamText MULTYBRANCHCODE 
            ElseIf HeadOffice = False Then
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select BranchCode from Branch where compcode='" & Trim(compcode) & "')", MainCon, "")
            Else
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' ", MainCon, "")
            End If
        End If
    End Sub
    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged

    End Sub
    ''' <summary>
    ''' Ctrl+P prints and F4 exports to a spreadsheet. Both use whatever the grid currently holds.
    ''' </summary>
    Private Sub MsfReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Dim ps As System.Drawing.Printing.PrintDocument
            Dim BrStr, SysName As String
            SysName = ""
            With CboBranch
                ' Collects the names of the checked branches, taken as the text before the first
                ' backtick, for the print heading. Checking the first item includes every branch
                ' after it.
                For i As Integer = 1 To .Items.Count - 1
                    If (.Items.Item(i).Checked = True Or .Items.Item(0).Checked = True) Then
                        If Trim(SysName) <> "" Then SysName = SysName & ","
                        SysName = SysName & Trim(Mid(.Items.Item(i).Text, 1, InStr(Trim(.Items.Item(i).Text), "`") - 1))
                    End If
                Next
            End With

            BrStr = "MONTHLY REGISTER " & "[" & SysName & "]" & "" & " FROM  " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            ps = Me.MsfReport.PrintParameters.PrintDocument 'Get Reference to the System Printer'
            ' Sets portrait orientation. PrintDocument margins are in hundredths of an inch, so
            ' the left margin here is half an inch and the top and bottom margins are one inch.
            With ps.DefaultPageSettings
                .Landscape = False
                With .Margins
                    .Left = 50
                    .Top = 100
                    .Bottom = 100
                    .Right = 10
                End With
            End With
            ' The grid is fitted to the page width and shown in preview before the print dialog.
            ' The footer text fills {0} and {1} with the page number and page count.
            Me.MsfReport.PrintGrid("MONTHLYREGISTER", C1.Win.C1FlexGrid.PrintGridFlags.ExtendLastCol Or C1.Win.C1FlexGrid.PrintGridFlags.FitToPage Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, BrStr, "" & vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim vname As String
            Dim savef As New SaveFileDialog
            vname = ""
            savef.Filter = "(*.xls)|*.xls"
            If savef.ShowDialog = Windows.Forms.DialogResult.OK Then
                vname = savef.FileName
            End If
            savef.Dispose()
            ' A cancelled dialog leaves vname empty, so nothing is saved.
            If Trim(vname) = "" Then MsgBox("InValid File") : Exit Sub

            ' The fixed header cells are saved too, so the file keeps the column titles.
            Me.MsfReport.SaveExcel(vname, "MONTHLYREGISTER", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)

            ' After saving, the file is opened through an automation object if one can be created.
            ' Otherwise the saved file remains and a message is shown.
            Dim app As Object = NewExcel()
            If app Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
            Else
                app.Workbooks.Open(vname)
                app.Visible = True
            End If
        End If
    End Sub


    ''' <summary>
    ''' Escape hides the payments grid and sends focus back to the main report grid.
    ''' </summary>
    Private Sub MsfPayments_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfPayments.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.MsfPayments.Visible = False
            Me.MsfReport.Focus()
        End If
    End Sub
End Class
